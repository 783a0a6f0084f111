Imports Lidgren.Network

Public Class ClientRecord
    ''' <summary>
    ''' Is this the record of the teacher?
    ''' </summary>
    Public IsTeacher As Boolean ' as opposed to being a player with a position 0..MAX_PLAYERS
    ''' <summary>
    ''' Is the player excluded
    ''' </summary>
    Public Excluded As Boolean
    ''' <summary>
    ''' Player name, available after logon
    ''' </summary>
    Public PlayerName As String
    ''' <summary>
    ''' Player best score
    ''' </summary>
    Public BestScore As Int32 = Int32.MaxValue
    ''' <summary>
    ''' Player walls hit for best score
    ''' </summary>
    Public WallsHitForBestScore As Int32
    ''' <summary>
    ''' When the best score was achieved
    ''' </summary>
    Public Timestamp As Date
    ''' <summary>
    ''' Player has reached the coding goal
    ''' </summary>
    Public CodingGoalReached As Boolean
    ''' <summary>
    ''' When the coding goal was reached
    ''' </summary>
    Public CodingGoalOrdinal As Int32
    ''' <summary>
    ''' Sort position for reaching coding goal
    ''' </summary>
    Public SortPosition As Int32
    ''' <summary>
    ''' Rank of player in terms of best score
    ''' </summary>
    Public Rank As Int32
    ''' <summary>
    ''' The connection associated with the record, should be unassociated with player at logon
    ''' </summary>
    Public ReadOnly Connection As NetConnection
    ''' <summary>
    ''' The hostname which is associated with the connection
    ''' </summary>
    Public ReadOnly Hostname As String

    Public Sub New(ByVal Connection As NetConnection, ByVal Hostname As String)
        Me.Connection = Connection
        Me.Hostname = Hostname
    End Sub

    Public Overrides Function ToString() As String
        ' Right returns the whole host name when it is shorter than four characters, and an empty
        ' string when it is Nothing. For example, "LAB-PC-0123" becomes "0123".
        Dim r$ = Right(Me.Hostname, 4)
        ' Every prefix is four characters wide so the labels line up. [T] wins over × when both
        ' flags are set.
        Dim sep$ = "    "
        If IsTeacher Then
            sep = "[T] "
        ElseIf Excluded Then
            sep = " ×  "
        End If
        ' Before logon PlayerName is Nothing and concatenates as empty, giving "    0123: ".
        Return sep & r & ": " & Me.PlayerName
    End Function

    Public ReadOnly Property IsStudent As Boolean
        Get
            Return Not Excluded And Not IsTeacher
        End Get
    End Property

    Public ReadOnly Property IsStudentOrTeacher As Boolean
        Get
            ' A teacher counts here even when Excluded is also set.
            Return Not Excluded Or IsTeacher
        End Get
    End Property

End Class
