''' <summary>
''' Checks the sound-check Play and Stop buttons. The outer run of each test only matches the
''' "winmm:" lines logged by its child run, which drives the form.
''' </summary>
Public Class CheckSoundTests

    <Fact>
    Sub PlayPlaysWelcomeOfSoundAUntilItEnds()
        Dim Log As String = Nothing
        If RunAsProgram(Me, Log) Then
            ' No settings.ini is written, so the expected volume is 1000.
            Assert.Matches("winmm: open "".*[\\/]Sound\\A\\Welcome.wav"" alias WelcomeSound type mpegvideo\s+winmm: setaudio ""WelcomeSound"" volume to 1000\s+winmm: play WelcomeSound", Log)
            Assert.Contains("winmm: close WelcomeSound", Log)
            Return
        End If
        Dim Form = StartFormMain()
        Form.ButtonSndChkPlay.PerformClick()
        Assert.False(Form.ButtonSndChkPlay.Enabled)
        ' Play is re-enabled only when playback ends, so this wait proves the sound played
        ' through.
        Assert.True(WaitFor(Function() Form.ButtonSndChkPlay.Enabled))
        Assert.False(Form.ButtonSndChkStop.Enabled)
    End Sub

    <Fact>
    Sub StopClosesSoundBAtOnceAndTrackBarSetsVolume()
        Dim Log As String = Nothing
        If RunAsProgram(Me, Log) Then
            Assert.Matches("winmm: setaudio WelcomeSound volume to 300\s+winmm: status WelcomeSound mode\s+winmm: open "".*[\\/]Sound\\B\\Welcome.wav"" alias WelcomeSound type mpegvideo\s+winmm: setaudio ""WelcomeSound"" volume to 300\s+winmm: play WelcomeSound\s+(winmm: status WelcomeSound mode\s+)*winmm: stop WelcomeSound\s+winmm: close WelcomeSound", Log)
            Return
        End If
        Dim Form = StartFormMain()
        Form.RadioButtonSelectSoundB.Checked = True
        Form.TrackBarPlaySound.Value = 300
        Form.ButtonSndChkPlay.PerformClick()
        ' Pauses 0.3 s so Stop lands mid-playback; the pattern allows any number of status polls
        ' before stop.
        WaitFor(Function() False, 0.3)
        Form.ButtonSndChkStop.PerformClick()
        Assert.True(Form.ButtonSndChkPlay.Enabled)
    End Sub

End Class
