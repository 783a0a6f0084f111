Module SoundSystem
    Public Enum Sounds
        SCREEN_TRANSITION
        PLAYER_JOINED
        NEW_BEST_SCORE
        IMPROVED_SCORE
        HURRY_UP
        TIMER_BEEP
        GAME_OVER
        FIRST_CODER
        ANOTHER_CODER
        CLASS_COMPLETE
    End Enum

    ''' <summary>
    ''' Indexed by enum value, so Sounds members must keep their default numbering from zero.
    ''' </summary>
    Private SoundPlayers([Enum].GetValues(GetType(Sounds)).Length) As Media.SoundPlayer

    ''' <summary>
    ''' Each new Sounds member needs a line here, or PlaySound reaches a Nothing player.
    ''' </summary>
    Sub New()
        SoundPlayers(Sounds.SCREEN_TRANSITION) = GetSound(My.Resources.ScreenTransition)
        SoundPlayers(Sounds.PLAYER_JOINED) = GetSound(My.Resources.NewPlayer)
        SoundPlayers(Sounds.NEW_BEST_SCORE) = GetSound(My.Resources.NewBestScore)
        SoundPlayers(Sounds.IMPROVED_SCORE) = GetSound(My.Resources.ImprovedScore)
        SoundPlayers(Sounds.HURRY_UP) = GetSound(My.Resources.HurryUp)
        SoundPlayers(Sounds.TIMER_BEEP) = GetSound(My.Resources.TimerBeep)
        SoundPlayers(Sounds.GAME_OVER) = GetSound(My.Resources.GameOver)
        SoundPlayers(Sounds.FIRST_CODER) = GetSound(My.Resources.FirstCoder)
        SoundPlayers(Sounds.ANOTHER_CODER) = GetSound(My.Resources.AnotherCoder)
        SoundPlayers(Sounds.CLASS_COMPLETE) = GetSound(My.Resources.ClassComplete)
    End Sub

    Public Sub PlaySound(sound As Sounds)
        ' Requests made while a priority sound plays are dropped, not queued.
        If isPrioritySoundPlaying Then Exit Sub

        Select Case sound
            Case Sounds.HURRY_UP
                'HURRY UP has its own method (to be played once per game)
                Exit Select
            Case Sounds.FIRST_CODER
                'FirstCoder is a priority sound, meaning that when it's played, other sounds will be ignored until it's 
                'done playing. The flag is set here, before the task starts, so that a request made
                'right after this one is already dropped.
                Threading.Volatile.Write(isPrioritySoundPlaying, True)
                Threading.Tasks.Task.Run(Sub() PlaySoundUninterrupted(sound))
            Case Sounds.TIMER_BEEP, Sounds.GAME_OVER
            Case Else
                SoundPlayers(sound).Play()
        End Select
    End Sub

    Private Function GetSound(source As IO.Stream) As Media.SoundPlayer
        Dim sound = New Media.SoundPlayer(source)
        ' Loads the whole wave now, so later Play calls don't wait on the stream.
        sound.Load()
        Return sound
    End Function

    Dim isPrioritySoundPlaying As Boolean
    Private Sub PlaySoundUninterrupted(sound As Sounds)
        ' The flag, set by PlaySound, stays set for the whole playback, which makes PlaySound skip others.
        SoundPlayers(sound).PlaySync()
        Threading.Volatile.Write(isPrioritySoundPlaying, False)
    End Sub
End Module
