namespace Common
{
    /// <summary>
    /// Signals that the MCP sends to the clients. The MCP's copy of this enum keeps the same
    /// members in the same order, since the value goes over the wire as one byte.
    /// </summary>
    public enum ServerMessageType : byte
    {
        ShowTitle,
        ShowNaming,
        StartPlaying,
        Freeze,
        StartCoding,
        UnlockSwitch,
        NewPlayer,
        ForcedRename,
        Shutdown
    }

    /// <summary>
    /// Messages that the clients send to the MCP, in the same order as the MCP's copy.
    /// </summary>
    public enum ClientMessageType : byte
    {
        ClientIdentity,
        BestScore,
        CodingGoalReached
    }
}
