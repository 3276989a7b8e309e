Imports System.IO

Public Class StartTests

    <Fact>
    Sub StartReadsUrlAndSettingsFiles()
        ' The rest runs only in the child process; a failing assert there fails that run's exit
        ' code and so the outer test.
        If RunAsProgram(Me) Then Return
        Dim Form = StartFormMain("XLX001,http://a.example/index.php?show=repeaters" & vbCrLf & "XLX002,http://b.example/index.php?show=repeaters" & vbCrLf,
                                 "XLX=XLX002" & vbCrLf & "URL=http://b.example/index.php?show=repeaters" & vbCrLf & "SOUND=B" & vbCrLf & "VOLUME=300" & vbCrLf & "TIMER=42" & vbCrLf)
        ' Both combo boxes list url.ini's lines in reverse file order, XLX002 before XLX001, with
        ' names and URLs at matching indexes.
        Assert.Equal({"XLX002", "XLX001"}, Form.ComboBoxXlxName.Items.Cast(Of String))
        Assert.Equal({"http://b.example/index.php?show=repeaters", "http://a.example/index.php?show=repeaters"}, Form.ComboBoxUrlLists.Items.Cast(Of String))
        Assert.Equal("XLX002", Form.ComboBoxXlxName.Text)
        Assert.Equal("http://b.example/index.php?show=repeaters", Form.ComboBoxUrlLists.Text)
        Assert.True(Form.RadioButtonSelectSoundB.Checked)
        Assert.Equal(300, Form.TrackBarPlaySound.Value)
        ' TIMER=42 lands in the minutes box, whose Value is a Decimal, hence 42D.
        Assert.Equal(42D, Form.NumericUpDownLastMinutes.Value)
    End Sub

    <Fact>
    Sub StartCreatesMissingFilesEmpty()
        If RunAsProgram(Me) Then Return
        Dim Form = StartFormMain()
        ' With no files present, loading leaves both written as empty files.
        Assert.Equal("", File.ReadAllText(ProgramFile("url.ini")))
        Assert.Equal("", File.ReadAllText(ProgramFile("settings.ini")))
        Assert.Equal(0, Form.ComboBoxXlxName.Items.Count)
    End Sub

    <Fact>
    Sub AboutMenuOpensAboutBox()
        If RunAsProgram(Me) Then Return
        Dim Form = StartFormMain()
        Dim Shown As Form = Nothing
        WhileModal(Sub() Form.AboutAToolStripMenuItem.PerformClick(),
            Sub(Box As Form)
                Shown = Box
                ' Clicking OK closes the modal box and ends the menu click's wait; the assert
                ' after shows the box is hidden.
                CType(Box, AboutBox).OKButton.PerformClick()
            End Sub)
        Assert.IsType(Of AboutBox)(Shown)
        Assert.False(Shown.Visible)
    End Sub

End Class
