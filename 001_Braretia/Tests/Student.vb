Imports Common
Imports Lidgren.Network

''' <summary>
''' A Lidgren client that speaks the student side of the protocol to the MCP on this machine.
''' </summary>
Class Student

    Private ReadOnly Peer As New NetClient(New NetPeerConfiguration("IxretecDestinationCollegeBraretia"))

    Sub New(hostname As String, Optional playerName As String = Nothing)
        Peer.Start()
        Dim hail = Peer.CreateMessage()
        hail.Write(hostname)
        Peer.Connect("localhost", 34861, hail)
        WaitFor(Function() Read() IsNot Nothing Or Peer.ConnectionStatus = NetConnectionStatus.Connected)
        If playerName IsNot Nothing Then
            Dim count = ClientRecords.Count
            Send(ClientMessageType.ClientIdentity, playerName, hostname)
            WaitFor(Function() ClientRecords.Count > count)
        End If
    End Sub

    ''' <summary>Sends a message of the given type with its payload: strings and Int16 values.</summary>
    Sub Send(type As ClientMessageType, ParamArray payload As Object())
        Dim msg = Peer.CreateMessage()
        msg.Write(CByte(type))
        For Each value In payload
            If TypeOf value Is String Then msg.Write(CStr(value)) Else msg.Write(CShort(value))
        Next
        Peer.SendMessage(msg, NetDeliveryMethod.ReliableOrdered)
    End Sub

    ''' <summary>Waits for the next signal of the given type, and returns it with the rest unread.</summary>
    Function Receive(type As ServerMessageType) As NetIncomingMessage
        Dim found As NetIncomingMessage = Nothing
        WaitFor(Function()
                    found = Read()
                    Return found IsNot Nothing AndAlso found.ReadByte() = type
                End Function)
        Return found
    End Function

    ''' <summary>Reads the messages that have come in up to the next signal, if there is one.</summary>
    Private Function Read() As NetIncomingMessage
        Dim msg = Peer.ReadMessage()
        While msg IsNot Nothing AndAlso msg.MessageType <> NetIncomingMessageType.Data
            msg = Peer.ReadMessage()
        End While
        Return msg
    End Function

    ''' <summary>Pumps the panel's messages until the condition holds, or fails after five seconds.</summary>
    Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim until = DateTime.Now.AddSeconds(5)
        While Not condition()
            If DateTime.Now > until Then Throw New TimeoutException()
            Panel.Pump(10)
        End While
    End Sub

End Class
