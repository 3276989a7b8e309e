''' <summary>
''' Watches a dashboard served locally by DashboardServer and checks how FormMain lists stations,
''' answers a new login, cancels sound, stops and counts down. StartWatching fills the name, URL and
''' minutes and checks Start. StartWatchingThenLogin waits for the page's two rows before adding a
''' third station, so a later poll sees exactly one new login. Sound tests match the order of .wav
''' files in the child run's winmm log.
''' </summary>
Public Class WatchTests

    ''' <summary>
    ''' Starts watching the served dashboard with the Start radio button, as a user does.
    ''' </summary>
    Private Shared Function StartWatching(ByVal Server As DashboardServer, Optional ByVal Minutes As Integer = 0) As FormMain
        Dim Form = StartFormMain()
        Form.ComboBoxXlxName.Text = "XLX999"
        Form.ComboBoxUrlLists.Text = Server.Url
        Form.NumericUpDownLastMinutes.Value = Minutes
        Form.RadioButtonLoginWatcherStart.Checked = True
        Return Form
    End Function

    ''' <summary>
    ''' Starts watching the two stations of the stand-in page, then logs in a third below them.
    ''' </summary>
    Private Shared Function StartWatchingThenLogin(ByVal CallSign As String, ByVal LinkedModule As String) As FormMain
        Dim Server As New DashboardServer
        Dim Form = StartWatching(Server)
        Assert.True(WaitFor(Function() Form.DataGridViewLoginWatcher.Rows.Count = 2))
        Server.AddStation(3, CallSign, LinkedModule)
        Return Form
    End Function

    Private Shared Function GridCalls(ByVal Form As FormMain) As String()
        ' Column 1 of the grid holds the call sign.
        Return Form.DataGridViewLoginWatcher.Rows.Cast(Of DataGridViewRow).Select(Function(Row) CStr(Row.Cells(1).Value)).ToArray()
    End Function

    <Fact>
    Sub StartRefusesUrlNotOfRepeatersPage()
        If RunAsProgram(Me) Then Return
        Dim Form = StartFormMain()
        Form.ComboBoxUrlLists.Text = "http://127.0.0.1:8080/index.php"
        ' Checking Start with a URL lacking show=repeaters is refused; the form falls back to Stop
        ' with the URL box still enabled.
        Assert.Equal({"Please Copy From URL[Repeaters / Nodes(*)]"}, AnswerMsgBox(Sub() Form.RadioButtonLoginWatcherStart.Checked = True))
        Assert.True(Form.RadioButtonLoginWatcherStop.Checked)
        Assert.True(Form.ComboBoxUrlLists.Enabled)
    End Sub

    <Fact>
    Sub StartListsStationsAndDisablesSettings()
        If RunAsProgram(Me) Then Return
        Dim Form = StartWatching(New DashboardServer)
        Assert.True(WaitFor(Function() Form.DataGridViewLoginWatcher.Rows.Count = 2))
        Assert.Equal({"JA1AAA", "JA2BBB"}, GridCalls(Form))
        ' Column 2 holds the page's time text and column 3 the linked module.
        Assert.Equal("01:20 h", Form.DataGridViewLoginWatcher.Rows(0).Cells(2).Value)
        Assert.Equal("B", Form.DataGridViewLoginWatcher.Rows(1).Cells(3).Value)
        Assert.False(Form.ComboBoxUrlLists.Enabled)
        Assert.False(Form.ButtonAddUrlLists.Enabled)
        Assert.False(Form.RadioButtonSelectSoundA.Enabled)
    End Sub

    <Fact>
    Sub NewLoginShowsBalloonPlaysSequenceAndMarksRow()
        Dim Log As String = Nothing
        If RunAsProgram(Me, Log) Then
            ' The call sign is spelled one file per character, J A 3 C C, then Module and the
            ' letter C, before Connected is opened under its own alias and closed.
            Assert.Matches("(?s)Sound\\A\\Question.wav.*\\J.wav.*\\A.wav.*\\3.wav.*\\C.wav.*\\C.wav.*\\Module.wav.*\\C.wav.*\\Connected.wav"" alias Connected.*close Connected", Log)
            Return
        End If
        Dim Form = StartWatchingThenLogin("JA3CC", "C")
        Assert.True(WaitFor(Function() Form.NotifyIconDisplayNewCallsign.BalloonTipTitle = "XLX999 New Login."))
        ' The balloon text is the call sign, "Module:" and the module letter, ending with a line
        ' break.
        Assert.Equal("JA3CC Module:C" & vbCrLf, Form.NotifyIconDisplayNewCallsign.BalloonTipText)
        Assert.True(WaitFor(Function() Form.DataGridViewLoginWatcher.Rows(2).Cells(0).Value IsNot Nothing))
        ' Only the new login's row gets a value in column 0; row 1 stays empty.
        Assert.Null(Form.DataGridViewLoginWatcher.Rows(1).Cells(0).Value)
        ' Once the sequence ends, Cancel is disabled and polling runs again.
        Assert.True(WaitFor(Function() Not Form.ButtonCancelSound.Enabled AndAlso Form.TimerLoginWatcher.Enabled))
    End Sub

    <Fact>
    Sub AuthorCallFlashesWhileItsSequencePlaysAndEmptyLinkPlaysNone()
        Dim Log As String = Nothing
        If RunAsProgram(Me, Log) Then
            ' With an empty linked module, None.wav follows Module.wav.
            Assert.Matches("(?s)\\1.wav.*\\Module.wav.*\\None.wav.*\\Connected.wav", Log)
            Return
        End If
        Dim Form = StartWatchingThenLogin("BRAMEVIK1", "")
        ' This call sign sets a background image and starts TimerAuthorPicture while its sequence
        ' plays; when the timer stops, the image is cleared and the menu strip is WhiteSmoke.
        Assert.True(WaitFor(Function() Form.BackgroundImage IsNot Nothing))
        Assert.True(Form.TimerAuthorPicture.Enabled)
        Assert.True(WaitFor(Function() Not Form.TimerAuthorPicture.Enabled))
        Assert.Null(Form.BackgroundImage)
        Assert.Equal(Color.WhiteSmoke, Form.MenuStrip1.BackColor)
    End Sub

    <Fact>
    Sub CancelSoundStopsSequenceAndResumesPolling()
        Dim Log As String = Nothing
        If RunAsProgram(Me, Log) Then
            ' Cancelling stops and closes whatever alias was playing, so Connected.wav is never
            ' reached.
            Assert.Matches("winmm: stop \w+\s+winmm: close \w+", Log)
            Assert.DoesNotContain("Connected.wav", Log)
            Return
        End If
        ' A ten-character call sign makes a long sequence, leaving time to cancel partway.
        Dim Form = StartWatchingThenLogin("JA3CCCCCCC", "C")
        Assert.True(WaitFor(Function() Form.ButtonCancelSound.Enabled))
        WaitFor(Function() False, 0.5)
        Form.ButtonCancelSound.PerformClick()
        Assert.True(WaitFor(Function() Not Form.ButtonCancelSound.Enabled))
        Assert.True(Form.TimerLoginWatcher.Enabled)
        Assert.False(Form.TimerSoundStatus.Enabled)
    End Sub

    <Fact>
    Sub StopEndsPollingRestoresSettingsAndLoadsNoPage()
        If RunAsProgram(Me) Then Return
        Dim Server As New DashboardServer
        Dim Form = StartWatching(Server, 7)
        Assert.True(WaitFor(Function() Form.DataGridViewLoginWatcher.Rows.Count = 2))
        ' Changing the minutes to 3 while watching is undone by Stop, which restores the 7 set at
        ' start.
        Form.NumericUpDownLastMinutes.Value = 3
        Form.RadioButtonLoginWatcherStop.Checked = True
        Assert.False(Form.TimerLoginWatcher.Enabled)
        Assert.False(Form.TimerCountPastStart.Enabled)
        Assert.True(Form.ComboBoxUrlLists.Enabled)
        Assert.True(Form.ButtonAddUrlLists.Enabled)
        Assert.Equal(7D, Form.NumericUpDownLastMinutes.Value)
        Dim Requests As Integer = Server.Requests
        WaitFor(Function() False, 2.5)
        ' An unchanged request count over 2.5 s, longer than the one-second refresh, shows the
        ' page is no longer being loaded.
        Assert.Equal(Requests, Server.Requests)
    End Sub

    <Fact>
    Sub CountdownStopsWatchingAtZero()
        If RunAsProgram(Me) Then Return
        Dim Form = StartWatching(New DashboardServer, 2)
        Assert.True(Form.TimerCountPastStart.Enabled)
        ' A 300 ms interval lets 2 count down to 1 and then to a stop within the wait.
        Form.TimerCountPastStart.Interval = 300
        Assert.True(WaitFor(Function() Form.NumericUpDownLastMinutes.Value = 1))
        Assert.True(WaitFor(Function() Form.RadioButtonLoginWatcherStop.Checked))
        ' Once the countdown stops watching, the minutes box is back at its starting 2.
        Assert.Equal(2D, Form.NumericUpDownLastMinutes.Value)
    End Sub

    <Fact>
    Sub PageWithoutStationTableShowsHtmlTagErrorAndStops()
        If RunAsProgram(Me) Then Return
        ' A table with no station rows makes parsing fail with one message box, after which
        ' watching stops.
        Dim Server As New DashboardServer With {.Page = "<html><body><table><tr><td>Not Found</td></tr></table></body></html>"}
        Dim Form As FormMain = Nothing
        Dim Texts = AnswerMsgBox(
            Sub()
                Form = StartWatching(Server)
                WaitFor(Function() Form.RadioButtonLoginWatcherStop.Checked)
            End Sub)
        Assert.Equal({"Dashboard Watcher HtmlTag Error."}, Texts)
        Assert.True(Form.RadioButtonLoginWatcherStop.Checked)
    End Sub

End Class
