Imports Lidgren.Network
Imports Common

Partial Module MCP

    ''' <summary>
    ''' Creates a message from the server with the type written first as one byte, as the client's
    ''' callback reads it.
    ''' </summary>
    Private Function CreateMessage(ByVal type As ServerMessageType) As NetOutgoingMessage
        Dim msg As NetOutgoingMessage = Server.CreateMessage()
        msg.Write(CByte(type))
        Return msg
    End Function

End Module
