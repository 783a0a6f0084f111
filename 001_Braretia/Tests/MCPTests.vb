Imports System.IO
Imports Common

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test goes through Panel.Run on the one shared UI thread, against a server on the fixed port
''' 34861, so the assembly attribute above turns off parallel runs.
''' </summary>
Public Class MCPTests

    ''' <summary>
    ''' The hostname here is not the local address, so a passing start test proves autoconfiguration
    ''' rewrote it rather than found it already correct.
    ''' </summary>
    Private Const ClientConfig = "<configuration><appSettings><add key=""MCP_Hostname"" value=""TEACHER-PC"" /></appSettings></configuration>"

    <Fact>
    Sub StartWritesTheMatchingAddressIntoTheClientConfig()
        ' The second action runs inside the fresh working folder before the form is shown, so the
        ' config file is already there when autoconfiguration reads it.
        Panel.Run(Sub()
                      Assert.Equal({"Autoconfiguration complete"}, Boxes)
                      Assert.Contains("<add key=""MCP_Hostname"" value=""127.0.0.1"" />", File.ReadAllText("Braretia.exe.config"))
                  End Sub,
                  Sub() File.WriteAllText("Braretia.exe.config", ClientConfig))
    End Sub

    <Fact>
    Sub StartShowsTheErrorWhenTheClientConfigHasNoHostname()
        ' With the key renamed, the file has no hostname entry: the test expects the error box and
        ' the file left exactly as written.
        Dim noKey = ClientConfig.Replace("MCP_Hostname", "Other")
        Panel.Run(Sub()
                      Assert.Equal({"Autoconfiguration error"}, Boxes)
                      Assert.Equal(noKey, File.ReadAllText("Braretia.exe.config"))
                  End Sub,
                  Sub() File.WriteAllText("Braretia.exe.config", noKey))
    End Sub

    <Fact>
    Sub PlayersJoinAndRename()
        Panel.Run(Sub()
                      Dim pupil As New Student("LAB-PC-0007")
                      ' A Student built without a name only connects, so the log line is the sign
                      ' that the server handled the hail carrying the hostname.
                      Student.WaitFor(Function() Form.txtLog.Text.Contains("Received connection from LAB-PC-0007"))
                      pupil.Send(ClientMessageType.ClientIdentity, "Ada", "LAB-PC-0007")
                      Student.WaitFor(Function() ClientRecords.Count = 1)
                      Assert.Equal("1 / 1", Form.lblClientCount.Text)
                      pupil.Send(ClientMessageType.ClientIdentity, "Grace", "LAB-PC-0007")
                      Student.WaitFor(Function() ClientRecords.Values.Single().PlayerName = "Grace")
                      ' "LAB-PC-0007" is shown as "    0007", its last four characters after four
                      ' spaces; compare "[T] C-01" for a teacher on "PC-01" further down.
                      Assert.Equal("    0007: Grace", Form.lstClients.Items(0).ToString())
                  End Sub)
    End Sub

    ''' <summary>
    ''' Adds a record with no connection straight into ClientRecords, keyed Count + 1 so the keys
    ''' stay 1 to n, with a time some seconds after a fixed base.
    ''' </summary>
    Private Shared Function Player(name As String, score As Integer, walls As Integer, seconds As Integer) As ClientRecord
        Dim rec As New ClientRecord(Nothing, name) With {.PlayerName = name, .BestScore = score,
            .WallsHitForBestScore = walls, .Timestamp = New Date(2026, 1, 1).AddSeconds(seconds)}
        ClientRecords.Add(ClientRecords.Count + 1, rec)
        Return rec
    End Function

    <Fact>
    Sub TopPlayersRankByScoreThenWallsThenTime()
        Panel.Run(Sub()
                      ' Lower scores rank higher: Best with 20 comes first and Fifth with 40 comes
                      ' fifth, ahead of the higher scores.
                      Player("Late", 30, 1, 9)
                      Player("Early", 30, 1, 1)
                      Player("Careful", 30, 0, 5)
                      Player("Best", 20, 5, 5)
                      Player("Fifth", 40, 0, 0)
                      Player("Sixth", 50, 0, 0)
                      Player("Never", Integer.MaxValue, 0, 0)
                      ' Out has the lowest score of all but is excluded, so it never appears.
                      Player("Out", 1, 0, 0).Excluded = True
                      Dim top = GetTopPlayers().ToList
                      ' At score 30, Careful (0 walls) leads the two with 1 wall, and Early (1 s)
                      ' leads Late (9 s), yet all three share rank 2 and Fifth gets 5, so rank
                      ' follows score alone.
                      Assert.Equal({"Best", "Careful", "Early", "Late", "Fifth"}, top.Select(Function(r) r.PlayerName))
                      Assert.Equal({1, 2, 2, 2, 5}, top.Select(Function(r) r.Rank))

                      ' The teacher takes a sixth row, as the sixth player or below the five.
                      TeacherClientRecord = ClientRecords.Values.Single(Function(r) r.PlayerName = "Sixth")
                      ' Sixth would be cut at five rows, but as teacher it is added as a sixth
                      ' row.
                      Assert.Equal("Sixth", GetTopPlayers().Last.PlayerName)
                      ' A new teacher with a worse score than everyone is still appended as the
                      ' sixth row, and Sixth, no longer teacher, drops out.
                      TeacherClientRecord = Player("Teacher", 60, 0, 0)
                      Assert.Equal({"Best", "Careful", "Early", "Late", "Fifth", "Teacher"}, GetTopPlayers().Select(Function(r) r.PlayerName))
                  End Sub)
    End Sub

    <Fact>
    Sub CodingGoalsCountOnceAndNameTheFirstCoder()
        Panel.Run(Sub()
                      Dim ada As New Student("PC-01", "Ada")
                      Dim bob As New Student("PC-02", "Bob")
                      ada.Send(ClientMessageType.CodingGoalReached)
                      Student.WaitFor(Function() Form.lblFirstCoder.Text = "First Coder: Ada")
                      ' Ada's second goal must not count again; "(2 / 2)" means two of the two
                      ' connected clients have reached it.
                      ada.Send(ClientMessageType.CodingGoalReached)
                      bob.Send(ClientMessageType.CodingGoalReached)
                      Student.WaitFor(Function() Form.lblCompletion.Text.EndsWith("(2 / 2)"))
                      ' Ordinals follow arrival order: Ada, on PC-01, got 1 and Bob 2.
                      Assert.Equal({1, 2}, ClientRecords.Values.OrderBy(Function(r) r.Hostname).Select(Function(r) r.CodingGoalOrdinal))
                      Assert.Equal("First Coder: Ada", Form.lblFirstCoder.Text)
                  End Sub)
    End Sub

    <Fact>
    Sub PhaseButtonsSignalTheClientsAndEnableTheNextStep()
        Panel.Run(Sub()
                      Dim pupil As New Student("PC-01", "Ada")
                      ' Before Naming, neither the title nor the play phase can be started.
                      Assert.False(Form.btnTitleScreen.Enabled)
                      Assert.False(Form.btnStartPlaying.Enabled)
                      ' PerformClick runs the handler at once; Receive then pumps until the
                      ' matching signal arrives or five seconds pass.
                      Form.btnNaming.PerformClick()
                      pupil.Receive(ServerMessageType.ShowNaming)
                      Assert.False(Form.btnNaming.Enabled)
                      Assert.False(Form.btnStartCountdown.Enabled)
                      Form.btnStartPlaying.PerformClick()
                      pupil.Receive(ServerMessageType.StartPlaying)
                      ' After Start Playing, its colour differs from the Naming button's.
                      Assert.NotEqual(Form.btnStartPlaying.BackColor, Form.btnNaming.BackColor)
                      Assert.True(Form.btnStartCountdown.Enabled)
                      Assert.False(Form.btnUnlockSwitch.Enabled)
                      ' Start Coding is enabled by hand here to skip the countdown that would
                      ' enable it.
                      Form.btnStartCoding.Enabled = True
                      Form.btnStartCoding.PerformClick()
                      pupil.Receive(ServerMessageType.StartCoding)
                      Assert.True(Form.pnlCodingResults.Visible)
                      Form.btnUnlockSwitch.PerformClick()
                      pupil.Receive(ServerMessageType.UnlockSwitch)
                      Assert.False(Form.btnUnlockSwitch.Enabled)
                      Form.btnTitleScreen.Enabled = True
                      Form.btnTitleScreen.PerformClick()
                      pupil.Receive(ServerMessageType.ShowTitle)
                  End Sub)
    End Sub

    <Fact>
    Sub CountdownIgnoresTextAndFreezesAtZero()
        Panel.Run(Sub()
                      Dim pupil As New Student("PC-01", "Ada")
                      Form.btnNaming.PerformClick()
                      Form.btnStartPlaying.PerformClick()
                      ' Text that is not a number leaves the countdown button enabled and the time
                      ' label showing "   ?".
                      Form.txtMinutes.Text = "seven"
                      Form.btnStartCountdown.PerformClick()
                      Assert.True(Form.btnStartCountdown.Enabled)
                      Assert.Equal("   ?", Form.lblTimeLeft.Text)
                      ' The padded " 0 " is read as zero minutes, so the countdown ends right
                      ' away.
                      Form.txtMinutes.Text = " 0 "
                      Form.btnStartCountdown.PerformClick()
                      ' Start Coding is still off straight after the click; it is enabled only
                      ' once the pumped timer freezes the clients.
                      Assert.False(Form.btnStartCoding.Enabled)
                      pupil.Receive(ServerMessageType.Freeze)
                      Assert.True(Form.btnStartCoding.Enabled)
                      Assert.False(Form.btnShortenCountdown.Enabled)
                  End Sub)
    End Sub

    <Fact>
    Sub ExcludeSetTeacherAndRename()
        Panel.Run(Sub()
                      Dim ada As New Student("PC-01", "Ada")
                      Dim bob As New Student("PC-02", "Bob")
                      ' Selecting a row copies that player's name into the name box.
                      Form.lstClients.SelectedIndex = 1
                      Assert.Equal("Bob", Form.txtPlayerName.Text)
                      Form.btnToggleExclusion.PerformClick()
                      ' The count reads included over total: one of the two after excluding Bob.
                      Assert.Equal("1 / 2", Form.lblClientCount.Text)
                      Form.lstClients.SelectedIndex = 0
                      Form.btnSetTeacher.PerformClick()
                      ' The teacher row takes "[T] " in place of the leading spaces, and the list
                      ' item is the teacher record itself.
                      Assert.Equal("[T] C-01: Ada", Form.lstClients.Items(0).ToString())
                      Assert.Same(TeacherClientRecord, Form.lstClients.Items(0))
                      ' The teacher cannot be excluded, so the toggle is disabled.
                      Assert.False(Form.btnToggleExclusion.Enabled)
                      Form.txtPlayerName.Text = " Ms Lovelace "
                      Form.btnRename.PerformClick()
                      ' The name is sent trimmed, as a string after the type byte.
                      Assert.Equal("Ms Lovelace", ada.Receive(ServerMessageType.ForcedRename).ReadString())
                  End Sub)
    End Sub

    <Fact>
    Sub ResetAllWritesResultsAndStartsANewRound()
        Panel.Run(Sub()
                      Dim pupil As New Student("PC-01", "Ada")
                      Form.txtSchool.Text = "Hill School"
                      ' Cancel on the confirmation box must leave everything alone, so no results
                      ' file is written.
                      Answer = DialogResult.Cancel
                      Form.btnNaming.PerformClick()
                      Form.btnStartPlaying.PerformClick()
                      Form.btnStartCountdown.PerformClick()
                      Form.btnResetAll.PerformClick()
                      Assert.False(File.Exists("Results.csv"))
                      Answer = DialogResult.OK
                      Form.btnResetAll.PerformClick()
                      pupil.Receive(ServerMessageType.NewPlayer)
                      ' The results file holds a School line and a row for Ada, ranked 1.
                      Assert.Contains("""School:"",""Hill School""", File.ReadAllText("Results.csv"))
                      Assert.Contains("1,""Ada"",", File.ReadAllText("Results.csv"))
                      Assert.Empty(ClientRecords)
                      Assert.True(Form.btnNaming.Enabled)
                      Assert.False(Form.btnResetAll.Enabled)
                      Assert.False(Form.CountdownTimer.Enabled)
                  End Sub)
    End Sub

    <Fact>
    Sub ExitAllWritesResultsAndShutsTheClientsDown()
        Panel.Run(Sub()
                      Dim pupil As New Student("PC-01", "Ada")
                      ' The form is kept in a local because Form returns the default instance,
                      ' which after disposal would be a new one.
                      Dim shown = Form
                      shown.btnExit.PerformClick()
                      pupil.Receive(ServerMessageType.Shutdown)
                      Student.WaitFor(Function() shown.IsDisposed)
                      ' Completion is 0 of 1 client, written as 0%.
                      Assert.Contains("""Completion:"",0,1,0%", File.ReadAllText("Results.csv"))
                  End Sub)
    End Sub

    <Fact>
    Sub FakeDataFillsTheListsInTestMode()
        Panel.Run(Sub()
                      ' The fake data button is hidden unless shown here.
                      Form.btnFakeData.Visible = True
                      Form.btnFakeData.PerformClick()
                      Assert.InRange(ClientRecords.Count, 10, 19)
                      Assert.Equal(ClientRecords.Count, Form.lstClients.Items.Count)
                      Assert.True(TeacherClientRecord.IsTeacher)
                      ' Six leaderboard rows: the top five plus the teacher set by the fake data.
                      Assert.InRange(Form.lvwLeaderboard.Items.Count, 6, 6)
                      ' The last row stays selected while the list shrinks under it.
                      Form.lstClients.SelectedIndex = ClientRecords.Count - 1
                      ' This removes the entry keyed by the count, then calls ClientRecordsChanged
                      ' itself to refresh the list.
                      ClientRecords.Remove(ClientRecords.Count)
                      Form.ClientRecordsChanged()
                      ' The selection moves up to the new last row instead of being lost.
                      Assert.Equal(ClientRecords.Count - 1, Form.lstClients.SelectedIndex)
                  End Sub)
    End Sub

    <Fact>
    Sub ScoresCountOnlyInTheTimedRound()
        Panel.Run(Sub()
                      Dim pupil As New Student("PC-01", "Ada")
                      Form.btnNaming.PerformClick()
                      Form.btnStartPlaying.PerformClick()
                      ' A score sent before the countdown starts is ignored.
                      pupil.Send(ClientMessageType.BestScore, 50, 3)
                      ' The rename, sent after the score on the same ordered channel, shows that
                      ' the score has been handled.
                      pupil.Send(ClientMessageType.ClientIdentity, "Ada L", "PC-01")
                      Student.WaitFor(Function() ClientRecords.Values.Single().PlayerName = "Ada L")
                      Assert.Empty(GetTopPlayers())
                      Form.txtMinutes.Text = "7"
                      Form.btnStartCountdown.PerformClick()
                      pupil.Send(ClientMessageType.BestScore, 40, 2)
                      Student.WaitFor(Function() Form.lvwLeaderboard.Items.Count = 1)
                      ' The row has an empty first column, then rank, name, score and walls hit.
                      Assert.Equal({"", "1", "Ada L", "40", "2"}, Form.lvwLeaderboard.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
                  End Sub)
    End Sub

End Class
