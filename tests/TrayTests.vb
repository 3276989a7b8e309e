Imports System.IO
Imports System.Reflection

Public Class TrayTests

    ''' <summary>
    ''' Windows message and system-command values that Minimize hands to WndProc.
    ''' </summary>
    Const WM_SYSCOMMAND As Integer = &H112
    Const SC_MINIMIZE As Integer = &HF020

    ''' <summary>
    ''' Minimizes the form as Windows does, with WM_SYSCOMMAND SC_MINIMIZE to its WndProc (Mono's
    ''' X11 driver never sends it).
    ''' </summary>
    Private Shared Sub Minimize(ByVal Form As FormMain)
        ' WndProc is protected, so reflection calls it directly with the built message.
        Dim Minimizing As Message = Message.Create(Form.Handle, WM_SYSCOMMAND, New IntPtr(SC_MINIMIZE), IntPtr.Zero)
        GetType(FormMain).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, New Object() {Minimizing})
    End Sub

    Private Shared Sub ClickTrayIcon(ByVal Form As FormMain)
        ' OnMouseClick is non-public; invoking it with a left single click raises the icon's
        ' MouseClick event without a tray to click in.
        GetType(NotifyIcon).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form.NotifyIconDisplayNewCallsign, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    <Fact>
    Sub ShowButtonsOpenDashboardAndReflectorlistsInSystemBrowser()
        If RunAsProgram(Me) Then Return
        Dim Opened As String = ProgramFile("browser.txt")
        Dim Browser As String = ProgramFile("browser.sh")
        File.Delete(Opened)
        ' The script appends each URL it receives to browser.txt, so the file's lines record the
        ' pages opened, in order.
        File.WriteAllText(Browser, "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Opened & """" & vbLf)
        Process.Start("chmod", "+x """ & Browser & """").WaitForExit()
        ' BROWSER is set for this process only, before the form starts, so the button clicks below
        ' reach the script.
        Environment.SetEnvironmentVariable("BROWSER", Browser)
        Dim Form = StartFormMain()
        Form.ComboBoxUrlLists.Text = "http://127.0.0.1:8080/index.php?show=repeaters"
        Form.ButtonShowDashboard.PerformClick()
        Assert.True(WaitFor(Function() File.Exists(Opened)))
        Form.ButtonShowReflectorlists.PerformClick()
        Assert.True(WaitFor(Function() File.ReadAllLines(Opened).Length = 2))
        ' Dashboard drops the query string, and Reflectorlists swaps show=repeaters for
        ' show=reflectors, both from the same URL.
        Assert.Equal({"http://127.0.0.1:8080/index.php", "http://127.0.0.1:8080/index.php?show=reflectors"}, File.ReadAllLines(Opened))
        Form.ComboBoxUrlLists.Text = "http://127.0.0.1:8080/index.php"
        ' A URL without show=repeaters is refused by both buttons with the same message box.
        Assert.Equal({"Please Copy From URL[Repeaters / Nodes(*)]"}, AnswerMsgBox(Sub() Form.ButtonShowDashboard.PerformClick()))
        Assert.Equal({"Please Copy From URL[Repeaters / Nodes(*)]"}, AnswerMsgBox(Sub() Form.ButtonShowReflectorlists.PerformClick()))
    End Sub

    <Fact>
    Sub MinimizeHidesWindowAndShowsTrayIcon()
        If RunAsProgram(Me) Then Return
        Dim Form = StartFormMain("XLX999,http://127.0.0.1:8080/index.php?show=repeaters" & vbCrLf, "XLX=XLX999" & vbCrLf)
        ' Waits until loading has hidden the tray icon, so its being visible below comes from
        ' minimizing.
        Assert.True(WaitFor(Function() Not Form.NotifyIconDisplayNewCallsign.Visible))
        Minimize(Form)
        Assert.False(Form.Visible)
        Assert.True(Form.NotifyIconDisplayNewCallsign.Visible)
        ' The icon's text is the XLX name from settings.ini followed by "Dashboard Watcher".
        Assert.Equal("XLX999 Dashboard Watcher", Form.NotifyIconDisplayNewCallsign.Text)
    End Sub

    <Fact>
    Sub TrayIconClickOpensMenuAndOpenWindowShowsWindowAndHidesIcon()
        If RunAsProgram(Me) Then Return
        Dim Form = StartFormMain()
        Minimize(Form)
        ClickTrayIcon(Form)
        Assert.True(Form.ContextMenuStrip1.Visible)
        ' With watching stopped, the menu's Stop item is checked and Start is not.
        Assert.False(Form.StartSToolStripMenuItem.Checked)
        Assert.True(Form.StopXToolStripMenuItem.Checked)
        Form.OpenWindowWToolStripMenuItem.PerformClick()
        Assert.True(Form.Visible)
        ' Open Window shows the form while the icon is still visible; the icon must be hidden
        ' within three seconds.
        Assert.True(Form.NotifyIconDisplayNewCallsign.Visible)
        Assert.True(WaitFor(Function() Not Form.NotifyIconDisplayNewCallsign.Visible, 3))
    End Sub

    <Fact>
    Sub TrayStartAndStopCheckRadioButtons()
        If RunAsProgram(Me) Then Return
        Dim Server As New DashboardServer
        Dim Form = StartFormMain()
        Form.ComboBoxUrlLists.Text = Server.Url
        Minimize(Form)
        ClickTrayIcon(Form)
        Form.StartSToolStripMenuItem.PerformClick()
        Assert.True(Form.RadioButtonLoginWatcherStart.Checked)
        ' Two rows means the served page was fetched and parsed after Start from the tray.
        Assert.True(WaitFor(Function() Form.DataGridViewLoginWatcher.Rows.Count = 2))
        ClickTrayIcon(Form)
        ClickTrayIcon(Form)
        ' After two more clicks the menu's Start item reads checked, matching the radio button.
        Assert.True(Form.StartSToolStripMenuItem.Checked)
        Form.StopXToolStripMenuItem.PerformClick()
        Assert.True(Form.RadioButtonLoginWatcherStop.Checked)
        ' Stop from the tray also stops the polling timer.
        Assert.False(Form.TimerLoginWatcher.Enabled)
    End Sub

End Class
