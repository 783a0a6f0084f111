Imports System.IO
Imports System.Media

Public Class frmServer
    Dim TimeLeft As TimeSpan
    Const MIN_COUNTDOWN_SECS As Integer = 40

    ''' <summary>
    ''' SoundPlayers that will be initialized to the correct sound resources when the application starts.
    ''' </summary>
    Dim NewBestScoreSound As New SoundPlayer, ImprovedScoreSound As New SoundPlayer,
        GameOverSound As New SoundPlayer, FirstCoderSound As New SoundPlayer,
        AnotherCoderSound As New SoundPlayer, NewPlayerSound As New SoundPlayer,
        ScreenTransitionSound As New SoundPlayer, TimerBeepSound As New SoundPlayer,
        ClassCompleteSound As New SoundPlayer, HurryUpSound As New SoundPlayer

    Dim BestStudentFont As New Font("calibri", 48, FontStyle.Bold)
    Dim BestStudentBackColor As Color = Color.FromArgb(240, 250, 240)
    Dim TeacherFont As New Font("calibri", 48, FontStyle.Italic)
    Dim TeacherForeColor As Color = Color.FromArgb(120, 100, 80)
    Dim TeacherBackColor As Color = Color.FromArgb(240, 237, 234)
    Dim ButtonHighlightColor As Color = SystemColors.ActiveCaption

    Private Sub frmServer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Use the following to test the ability to quickly generate fake data.
        ' Command-line: MCP.exe test
        Dim args = Environment.GetCommandLineArgs
        ' args(0) is the program path; the switch is matched without regard to case.
        If args.Count > 1 AndAlso args(1).ToLower = "test" Then
            btnFakeData.Visible = True
            txtLog.AppendText("Testing features enabled." & vbCrLf)
        End If

        ' Position it on the middle monitor during development.
        If System.Environment.MachineName = "IX" Then
            Me.StartPosition = FormStartPosition.Manual
            Me.Location = New Point(2560, 0)
        End If

        ' Significantly improves performance in rendering list, although it's still flawed.
        Me.DoubleBuffered = True
        ' Form.DoubleBuffered only affects the form's own painting, so the list view is set
        ' separately.
        MCP.DoubleBuffered(lvwLeaderboard, True)

        SetActiveModeButton(btnTitleScreen)

        LoadSounds()

        Clock.Start()
    End Sub

    Public Sub LoadSounds()
        NewBestScoreSound = GetSound(My.Resources.NewBestScore)
        ImprovedScoreSound = GetSound(My.Resources.ImprovedScore)
        GameOverSound = GetSound(My.Resources.GameOver)
        FirstCoderSound = GetSound(My.Resources.FirstCoder)
        AnotherCoderSound = GetSound(My.Resources.AnotherCoder)
        NewPlayerSound = GetSound(My.Resources.NewPlayer)
        ScreenTransitionSound = GetSound(My.Resources.ScreenTransition)
        TimerBeepSound = GetSound(My.Resources.TimerBeep)
        ClassCompleteSound = GetSound(My.Resources.ClassComplete)
        HurryUpSound = GetSound(My.Resources.HurryUp)

    End Sub

    Public Function GetSound(source As Stream) As SoundPlayer
        Dim Sound As New SoundPlayer(source)
        ' The WAV is read synchronously at startup, so later Play calls do not wait on loading.
        Sound.Load()
        Return Sound
    End Function

    Private Sub UpdateClientList()
        ' Generate an ordered version of the client list.
        Dim ClientRecordsList = From ClientRec In ClientRecords.Values Order By ClientRec.Hostname Select ClientRec
        lstClients.DataSource = ClientRecordsList.ToList
        UpdateClientCount()
    End Sub

    Private Sub UpdateClientCount()
        ' Calculate client count.
        Dim studentCount = (From ClientRec In ClientRecords.Values Where ClientRec.IsStudent).Count
        ' The total includes the teacher and any other non-student records.
        lblClientCount.Text = studentCount & " / " & ClientRecords.Count
    End Sub

    ''' <summary>
    ''' This is a helper class used to track students and their best scores, for the purpose of
    ''' sounding the appropriate death knell.
    ''' </summary>
    Private Class PlayerSnapshot
        Public ClientRecord As ClientRecord
        Public BestScore As Integer
    End Class

    ''' <summary>
    ''' A snapshot of the players below the top player and their scores, prior to the most recent display refresh.
    ''' </summary>
    Dim PreviousBottom5 As New List(Of PlayerSnapshot)

    Public Sub UpdateLeaderboard()
        Dim bestStudentRank As Integer

        ' Check to see whether the highest-ranked player is different from last time, and if his
        ' score is higher..
        Dim TopPlayers = GetTopPlayers()
        Dim NewTopPlayer = TopPlayers.FirstOrDefault
        If NewTopPlayer IsNot Nothing Then
            ' Snapshot the remaining players.
            Dim Bottom5 = (From PlayerRec In TopPlayers.Skip(1)
                Select New PlayerSnapshot With {.ClientRecord = PlayerRec, .BestScore = PlayerRec.BestScore}).ToList

            ' Lower scores are better here: a drop in the top player's best score is a new record.
            ' This compares object identity, not names or scores.
            If NewTopPlayer Is PreviousTopPlayer Then
                ' It's the same guy as before.  Has his new score wiped out all entrants below him?
                If NewTopPlayer.BestScore < PreviousBestScore Then
                    PreviousBestScore = NewTopPlayer.BestScore
                    NewBestScoreSound.Play()
                ElseIf Bottom5.Count > PreviousBottom5.Count Then
                    ImprovedScoreSound.Play()

                ElseIf Bottom5.Count = PreviousBottom5.Count Then
                    ' If any of the scores are even worse, or if the record holder changes, then it's an improvement.
                    For n As Integer = 0 To Bottom5.Count - 1
                        Dim CurrentRec = Bottom5(n)
                        Dim PreviousRec = PreviousBottom5(n)
                        ' Comparison is by position. Any reordering, a new player in a slot, or a
                        ' lower score in the same slot is enough for one sound.
                        If CurrentRec.ClientRecord IsNot PreviousRec.ClientRecord OrElse CurrentRec.BestScore < PreviousRec.BestScore Then
                            ImprovedScoreSound.Play()
                            Exit For
                        End If
                    Next
                End If

            Else
                ' We have a new chart topper and a new best score.
                PreviousTopPlayer = NewTopPlayer
                PreviousBestScore = NewTopPlayer.BestScore
                NewBestScoreSound.Play()
            End If

            ' Refreshed after a change of leader too, so that the next refresh compares against
            ' the players below the new leader.
            PreviousBottom5 = Bottom5
        End If

        lvwLeaderboard.Items.Clear()

        bestStudentRank = 0
        For Each ClientRecord In TopPlayers
            Dim item = New ListViewItem
            ' The item's own empty text fills column 0, which is the zero-width colDummy. The
            ' visible values are all sub-items, in the order Rank, Name, Score, Walls.
            item.SubItems.Add(ClientRecord.Rank)
            item.SubItems.Add(ClientRecord.PlayerName)
            item.SubItems.Add(ClientRecord.BestScore)
            item.SubItems.Add(ClientRecord.WallsHitForBestScore)

            If ClientRecord.IsTeacher Then
                item.BackColor = TeacherBackColor
                item.ForeColor = TeacherForeColor
                item.Font = TeacherFont
            ElseIf bestStudentRank = 0 Then
                ' No teachers can be ranked #1.  The coder with the highest score is ranked #1.
                bestStudentRank = ClientRecord.Rank
            End If

            If ClientRecord.Rank = bestStudentRank Then
                item.Font = BestStudentFont
                item.BackColor = BestStudentBackColor
            End If

            lvwLeaderboard.Items.Add(item)
        Next
    End Sub

    Private Sub UpdateCompletion()
        ' Label the first coder and calculate completion.
        Dim newFirstCoder = (From ClientRecord In ClientRecords.Values Where ClientRecord.IsStudent And ClientRecord.CodingGoalReached Order By ClientRecord.CodingGoalOrdinal).FirstOrDefault
        lblFirstCoder.Text = "First Coder: " & If(newFirstCoder Is Nothing, "", newFirstCoder.PlayerName)

        Dim Total As Integer = (From ClientRecord In ClientRecords.Values Where ClientRecord.IsStudent).Count
        Dim CodingGoalReached As Integer = (From ClientRecord In ClientRecords.Values Where ClientRecord.IsStudent And ClientRecord.CodingGoalReached).Count
        ' Single division, so 3 done of 4 students gives 0.75, shown by "P1" as 75.0% in the
        ' current culture's percent format.
        Dim Ratio As Single = CSng(CodingGoalReached) / Total
        lblCompletion.Text = "Class Completion: " & Ratio.ToString("P1") & " (" & CodingGoalReached & " / " & Total & ")"
    End Sub

    ' Utility method to change the button highlight and disable a button.
    Public Sub SetActiveModeButton(btn As Button)
        ResetCommandButtonColors()
        btn.BackColor = ButtonHighlightColor
        ' Other mode buttons are not re-enabled here. Each phase handler enables only the next
        ' step, so the order is title, naming, playing, countdown, coding.
        btn.Enabled = False
    End Sub

    ' Sets command (mode) button to the "normal" state.
    Public Sub ResetCommandButtonColors()
        ' ResetBackColor removes the highlight colour applied by SetActiveModeButton (Mono paints
        ' BackColor even with UseVisualStyleBackColor set); UseVisualStyleBackColor = True then
        ' gives the button its visual style again on Windows.
        btnTitleScreen.ResetBackColor()
        btnTitleScreen.UseVisualStyleBackColor = True
        btnNaming.ResetBackColor()
        btnNaming.UseVisualStyleBackColor = True
        btnStartPlaying.ResetBackColor()
        btnStartPlaying.UseVisualStyleBackColor = True
        btnStartCoding.ResetBackColor()
        btnStartCoding.UseVisualStyleBackColor = True
    End Sub


    Sub CoderReachedGoal(clientRec As ClientRecord)
        ' Our work here is done if the client isn't a student.
        If Not clientRec.IsStudent Then Exit Sub

        ' With a single student, the first goal takes this Else branch, so ClassCompleteSound
        ' never plays for that class.
        If FirstCoderSeen Then
            Dim studentCount = (From Rec In ClientRecords.Values Where Rec.IsStudent).Count
            Dim totalCodersDone = (From Rec In ClientRecords.Values Where Rec.IsStudent And Rec.CodingGoalReached).Count
            If totalCodersDone = studentCount Then
                ' All the students have completed coding.  Super good times!
                ClassCompleteSound.Play()
            Else
                AnotherCoderSound.Play()
            End If
        Else
            FirstCoderSound.Play()
            FirstCoderSeen = True
            ' Enable the button for Title Screen-- this will bootstrap the process.
            btnTitleScreen.Enabled = True
        End If

        UpdateCompletion()
    End Sub

    Sub NewPlayerAdded()
        NewPlayerSound.Play()
    End Sub

    Private SoundIndex As Integer = 0

    Private Sub btnVolumeTest_Click(sender As Object, e As EventArgs) Handles btnVolumeTest.Click
        Dim Sounds = {NewBestScoreSound, GameOverSound, FirstCoderSound}
        Sounds(SoundIndex).Play()
        ' Cycles through the three sounds in turn, wrapping back to the first.
        SoundIndex = (SoundIndex + 1) Mod Sounds.Length
    End Sub

    Private Sub frmServer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' This runs on Shown, after Load has loaded the sounds that server events play.
        PrepareClientConfig()
        StartServer()
    End Sub

    Private Sub btnTitleScreen_Click(sender As Object, e As EventArgs) Handles btnTitleScreen.Click
        SetActiveModeButton(btnTitleScreen)
        SendShowTitleSignal()
    End Sub

    Private Sub btnNaming_Click(sender As Object, e As EventArgs) Handles btnNaming.Click
        SetActiveModeButton(btnNaming)

        btnStartPlaying.Enabled = True

        ScreenTransitionSound.Play()
        SendShowNamingSignal()
    End Sub

    Private Sub btnStartPlaying_Click(sender As Object, e As EventArgs) Handles btnStartPlaying.Click
        SetActiveModeButton(btnStartPlaying)

        txtMinutes.Enabled = True
        btnStartCountdown.Enabled = True

        ScreenTransitionSound.Play()
        SendStartPlayingSignal()
    End Sub

    Private Sub btnStartCoding_Click(sender As Object, e As EventArgs) Handles btnStartCoding.Click
        ' Losing your modal mind?
        SetActiveModeButton(btnStartCoding)

        ' Hide the countdown display window, and show the coding results.
        pnlCountdown.Visible = False

        ' Disable countdown start.
        txtMinutes.Enabled = False
        btnStartCountdown.Enabled = False

        pnlCodingResults.Visible = True

        ' Enable the Unlock Switch button so that the game over scenario can be enabled if desired.
        btnUnlockSwitch.Enabled = True

        ' Allow the scoreboard to be reset.
        btnResetAll.Enabled = True

        ScreenTransitionSound.Play()
        SendStartCodingSignal()
    End Sub

    ''' <summary>
    ''' A sub for reopening the win/lose barriers in case we want to pick up the game and keep playing.
    ''' </summary>
    Private Sub btnUnlockSwitch_Click(sender As Object, e As EventArgs) Handles btnUnlockSwitch.Click
        btnUnlockSwitch.Enabled = False
        SendUnlockSwitchSignal()
    End Sub

    ''' <summary>
    ''' Exit everything.
    ''' </summary>
    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        ' Confirm. 
        Dim response As DialogResult
        response = MessageBox.Show("Confirm: MCP and all clients will be closed.",
                                   "Exit All",
                                   MessageBoxButtons.OKCancel,
                                   MessageBoxIcon.Warning,
                                   MessageBoxDefaultButton.Button2)

        ' Gets the user's response
        If response = DialogResult.OK Then
            ' Before we send the shutdown signal (which destroys the thing we logged to),
            ' let them know what the results were!
            LogResults()

            ' They confirmed the exit so let's have MCP and all clients be closed.
            SendShutdownSignal()
        End If
    End Sub

    Private Sub btnToggleExclusion_Click(sender As Object, e As EventArgs) Handles btnToggleExclusion.Click
        Dim ClientRec = DirectCast(lstClients.SelectedItem, ClientRecord)
        If ClientRec Is Nothing Then Exit Sub
        ClientRec.Excluded = Not ClientRec.Excluded
        ClientRecordsChanged()
    End Sub

    Private Sub btnSetTeacher_Click(sender As Object, e As EventArgs) Handles btnSetTeacher.Click
        Dim ClientRec = DirectCast(lstClients.SelectedItem, ClientRecord)
        If ClientRec Is Nothing Then Exit Sub

        ' Clear the "IsTeacher" flag for all teacher records.
        For Each ClientRec2 In ClientRecords.Values
            ClientRec2.IsTeacher = False
        Next

        ClientRec.IsTeacher = True
        TeacherClientRecord = ClientRec
        ClientRecordsChanged()
    End Sub

    ' Everything refreshes and the current selection is maintained, if possible.
    Public Sub ClientRecordsChanged()
        Dim index = lstClients.SelectedIndex
        UpdateLeaderboard()
        UpdateClientList()
        UpdateCompletion()
        ' Rebinding the list resets its selection, so the index is captured first and reapplied,
        ' or the last row where the list has shrunk below it. The list is re-sorted by hostname,
        ' so this restores the position, not necessarily the same record.
        lstClients.SelectedIndex = Math.Min(index, lstClients.Items.Count - 1)
    End Sub

    Private Sub CountdownTimer_Tick(sender As Object, e As EventArgs) Handles CountdownTimer.Tick
        ' One tick per 1000 ms interval, so 7 minutes takes 420 ticks to reach zero.
        TimeLeft = TimeLeft.Subtract(TimeSpan.FromSeconds(1))
        lblTimeLeft.Text = TimeLeft.ToString("m\:ss")

        ' A duration of 0 signals puzzle over.
        If TimeLeft.TotalSeconds <= 0 Then
            CountdownTimer.Stop()

            ' Disallow countdown shortening.
            btnShortenCountdown.Enabled = False

            ' Allow the teacher to lock in the coding goal rankings.
            btnTitleScreen.Enabled = True

            btnStartCoding.Enabled = True

            GameOverSound.Play()
            SendFreezeSignal()

            ' For the last 10 seconds there's a steady beep
        ElseIf TimeLeft.TotalSeconds <= 10 Then
            TimerBeepSound.Play()

            ' Within the last 60 seconds we warn the students that the end is nigh.
        ElseIf TimeLeft.TotalSeconds <= 60 And Not TimeWarningGiven Then
            HurryUpSound.Play()
            TimeWarningGiven = True
        End If

        ' We'll not permit shortening when fewer than 40 seconds remain.
        If TimeLeft.TotalSeconds < MIN_COUNTDOWN_SECS Then
            btnShortenCountdown.Enabled = False
        End If

    End Sub

    Dim TimeWarningGiven As Boolean
    Private Sub btnStartCountdown_Click(sender As Object, e As EventArgs) Handles btnStartCountdown.Click
        ' Pick an integer (a number of minutes) out of txtMinutes.
        Dim minutes As Integer

        ' Unparseable text is ignored silently. Negative or zero minutes still parse, and the
        ' round then ends on the first tick.
        If Integer.TryParse(txtMinutes.Text.Trim, minutes) = False Then Exit Sub

        ' And, like I understand TimeSpans, but it's better not to.
        TimeLeft = TimeSpan.FromMinutes(minutes)

        ' Update the countdown timer display and initialize for the first tick.
        lblTimeLeft.Text = TimeLeft.ToString("m\:ss")
        ' The first decrement comes one interval after Start, so the full time shows for the first
        ' second.
        CountdownTimer.Start()

        TimeWarningGiven = False

        ' Allow countdown shortening.
        btnShortenCountdown.Enabled = True

        ' Disallow titles and name change and starting coding.
        btnTitleScreen.Enabled = False
        txtMinutes.Enabled = False
        btnStartCountdown.Enabled = False
        btnStartCoding.Enabled = False

        ' Allow round reset, if desired.
        btnResetAll.Enabled = True
    End Sub

    Private Sub btnShortenCountdown_Click(sender As Object, e As EventArgs) Handles btnShortenCountdown.Click
        Dim seconds As Integer = 20
        TimeLeft = TimeLeft.Subtract(TimeSpan.FromSeconds(seconds))

        ' Update the countdown timer display.
        lblTimeLeft.Text = TimeLeft.ToString("m\:ss")

        If TimeLeft.TotalSeconds < MIN_COUNTDOWN_SECS Then
            btnShortenCountdown.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Save results and reset the server.
    ''' </summary>
    Private Sub btnResetAll_Click(sender As Object, e As EventArgs) Handles btnResetAll.Click
        ' Confirm. 
        Dim response As DialogResult
        response = MessageBox.Show("Confirm: all clients will be reset.",
                                   "Reset All",
                                   MessageBoxButtons.OKCancel,
                                   MessageBoxIcon.Warning,
                                   MessageBoxDefaultButton.Button2)

        If response = DialogResult.OK Then


            ' They confirmed... save results to evidence file then get a fresh start.
            LogResults()

            ' The DataSource must be cleared before Items.Clear, which throws while a DataSource
            ' is bound.
            lstClients.DataSource = Nothing
            lstClients.Items.Clear()
            lblClientCount.Text = ""
            txtPlayerName.Clear()

            lvwLeaderboard.Items.Clear()

            ' Naming is re-enabled only here. Its own click disables it, and nothing else turns it
            ' back on.
            btnNaming.Enabled = True
            btnStartPlaying.Enabled = False
            btnStartCoding.Enabled = False
            btnUnlockSwitch.Enabled = False
            btnResetAll.Enabled = False
            ResetCommandButtonColors()
            SetActiveModeButton(btnTitleScreen)

            btnStartCountdown.Enabled = False
            btnShortenCountdown.Enabled = False
            txtSchool.Text = ""
            txtMinutes.Text = "7"
            txtMinutes.Enabled = False
            CountdownTimer.Stop()
            lblTimeLeft.Text = "   ?"
            TimeWarningGiven = False

            pnlCountdown.Visible = True
            pnlCodingResults.Visible = False

            lblFirstCoder.Text = "First Coder:"
            lblCompletion.Text = "Class Completion:"

            ' Called last, after every control is back in its starting state.
            ResetServer()
        End If
    End Sub

    Public Sub LogResults()
        ' The file is resolved against the current working directory, created if missing, and each
        ' run is appended after three blank lines.
        Using sw As StreamWriter = File.AppendText("Results.csv")
            ' A quote inside a quoted field is written twice, as CSV escapes it.
            sw.WriteLine("""School:"",""" & txtSchool.Text.Replace("""", """""") & """")
            sw.WriteLine("""Time:""," & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"))

            Dim StudentCount = (From ClientRecord In ClientRecords.Values Where ClientRecord.IsStudent).Count
            Dim TotalCodersDone = (From ClientRecord In ClientRecords.Values Where ClientRecord.IsStudent And ClientRecord.CodingGoalReached).Count
            ' Integer "/" in VB yields a Double, so 7 of 9 students writes 77.7777777777778%,
            ' unrounded.
            Dim CompletionRate = (TotalCodersDone * 100) / StudentCount
            sw.WriteLine("""Completion:""," & TotalCodersDone & "," & StudentCount & "," & CompletionRate & "%")

            sw.WriteLine()
            ' Lower scores rank higher; ties go to the earlier Timestamp. Only students are
            ' listed, and Rank here is a simple running count, not ClientRecord.Rank.
            Dim ClientRecordsList = From ClientRecord In ClientRecords.Values Where ClientRecord.IsStudent Order By ClientRecord.BestScore, ClientRecord.Timestamp

            sw.WriteLine("""Rank"",""Student Name"",""Best Score"",""Walls Hit""")
            Dim Rank As Integer = 1
            For Each ClientRecord In ClientRecordsList
                sw.WriteLine(Rank & ",""" & ClientRecord.PlayerName.Replace("""", """""") & """," & ClientRecord.BestScore & "," & ClientRecord.WallsHitForBestScore)
                Rank += 1
            Next

            sw.WriteLine()
            sw.WriteLine()
            sw.WriteLine()
        End Using
    End Sub

    Private Sub lstClients_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstClients.SelectedIndexChanged
        If lstClients.SelectedItem Is Nothing Then Exit Sub

        Dim ClientRec = DirectCast(lstClients.SelectedItem, ClientRecord)
        txtPlayerName.Text = ClientRec.PlayerName
        ' A teacher record cannot be excluded through this button.
        btnToggleExclusion.Enabled = Not ClientRec.IsTeacher
    End Sub

    Private Sub btnRename_Click(sender As Object, e As EventArgs) Handles btnRename.Click
        If lstClients.SelectedItem Is Nothing Then Exit Sub

        Dim ClientRec = DirectCast(lstClients.SelectedItem, ClientRecord)
        ' A blank box renames the player to an empty string; nothing here rejects it.
        ClientRec.PlayerName = txtPlayerName.Text.Trim
        SendForcedRenameSignal(ClientRec)

        ' Everything refreshes and the current selection is maintained, if possible.
        Dim index = lstClients.SelectedIndex
        UpdateLeaderboard()
        UpdateClientList()
        UpdateCompletion()
        lstClients.SelectedIndex = index
    End Sub

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        ' With a 5000 ms interval, the label reads "Clock" for the first 5 seconds and can lag a
        ' new minute by up to 5 seconds.
        lblClock.Text = Now.ToString("H:mm")
    End Sub

    ''' <summary>
    ''' Generates some fake students, that are not subject to saving and loading.  Purely for testing.
    ''' </summary>
    Private Sub btnFakeData_Click(sender As Object, e As EventArgs) Handles btnFakeData.Click
        Dim Names = {"Alpha", "Beta", "Gamma", "Delta", "Epsilon", "Zeta", "Eta", "Theta", "Iota",
                     "Kappa", "Lambda", "Mu", "Nu", "Xi", "Omicron", "Pi", "Rho", "Sigma", "Tau",
                     "Upsilon", "Phi", "Chi", "Psi", "Omega"}

        ' This clears every real client record, not just earlier fake ones.
        ClientRecords.Clear()

        Dim Rnd As New Random
        ' Creates 10 to 19 records keyed 1 upward. Record 1 is the teacher, and the rest take
        ' Names(0) through Names(17).
        For i As Integer = 1 To Rnd.Next(10) + 10
            Dim ClientRec As New ClientRecord(Nothing, "PC" & i.ToString("00"))

            ' Random best score from 3000 through 3195.
            ClientRec.BestScore = (Rnd.Next(40) * 5) + 3000
            ClientRec.WallsHitForBestScore = Rnd.Next(4)
            ClientRec.Timestamp = Now

            If i = 1 Then
                ClientRec.IsTeacher = True
                ClientRec.PlayerName = "Teacher"
                TeacherClientRecord = ClientRec
            Else
                ClientRec.PlayerName = Names(i - 2)
            End If

            ClientRecords.Add(i, ClientRec)
        Next

        ClientRecordsChanged()
    End Sub
End Class
