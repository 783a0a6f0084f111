' Runs the host side of the game over Lidgren networking. It starts a server, turns incoming
' messages into per-connection ClientRecords, and broadcasts control signals to every connected
' client. Data messages identify players, submit best scores and report reached coding goals; each
' one updates the shared module state and then calls back into frmServer so the UI can refresh.
' GetTopPlayers ranks the records for the leaderboard, ResetServer clears the shared state between
' rounds, and PrepareClientConfig writes this machine's matching IPv4 address into the client
' configuration file. StartServer must run before any send, because Server is only assigned there.
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Configuration
Imports Lidgren.Network
Imports System.IO
Imports System.Text.RegularExpressions
Imports Common

Partial Module MCP

    ''' <summary>
    ''' Keyed by each connection's RemoteUniqueIdentifier; an entry appears only after that
    ''' connection sends ClientIdentity.
    ''' </summary>
    Public ClientRecords As New Dictionary(Of Long, ClientRecord)
    Private Server As NetServer
    Public TeacherClientRecord As ClientRecord
    ''' <summary>
    ''' ResetServer puts this back to Integer.MaxValue, the same value GetTopPlayers treats as "no
    ''' score yet".
    ''' </summary>
    Public PreviousBestScore As Integer = Integer.MaxValue
    Public PreviousTopPlayer As ClientRecord
    Public FirstCoderSeen As Boolean
    ''' <summary>
    ''' The next finishing position handed out when a coder reaches the goal; it starts at 1 and
    ''' ResetServer sets it back to 1.
    ''' </summary>
    Private GoalReachedOrdinal As Integer = 1

    Public Sub StartServer()

        ' Clients can only connect if they use the same application identifier and port; at most
        ' 50 connections are accepted at once.
        Dim config As New NetPeerConfiguration("IxretecDestinationCollegeBraretia")
        config.Port = 34861
        config.MaximumConnections = 50

        Server = New NetServer(config)
        ' Each time messages arrive, HandleNetMessages is invoked, and it reads exactly one
        ' message per call.
        Server.RegisterReceivedCallback(AddressOf HandleNetMessages)
        Server.Start()

    End Sub

    Private Sub HandleNetMessages(ByVal peer As NetServer)

        Dim msg As NetIncomingMessage = Server.ReadMessage()

        Select Case msg.MessageType
            Case NetIncomingMessageType.VerboseDebugMessage, _
                NetIncomingMessageType.DebugMessage, _
                NetIncomingMessageType.WarningMessage, _
                NetIncomingMessageType.ErrorMessage
                Dim text As String = msg.ReadString()
                frmServer.txtLog.AppendText(msg.MessageType.ToString() + ": " + text + vbCrLf)
            Case NetIncomingMessageType.StatusChanged
                ' The status byte is cast to NetConnectionStatus; the hostname is read from the
                ' hail message only once the connection is Connected.
                Dim status As NetConnectionStatus = msg.ReadByte()
                If status = NetConnectionStatus.Connected And msg.SenderConnection.RemoteHailMessage IsNot Nothing Then
                    Dim clientHostname As String = msg.SenderConnection.RemoteHailMessage.ReadString()
                    frmServer.txtLog.AppendText("Received connection from " + clientHostname + vbCrLf)
                End If
            Case NetIncomingMessageType.Data
                HandleDataMessage(msg)
            Case Else
                frmServer.txtLog.AppendText("Unhandled message type: " + msg.MessageType.ToString() + vbCrLf)
        End Select

        ' Hands the message buffer back to Lidgren's pool, so msg must not be read after this
        ' line.
        Server.Recycle(msg)

    End Sub

    Private Sub HandleDataMessage(ByVal msg As NetIncomingMessage)

        ' The first byte of every data message selects a ClientMessageType; the remaining fields
        ' depend on that type and must be read in the order the client wrote them.
        Dim msgType As ClientMessageType = msg.ReadByte
        Dim connectionID = msg.SenderConnection.RemoteUniqueIdentifier
        Dim clientRec As ClientRecord = Nothing
        ' An unknown connection leaves clientRec as Nothing, so BestScore and CodingGoalReached
        ' messages are ignored until that connection has sent ClientIdentity.
        If ClientRecords.ContainsKey(connectionID) Then clientRec = ClientRecords(connectionID)

        Select Case msgType
            Case ClientMessageType.ClientIdentity
                Dim playerName As String = msg.ReadString
                Dim clientHostname As String = msg.ReadString
                ' A repeated identity from the same connection only renames the player, so
                ' NewPlayerAdded fires once per connection.
                If clientRec Is Nothing Then
                    clientRec = New ClientRecord(msg.SenderConnection, clientHostname)
                    clientRec.PlayerName = playerName
                    ClientRecords.Add(connectionID, clientRec)
                    frmServer.NewPlayerAdded()
                Else
                    clientRec.PlayerName = playerName
                End If
                frmServer.ClientRecordsChanged()

            Case ClientMessageType.BestScore

                If clientRec IsNot Nothing Then
                    ' Scores count while a round runs (btnResetAll enabled) and are dropped unread
                    ' outside it.
                    If Not frmServer.btnResetAll.Enabled Then
                        Return
                    End If
                    ' Reads score first and then walls hit, each as a 16-bit value.
                    Dim score = msg.ReadInt16
                    Dim wallsHit = msg.ReadInt16
                    ' Lower scores are better, and only a strict improvement is stored. With a
                    ' best of 120, another 120 is ignored and keeps the earlier timestamp, while
                    ' 95 replaces it.
                    If score < clientRec.BestScore Then
                        clientRec.BestScore = score
                        clientRec.WallsHitForBestScore = wallsHit
                        clientRec.Timestamp = DateTime.Now
                        frmServer.UpdateLeaderboard()
                    End If
                End If

            Case ClientMessageType.CodingGoalReached
                If clientRec Is Nothing Then Return
                If Not clientRec.CodingGoalReached Then 'Avoid repeatedly firing the event if the client doesn't get the memo.
                    clientRec.CodingGoalReached = True
                    ' The first coder to report gets ordinal 1, the next gets 2, and so on; the
                    ' flag above stops repeats from using up ordinals.
                    clientRec.CodingGoalOrdinal = GoalReachedOrdinal
                    GoalReachedOrdinal += 1
                    frmServer.CoderReachedGoal(clientRec) 'Raise an event to handle UI updates and logging.
                End If

        End Select

    End Sub

    Public Sub SendShowTitleSignal()
        CreateAndSendMessage(ServerMessageType.ShowTitle)
    End Sub

    Public Sub SendShowNamingSignal()
        CreateAndSendMessage(ServerMessageType.ShowNaming)
    End Sub

    Public Sub SendStartPlayingSignal()
        CreateAndSendMessage(ServerMessageType.StartPlaying)
    End Sub

    Public Sub SendFreezeSignal()
        CreateAndSendMessage(ServerMessageType.Freeze)
    End Sub

    Public Sub SendStartCodingSignal()
        CreateAndSendMessage(ServerMessageType.StartCoding)
    End Sub

    Public Sub SendUnlockSwitchSignal()
        CreateAndSendMessage(ServerMessageType.UnlockSwitch)
    End Sub

    Private Sub SendNewPlayerSignal()
        CreateAndSendMessage(ServerMessageType.NewPlayer)
    End Sub

    Public Sub SendForcedRenameSignal(ByVal clientRec As ClientRecord)
        ' Sent only to this client's connection, carrying the name the server currently holds for
        ' it.
        Dim message As NetOutgoingMessage = CreateMessage(ServerMessageType.ForcedRename)
        message.Write(clientRec.PlayerName)
        Server.SendMessage(message, clientRec.Connection, NetDeliveryMethod.ReliableOrdered, 0)
    End Sub

    Public Sub SendShutdownSignal()
        CreateAndSendMessage(ServerMessageType.Shutdown)
        ' Disables the form, then keeps the UI pumping for about one second (10 × 100 ms) before
        ' the server shuts down.
        frmServer.Enabled = False
        Application.DoEvents()
        For i = 1 To 10
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        Next
        Server.Shutdown("bye")
        ' Mono ignores Close on a disabled form, so the form is enabled again to close.
        frmServer.Enabled = True
        frmServer.Close()
    End Sub

    Private Sub CreateAndSendMessage(ByVal type As ServerMessageType)
        'Don't bother trying to send a message to anybody if there's no one listening!
        If Server.ConnectionsCount = 0 Then
            Return
        End If
        Dim msg As NetOutgoingMessage = CreateMessage(type)
        ' Broadcast to every current connection on channel 0 with reliable ordered delivery, so
        ' signals arrive in the order they were sent.
        Server.SendMessage(msg, Server.Connections, NetDeliveryMethod.ReliableOrdered, 0)
    End Sub

    Public Function GetTopPlayers() As IEnumerable(Of ClientRecord)
        Dim results As List(Of ClientRecord)
        ' Keeps only student or teacher records that have a submitted score. They are sorted by
        ' score, then fewest walls hit, then earliest timestamp.
        results = (From clientRec In ClientRecords.Values _
                  Where clientRec.IsStudentOrTeacher And clientRec.BestScore < Integer.MaxValue _
                  Order By clientRec.BestScore, clientRec.WallsHitForBestScore, clientRec.Timestamp).ToList

        'Apply rank values to the client records.
        Dim currentScore, ordinalRank, sortPos As Integer
        sortPos = 1
        ordinalRank = 0
        currentScore = 0
        For Each clientRec In results
            'If the individual score is larger than the previous item, add one to the ordinal rank.
            If clientRec.BestScore <> currentScore Then ordinalRank = sortPos
            ' Tied scores share the rank of the first record in their group. Scores 80, 90, 90,
            ' 100 get ranks 1, 2, 2, 4 and sort positions 1 to 4.
            clientRec.Rank = ordinalRank
            clientRec.SortPosition = sortPos
            currentScore = clientRec.BestScore
            sortPos += 1
        Next

        If TeacherClientRecord Is Nothing Then
            ' Without a teacher, the leaderboard shows the top five.
            Return results.Take(5)
        End If

        'Add the teacher to the top players list.
        If TeacherClientRecord.SortPosition <= 6 Then
            Return results.Take(6)
        Else
            Dim resultsWithTeacher As List(Of ClientRecord) = results.Take(5).ToList
            resultsWithTeacher.Add(TeacherClientRecord)
            Return resultsWithTeacher
        End If

    End Function

    Public Sub PrepareClientConfig()

        Try
            Dim hostname = GetLocalIpAddress()
            Dim configString As String
            Using reader = New StreamReader("Braretia.exe.config")
                configString = reader.ReadToEnd()
            End Using
            Dim regexPattern = "<add\s+key\s*=\s*""MCP_Hostname""\s+value\s*=\s*"".*"""
            Dim replacement = "<add key=""MCP_Hostname"" value=""" & hostname & """"
            Dim configRegex = New Regex(regexPattern)
            ' If the entry is missing, an exception is thrown so the error dialog is shown instead
            ' of the success message.
            If Not configRegex.IsMatch(configString) Then Throw New Exception
            configString = configRegex.Replace(configString, replacement)
            Using writer = New StreamWriter("Braretia.exe.config")
                writer.Write(configString)
            End Using

            MessageBox.Show("MCP IP address (" & hostname & ") succesfully written to Braretia.exe.config. You may now start clients.", "Autoconfiguration complete", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show("MCP IP address could not be written to Braretia.exe.config; please configure manually before starting clients." & vbCrLf & vbCrLf & "Exception message: " & ex.Message, "Autoconfiguration error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Function GetLocalIpAddress() As String

        ' The pattern comes from this application's own IP_Pattern setting.
        Dim ipPattern As String = ConfigurationManager.AppSettings("IP_Pattern")
        Dim targetRegex As New Regex(ipPattern)
        For Each netIf As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces
            For Each address As UnicastIPAddressInformation In netIf.GetIPProperties.UnicastAddresses
                ' Only IPv4 addresses are tested, and the first match in interface enumeration
                ' order wins.
                If address.Address.AddressFamily = AddressFamily.InterNetwork Then
                    Dim testIP = address.Address.ToString
                    If targetRegex.IsMatch(testIP) Then
                        Return testIP
                    End If
                End If
            Next
        Next
        Throw New Exception("No IP matching the pattern """ + ipPattern + """ found on this computer.")

    End Function

    Public Sub ResetServer()
        ' Drops every record, so clients have to identify themselves again; NewPlayer is then
        ' broadcast to everyone still connected.
        ClientRecords.Clear()
        TeacherClientRecord = Nothing
        PreviousTopPlayer = Nothing
        PreviousBestScore = Integer.MaxValue
        FirstCoderSeen = False
        GoalReachedOrdinal = 1
        SendNewPlayerSignal()
    End Sub

    Public Sub DoubleBuffered(ByVal [Control] As Control, ByVal Enable As Boolean)
        'Sets double buffering for a control to reduce flicker.
        Dim Prop As Reflection.PropertyInfo = [Control].GetType.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Prop.SetValue([Control], Enable, Nothing)
    End Sub

End Module
