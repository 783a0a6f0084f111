Namespace Global.Common

    ''' <summary>
    ''' Signals that the MCP sends to the clients. The client's copy of this enum keeps the same
    ''' members in the same order, since the value goes over the wire as one byte.
    ''' </summary>
    Public Enum ServerMessageType As Byte
        ShowTitle
        ShowNaming
        StartPlaying
        Freeze
        StartCoding
        UnlockSwitch
        NewPlayer
        ForcedRename
        Shutdown
    End Enum

    ''' <summary>
    ''' Messages that the clients send to the MCP, in the same order as the client's copy.
    ''' </summary>
    Public Enum ClientMessageType As Byte
        ClientIdentity
        BestScore
        CodingGoalReached
    End Enum

End Namespace
