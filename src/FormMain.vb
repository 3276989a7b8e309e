' Polls a dashboard page loaded in an embedded browser, reads its numbered station table into a
' grid, and announces stations that were not in the previous read. Each announcement is a balloon
' tip plus a spoken sequence played through the winmm MCI string interface. Control runs through a
' chain of timers. Start navigates the browser, DocumentCompleted enables TimerLoginWatcher, and a
' read that finds new stations pauses the watcher and enables TimerSepWord. TimerSepWord builds
' the file list, then TimerPlaySound and TimerSoundStatus take turns playing one file each until
' the last one, after which the watcher is resumed. The handlers share state through form fields
' such as PvStrSoundPlay, PvStrFilePath, PvStrAliasName, PvBlSpecialActionCall and
' PvBlBLinkDvStation, and the URL lists and options are read from two .ini files next to the
' executable at load and written back before each End.
Imports System.IO
Imports System.Text
Imports System.Collections.Generic ' Using Library of Generic Collection Clas.
Imports System.Runtime.InteropServices

Public Class FormMain


    '###### Windows Messages ######
#Region "Windows Messages"
    ''' <summary>
    ''' WM_MCINOTIFY and MCI_NOTIFY_SUCCESSFUL are the message and wParam that winmm posts to a
    ''' callback window when a command sent with the notify flag completes; WndProc below does not
    ''' test for them, and playback progress is polled with "status ... mode" instead.
    ''' </summary>
    Const WM_MCINOTIFY As Integer = &H3B9     'Winuser.h
    Const MCI_NOTIFY_SUCCESSFUL As Integer = &H1 'Windows.h
#End Region
    '###### End of Regional statement ######


    '###### WIN API Functions ######
#Region "Sound"
    ''' <summary>
    ''' Sends one textual MCI command. A return of 0 means success and any other value is an MCI
    ''' error code. When a StringBuilder is passed, the reply text, such as the mode from a "status"
    ''' command, is written into it; callers pass Nothing and size 0 when they need no reply.
    ''' </summary>
    <DllImportAttribute("winmm.dll", CharSet:=CharSet.Auto)> _
Private Shared Function mciSendString(ByVal command As String, ByVal buffer As System.Text.StringBuilder, ByVal bufferSize As Integer, ByVal hwndCallback As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' ANSI entry point that turns an MCI error code into text, declared with a String buffer of
    ''' the given length.
    ''' </summary>
    Private Declare Function mciGetErrorString Lib "winmm.dll" Alias "mciGetErrorStringA" (ByVal fdwError As Integer, ByVal lpszErrorText As String, ByVal cchErrorText As Integer) As Integer
#End Region
    '###### End of Regional statement ######


    '###### Application's Functions ######
#Region "Application's Functions"
    ''' <summary>
    ''' aliasName is the per-character alias list used by TimerSoundPlay_Tick, kept index for index
    ''' with that handler's local StrFilePath.
    ''' </summary>
    Private aliasName() As String
    Const DSTAR_LOGINMONITOR_URL As String = "http://dashboard.example/index.php?show=repeaters"
    ''' <summary>
    ''' Poll period in milliseconds for TimerLoginWatcher after the first read of a run; the first
    ''' read uses 100 ms so the grid fills soon after the page loads.
    ''' </summary>
    Const TIMER_INTERVAL As Integer = 5000
    ''' <summary>
    ''' Both names start with a backslash because they are appended directly to
    ''' Application.StartupPath, which puts the files beside the executable.
    ''' </summary>
    Const StrSaveUrlOptionPath As String = "\url.ini"
    Const StrSaveMainOptionsPath As String = "\settings.ini"
    ''' <summary>
    ''' Callsign prefix of the calls whose sequence flashes the strips and shows the author picture.
    ''' </summary>
    Const SP_ACTION_CALLSIGN As String = "BRAMEVIK"
    ''' <summary>
    ''' MCI alias of the welcome test sound; the open, setaudio, status, stop and close commands all
    ''' address the device by this name, so every use must agree.
    ''' </summary>
    Const SOUND_WELCOME As String = "WelcomeSound"
    ''' <summary>
    ''' The leading space is there because the text is appended directly to the XLX name to form the
    ''' balloon title.
    ''' </summary>
    Const BALLOONTIP_NEW_CALL As String = " New Login."
    ''' <summary>
    ''' settings.ini is written and read by line position, not by key; the OPTION_ constants are the
    ''' 1-based line numbers and OPTIONS_MAX sizes the arrays, so index 0 of those arrays is never
    ''' used.
    ''' </summary>
    Const OPTIONS_MAX As Integer = 5
    Const OPTION_SELECTED_XLX As Integer = 1
    Const OPTION_SELECTED_URL As Integer = 2
    Const OPTION_SELECTED_SOUND As Integer = 3
    Const OPTION_SOUND_VOLUME As Integer = 4
    Const OPTION_STOP_TIME As Integer = 5


    'Save main options in '.Ini' file.
    Public Sub PlSaveMainOptions()
        ' Slots 1 to 5 each receive one "KEY=value" line; slot 0 stays empty.
        Dim ArrStrSaveSetup(OPTIONS_MAX) As String

        ' The old file is deleted first because every line below is appended with
        ' WriteAllText(..., True); without the delete the new lines would follow the old ones and
        ' loading, which reads only the first five lines, would pick up the stale values. If the
        ' file is missing, the exception is shown in a message box and saving continues.
        Try
            My.Computer.FileSystem.DeleteFile(System.Windows.Forms.Application.StartupPath + StrSaveMainOptionsPath)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' For example, a volume of 40 and a countdown of 10 minutes become the lines "VOLUME=40"
        ' and "TIMER=10" at positions 4 and 5.
        For IntCount As Integer = 1 To OPTIONS_MAX
            Select Case IntCount
                Case OPTION_SELECTED_XLX
                    ArrStrSaveSetup(IntCount) = "XLX=" + ComboBoxXlxName.Text
                Case OPTION_SELECTED_URL
                    ArrStrSaveSetup(IntCount) = "URL=" + ComboBoxUrlLists.Text
                Case OPTION_SELECTED_SOUND
                    ' If neither sound radio button is checked, the slot stays Nothing and an
                    ' empty line is written at position 3; on load that line matches neither "A"
                    ' nor "B" and both buttons are left as they are.
                    If RadioButtonSelectSoundA.Checked = True Then
                        ArrStrSaveSetup(IntCount) = "SOUND=A"
                    ElseIf RadioButtonSelectSoundB.Checked = True Then
                        ArrStrSaveSetup(IntCount) = "SOUND=B"
                    End If
                Case OPTION_SOUND_VOLUME
                    ArrStrSaveSetup(IntCount) = "VOLUME=" & TrackBarPlaySound.Value
                Case OPTION_STOP_TIME
                    ArrStrSaveSetup(IntCount) = "TIMER=" & NumericUpDownLastMinutes.Value
            End Select
            ' Each line is a separate append, so a failure partway through leaves a file holding
            ' only the earlier lines.
            Try
                My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath + StrSaveMainOptionsPath, ArrStrSaveSetup(IntCount) + vbCrLf, True)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Next
    End Sub

    'Load main options at '.Ini' file.
    Public Sub PlLoadMainOptions()
        Dim IntCountOption As Integer
        Dim StrReadAll() As String
        Dim IntKeta As Integer

        ' A missing file is created empty and loading stops, so the controls keep their designer
        ' values. An existing but empty file gives no loop iterations and the same result. Only
        ' FileNotFoundException is caught here.
        Try
            StrReadAll = System.IO.File.ReadAllLines(System.Windows.Forms.Application.StartupPath + StrSaveMainOptionsPath)
        Catch DEx As System.IO.FileNotFoundException
            My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath + StrSaveMainOptionsPath, "", False)
            Exit Sub
        End Try
        Dim ArrStrSaveSetup(OPTIONS_MAX) As String
        IntCountOption = 1
        ' The value is taken after the first "=", and the key text is ignored. For example, with
        ' "VOLUME=40", InStr returns 7 and Mid from 8 gives "40". A line without "=" gives InStr
        ' 0, so Mid from 1 keeps the whole line.
        For Each StrReadLine As String In StrReadAll
            ArrStrSaveSetup(IntCountOption) = StrReadLine
            IntKeta = InStr(ArrStrSaveSetup(IntCountOption), "=")
            ArrStrSaveSetup(IntCountOption) = Mid(ArrStrSaveSetup(IntCountOption), IntKeta + 1)
            Select Case IntCountOption
                Case OPTION_SELECTED_XLX
                    ' SelectedText writes the saved text into the editable part of the combo box
                    ' instead of choosing a list item.
                    ComboBoxXlxName.SelectedText = ArrStrSaveSetup(IntCountOption)
                Case OPTION_SELECTED_URL
                    ComboBoxUrlLists.SelectedText = ArrStrSaveSetup(IntCountOption)
                Case OPTION_SELECTED_SOUND
                    If ArrStrSaveSetup(IntCountOption) = "A" Then
                        RadioButtonSelectSoundA.Checked = True
                    ElseIf ArrStrSaveSetup(IntCountOption) = "B" Then
                        RadioButtonSelectSoundB.Checked = True
                    End If
                Case OPTION_SOUND_VOLUME
                    ' The text is converted implicitly to Double and then to the track bar's
                    ' integer Value. A non-numeric string or a value outside the track bar's range
                    ' raises an exception that is not caught here.
                    PvDblVolume = ArrStrSaveSetup(IntCountOption)
                    TrackBarPlaySound.Value = PvDblVolume
                Case OPTION_STOP_TIME
                    NumericUpDownLastMinutes.Value = ArrStrSaveSetup(IntCountOption)
            End Select
            IntCountOption += 1
            ' 6 is OPTIONS_MAX + 1: after five lines the array has no further slot, so any extra
            ' lines are ignored.
            If IntCountOption = 6 Then
                Exit For
            End If
        Next
    End Sub

    'Save URL in '.Ini' file Name is OptionPath ver 0.1.5
    Public Sub PlSaveUrlText()
        Dim ItmCount As Integer
        Dim StrCombine() As String

        ' Names and URLs are kept as parallel lists, with name i belonging to URL i, so the URL
        ' list's count drives the indexing of both.
        ItmCount = ComboBoxUrlLists.Items.Count

        ' With no entries, the file is deleted and then recreated empty, so it still exists for
        ' the next load.
        If ItmCount = 0 Then
            Try
                My.Computer.FileSystem.DeleteFile(System.Windows.Forms.Application.StartupPath + StrSaveUrlOptionPath)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            Try
                My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath + StrSaveUrlOptionPath, "", True)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else
            ' StrCombine is used from index 1, matching the 1-based loops below; slot 0 stays
            ' empty.
            ReDim StrCombine(ItmCount)

            For i As Integer = 1 To ItmCount
                ' Each pair is stored as "name,url". Loading splits at the first comma, so a comma
                ' inside a name would move the rest of the name into the URL.
                StrCombine(i) = ComboBoxXlxName.Items.Item(i - 1) & "," & ComboBoxUrlLists.Items.Item(i - 1)
            Next

            Try
                My.Computer.FileSystem.DeleteFile(System.Windows.Forms.Application.StartupPath + StrSaveUrlOptionPath)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' Lines are written in list order. Loading inserts each line at index 0, so the list
            ' order is reversed after each save and load.
            For k As Integer = 1 To ItmCount
                Try
                    My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath + StrSaveUrlOptionPath, StrCombine(k) + vbCrLf, True)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Next k

        End If

    End Sub

    'Load URL at '.Ini' file.
    Public Sub PlLoadUrlText()
        Dim StrReadAll() As String
        Dim IntKeta As Integer
        Dim StrLoadName As String
        Dim StrLoadUrl As String
        Try
            ' A missing file is created empty and nothing is loaded.
            StrReadAll = System.IO.File.ReadAllLines(System.Windows.Forms.Application.StartupPath + StrSaveUrlOptionPath)
        Catch obj As System.IO.FileNotFoundException
            My.Computer.FileSystem.WriteAllText(System.Windows.Forms.Application.StartupPath + StrSaveUrlOptionPath, "", False)
            Exit Sub
        End Try

        For Each StrReadLine As String In StrReadAll
            ' Blank lines are skipped.
            If StrReadLine <> "" Then
                ' The line is split at its first comma. For example, with "Alpha,abc", InStr
                ' returns 6, Mid(line, 1, 5) gives the name "Alpha", and Mid from 7 gives the URL
                ' "abc".
                IntKeta = InStr(StrReadLine, ",")
                StrLoadName = Mid(StrReadLine, 1, IntKeta - 1)
                StrLoadUrl = Mid(StrReadLine, IntKeta + 1)
                ' Inserting both halves at index 0 keeps the two lists aligned index for index.
                ComboBoxXlxName.Items.Insert(0, StrLoadName)
                ComboBoxUrlLists.Items.Insert(0, StrLoadUrl)
            End If
        Next

    End Sub

#Region "SystemSound"
#Region "PvCheckSoundStatus"


    ''' <summary>
    ''' Asks MCI for the mode of the device opened under the given alias and removes embedded null
    ''' characters from the reply, so it can be compared with words such as "playing" or "stopped".
    ''' </summary>
    Private Function PvCheckSoundStatus(ByVal aliasName As String) As String
        ' See Sounds which is playing.
        Dim ResultBuf As System.Text.StringBuilder = New StringBuilder
        mciSendString("status " & aliasName & " mode", ResultBuf, ResultBuf.Capacity, 0)
        Return Replace(ResultBuf.ToString, vbNullChar, "")
    End Function

#End Region
#End Region

#End Region
    '###### End of Regional statement ######


    '###### Windows Form's Function ######
#Region "Window's Functions"

#Region "Window Function"

    'MstForm Closing at
    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Lists and options are saved first because End ends the process at once, and nothing
        ' after it runs.
        PlSaveUrlText()
        PlSaveMainOptions()
        End
    End Sub
    ''' <summary>
    ''' Checks the usage limit before anything else, then loads the saved lists and options.
    ''' </summary>
    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'When period of expiration, appStart stoped.
        Dim DtmToday = Now
        ' The check runs before either .ini file is touched, so when it ends the program, no
        ' settings file is read or created.
        Dim DtmLimitDay = "#04/01 2030 00:00:00 AM#"
        If DtmToday > DtmLimitDay Then
            MsgBox("有効期限が過ぎました。次期アップデート版をご利用ください。", vbExclamation, "期限切れ")
            End
        End If
        '^ When period of expiration, appStart stoped ends here.
        PlLoadUrlText()
        PlLoadMainOptions()
    End Sub

    ''' <summary>
    ''' Turns the minimize system command into hiding the form and showing the tray icon; every
    ''' other message goes to the base handler.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef aMsg As System.Windows.Forms.Message)
        If ((aMsg.Msg = WM_SYSCOMMAND) AndAlso (aMsg.WParam.ToInt32 = SC_MINIMIZE)) Then

            ' Hide comes before the icon is made visible. VisibleChanged fires during Hide and
            ' starts TimerDisposeTaskIcon only if the icon is already visible, so this order keeps
            ' the new icon from being removed right away.
            Hide()
            ' NotifyIcon text is limited to 63 characters, so the XLX name plus this suffix is cut
            ' to that length.
            NotifyIconDisplayNewCallsign.Text = Microsoft.VisualBasic.Left(ComboBoxXlxName.Text + " Dashboard Watcher", 63)
            NotifyIconDisplayNewCallsign.Visible = True
        Else
            MyBase.WndProc(aMsg)
        End If
    End Sub

#End Region


    ''' <summary>
    ''' WM_SYSCOMMAND carries the command in wParam, and SC_MINIMIZE is the value that WndProc
    ''' intercepts.
    ''' </summary>
    Const WM_SYSCOMMAND As Integer = &H112
    Const SC_MINIMIZE As Integer = &HF020


#End Region
    '###### End of Regional statement ######


#Region "UART Functions"

    'Serial Port Recieve DataCheck Time
    Private Sub TimerWatchRx_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerWatchRx.Tick
        ' The static flag keeps the last CTS state between ticks, so the key combination is sent
        ' only on a change (low to high, then high to low), not on every tick while CTS is held.
        Static LineA_Rx_LEDcheck As Boolean
        If SerialPortTxRx.IsOpen = True Then
            If LineA_Rx_LEDcheck = False And SerialPortTxRx.CtsHolding = True Then
                LineA_Rx_LEDcheck = True
                ' SendWait sends Ctrl+F7 to whichever window has focus, once when CTS goes active
                ' and once when it drops.
                SendKeys.SendWait("^{F7}")
                Me.Text = "Receiveing..."
            ElseIf LineA_Rx_LEDcheck = True And SerialPortTxRx.CtsHolding = False Then
                SendKeys.SendWait("^{F7}")
                Me.Text = "Stopped."
                LineA_Rx_LEDcheck = False
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Incremented for each grid row filled during a read, then overwritten with the station count
    ''' or with the index of the last announced station.
    ''' </summary>
    Private PvIntCountDvStation As Integer      'DvStation number
    Private PvStrDvStation() As String          'Array for countup Dvstation information.
    ''' <summary>
    ''' True from Start until the first successful table read; that read fills the grid and the
    ''' snapshot without announcing anything.
    ''' </summary>
    Private Pv1stBoot As Boolean

    ''' <summary>
    ''' Queue of characters to speak, built as "?" + callsign + "/" + module for each new station.
    ''' Each character maps to one sound file, and the queue is cleared when playback ends or is
    ''' cancelled.
    ''' </summary>
    Private PvStrSoundPlay As String
    ''' <summary>
    ''' Set by the Cancel button and acted on by TimerSoundStatus at its next tick while a file
    ''' reports "playing".
    ''' </summary>
    Private PvBlCancelSound As Boolean
    ''' <summary>
    ''' Set to True by TimerSepWord; while it is True, TimerSoundPlay_Tick exits right after
    ''' building its list.
    ''' </summary>
    Private PvBlSoundStatus As Boolean
    ''' <summary>
    ''' PvStrPlayAliasName and PvStrPlayFilePath name the file to play next; when both are empty,
    ''' TimerPlaySound starts over at entry 0.
    ''' </summary>
    Private PvStrPlayAliasName As String
    ''' <summary>
    ''' PvStrFilePath and PvStrAliasName are parallel lists built by TimerSepWord, with one entry
    ''' per queue character plus a possible trailing "Connected".
    ''' </summary>
    Private PvStrFilePath() As String
    Private PvStrAliasName() As String
    Private PvStrPlayFilePath As String
    ''' <summary>
    ''' Indexed by character position in PvStrSoundPlay; True marks positions that belong to a
    ''' station whose callsign starts with SP_ACTION_CALLSIGN.
    ''' </summary>
    Private PvBlSpecialActionCall() As Boolean
    ''' <summary>
    ''' Indexed from 1 by grid row, where row i is grid row i - 1. True marks a newly flagged
    ''' station, whose row gets the pic_new image when a "Question" sound plays.
    ''' </summary>
    Private PvBlBLinkDvStation() As Boolean
    ''' <summary>
    ''' Per-read flags, indexed from 1 and resized to the station count at each comparing read.
    ''' </summary>
    Private BlNewLoginStation() As Boolean

    ''' <summary>
    ''' Track bar value passed to MCI "setaudio ... volume to".
    ''' </summary>
    Private PvDblVolume As Double
    ''' <summary>
    ''' Minutes value taken at Start. It is restored to the control on Stop, because the countdown
    ''' lowers the control's value as it runs.
    ''' </summary>
    Private PvIntCountMinutes As Integer

    Private Sub RadioButtonLoginWatcherStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonLoginWatcherStart.CheckedChanged
        If RadioButtonLoginWatcherStart.Checked = True Then
            If ComboBoxUrlLists.Text Like "*/index.php?show=repeaters" Then
                Dim StrGetDvStationList As String = ComboBoxUrlLists.Text
                Pv1stBoot = True
                ' The countdown runs only for one minute or more; 0 means watch until stopped.
                If NumericUpDownLastMinutes.Value >= 1 Then
                    TimerCountPastStart.Enabled = True
                End If
                ' While Pv1stBoot is True, DocumentCompleted leaves this 100 ms interval in place,
                ' so the first read follows the page load closely.
                TimerLoginWatcher.Interval = 100
                PvIntCountDvStation = 0
                WebBrowserLoginWatcher.Navigate(StrGetDvStationList)
                'disable a controller which can change a setting.
                ComboBoxXlxName.Enabled = False
                ComboBoxUrlLists.Enabled = False
                NumericUpDownLastMinutes.Enabled = False
                ButtonAddUrlLists.Enabled = False
                ButtonDeleteUrlLists.Enabled = False
                RadioButtonSelectSoundA.Enabled = False
                RadioButtonSelectSoundB.Enabled = False

                ' Saved before the countdown starts lowering the control.
                PvIntCountMinutes = NumericUpDownLastMinutes.Value
            Else
                MsgBox("Please Copy From URL[Repeaters / Nodes(*)]", MsgBoxStyle.Exclamation, "Error")
                ' Checking Stop unchecks Start and runs the Stop handler, which re-enables the
                ' settings controls and puts back the minutes kept here.
                PvIntCountMinutes = NumericUpDownLastMinutes.Value
                RadioButtonLoginWatcherStop.Checked = True
                ComboBoxUrlLists.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stop ends polling and unlocks the settings. The countdown timer is disabled and the starting
    ''' minutes are put back.
    ''' </summary>
    Private Sub RadioButtonLoginWatcherStop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonLoginWatcherStop.CheckedChanged
        If RadioButtonLoginWatcherStop.Checked = True Then
            ' With Pv1stBoot cleared, the next DocumentCompleted switches the poll interval to
            ' TIMER_INTERVAL.
            Pv1stBoot = False
            TimerLoginWatcher.Enabled = False
            'Enable a controller which can change to stop 
            ComboBoxXlxName.Enabled = True
            ComboBoxUrlLists.Enabled = True
            NumericUpDownLastMinutes.Enabled = True
            ButtonAddUrlLists.Enabled = True
            ButtonDeleteUrlLists.Enabled = True
            RadioButtonSelectSoundA.Enabled = True
            RadioButtonSelectSoundB.Enabled = True
            ' Puts back the minutes saved at Start, which undoes the countdown.
            NumericUpDownLastMinutes.Value = PvIntCountMinutes
            TimerCountPastStart.Enabled = False
            ' Stop is already checked at this point, so the Navigating handler cancels this
            ' navigation.
            WebBrowserLoginWatcher.Navigate(ComboBoxUrlLists.Text)
        End If
    End Sub

    ''' <summary>
    ''' Each tick reads the browser's current document in two passes. The first pass checks that
    ''' some TABLE contains "DV Station"; the second collects the numbered station rows. The result
    ''' is then handled as one of four cases: first read, empty list, previous list empty, or
    ''' comparison with the last snapshot.
    ''' </summary>
    Private Sub TimerLoginWatcher_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLoginWatcher.Tick

        'Tagを使ってタグに囲まれた部分を検索して取り出す。
        Dim TableElementCollection As Windows.Forms.HtmlElementCollection = WebBrowserLoginWatcher.Document.GetElementsByTagName("TABLE")
        Dim TdElementCollection As Windows.Forms.HtmlElementCollection = WebBrowserLoginWatcher.Document.GetElementsByTagName("TD")
        Dim IntDvStationCount As Integer
        Dim ArrStrDvStationCall() As String
        Dim ArrStrDvStationLinkedFor() As String
        Dim ArrStrDvStationLinked() As String
        Dim ArrStrDvStationModule() As String
        ' The statics persist between ticks: PvIntLoopCount is the number of stations in the
        ' snapshot, and the ArrStrLast arrays hold the previous read, indexed from 1, for
        ' comparison.
        Static PvIntLoopCount As Integer
        Static ArrStrLastDvStationCall() As String
        Static ArrStrLastDvStationLinkedFor() As String
        Static ArrStrLastDvStationLinked() As String
        Static ArrStrLastDvStationModule() As String
        Dim BlNewLogin As Boolean
        Dim BlPvHttpStsCheck As Boolean

        Try
            Dim NumPvLoopCount As Integer
            For NumPvLoopCount = 0 To TableElementCollection.Count - 1
                ' The test looks for the upper-case tag name in OuterHtml as the browser control
                ' returns it.
                If InStr(TableElementCollection(NumPvLoopCount).OuterHtml, "TABLE") > 0 Then
                    Try
                        Dim StrOuterHtml As String = TableElementCollection(NumPvLoopCount).OuterHtml
                        If StrOuterHtml Like "*DV Station*" Then
                            BlPvHttpStsCheck = True
                        End If
                    Catch
                    End Try
                End If
            Next NumPvLoopCount
            ' A page without a "DV Station" table stops the watcher. Checking Stop also runs the
            ' Stop handler, which unlocks the settings.
            If BlPvHttpStsCheck = False Then
                RadioButtonLoginWatcherStop.Checked = True
                TimerLoginWatcher.Enabled = False

                MsgBox("Dashboard Watcher HtmlTag Error.", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
        Catch
        End Try


        Try
            ' A station row is recognised by its number cell: a cell ending in "<TD
            ' align=center>1</TD>", or one ending in the next number in sequence. For example,
            ' after 3 stations only a cell ending in ">4</TD>" adds a fourth.
            For NumPvLoopRelay As Integer = 0 To TdElementCollection.Count - 1
                If InStr(TdElementCollection(NumPvLoopRelay).OuterHtml, "TD") > 0 Then     'Get X row?
                    Try
                        Dim StrOuterHtml As String = TdElementCollection(NumPvLoopRelay).OuterHtml

                        ' The first branch does not look at the count, so any later cell whose
                        ' number is 1 also starts a new station entry.
                        If StrOuterHtml Like "*<TD align=center>1</TD>" Then
                            IntDvStationCount += 1
                            ReDim Preserve ArrStrDvStationCall(IntDvStationCount)
                            ReDim Preserve ArrStrDvStationLinkedFor(IntDvStationCount)
                            ReDim Preserve ArrStrDvStationLinked(IntDvStationCount)
                            ReDim Preserve ArrStrDvStationModule(IntDvStationCount)
                            ' Fields are read at fixed offsets from the number cell: call at +2,
                            ' linked for at +5, linked at +7, module at +8. A change in the
                            ' dashboard's column order shifts every field. If an offset runs past the
                            ' collection, the swallowed exception leaves that station counted but
                            ' with its later fields Nothing.
                            ArrStrDvStationCall(IntDvStationCount) = TdElementCollection(NumPvLoopRelay + 2).InnerText     'DV Station
                            ArrStrDvStationLinkedFor(IntDvStationCount) = TdElementCollection(NumPvLoopRelay + 5).InnerText    'Linked for
                            ArrStrDvStationLinked(IntDvStationCount) = TdElementCollection(NumPvLoopRelay + 7).InnerText   'Linked Module
                            ArrStrDvStationModule(IntDvStationCount) = TdElementCollection(NumPvLoopRelay + 8).InnerText   'None item

                        ElseIf StrOuterHtml Like "*<TD align=center>" & IntDvStationCount + 1 & "</TD>" Then
                            IntDvStationCount += 1
                            ReDim Preserve ArrStrDvStationCall(IntDvStationCount)
                            ReDim Preserve ArrStrDvStationLinkedFor(IntDvStationCount)
                            ReDim Preserve ArrStrDvStationLinked(IntDvStationCount)
                            ReDim Preserve ArrStrDvStationModule(IntDvStationCount)
                            ArrStrDvStationCall(IntDvStationCount) = TdElementCollection(NumPvLoopRelay + 2).InnerText     'DV Station
                            ArrStrDvStationLinkedFor(IntDvStationCount) = TdElementCollection(NumPvLoopRelay + 5).InnerText    'Linked for
                            ArrStrDvStationLinked(IntDvStationCount) = TdElementCollection(NumPvLoopRelay + 7).InnerText   'Linked Module
                            ArrStrDvStationModule(IntDvStationCount) = TdElementCollection(NumPvLoopRelay + 8).InnerText   'None item
                        End If
                    Catch
                    End Try
                End If
            Next NumPvLoopRelay
        Catch
            TimerLoginWatcher.Enabled = False
            RadioButtonLoginWatcherStop.Checked = True
            MsgBox("Dashboard Watcher HtmlTag Error.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End Try

        ' First read of a run: the grid and the snapshot are filled, the poll slows to
        ' TIMER_INTERVAL, and no station is announced.
        If Pv1stBoot = True Then
            DataGridViewLoginWatcher.Rows.Clear()
            For i As Integer = 1 To IntDvStationCount
                DataGridViewLoginWatcher.Rows.Add()
                DataGridViewLoginWatcher.Rows(i - 1).Cells(1).Value = ArrStrDvStationCall(i)
                DataGridViewLoginWatcher.Rows(i - 1).Cells(2).Value = ArrStrDvStationLinkedFor(i)
                DataGridViewLoginWatcher.Rows(i - 1).Cells(3).Value = ArrStrDvStationLinked(i)
                PvIntCountDvStation += 1
                ReDim Preserve ArrStrLastDvStationCall(i)
                ArrStrLastDvStationCall(i) = ArrStrDvStationCall(i)
                ReDim Preserve ArrStrLastDvStationLinkedFor(i)
                ArrStrLastDvStationLinkedFor(i) = ArrStrDvStationLinkedFor(i)
                ReDim Preserve ArrStrLastDvStationLinked(i)
                ArrStrLastDvStationLinked(i) = ArrStrDvStationLinked(i)
                ReDim Preserve ArrStrLastDvStationModule(i)
                ArrStrLastDvStationModule(i) = ArrStrDvStationModule(i)
            Next i
            ' Cleared so that no station counts as new after the first read.
            ReDim BlNewLoginStation(IntDvStationCount)
            PvIntLoopCount = IntDvStationCount
            PvIntCountDvStation = IntDvStationCount
            TimerLoginWatcher.Interval = TIMER_INTERVAL
            Pv1stBoot = False
        ElseIf IntDvStationCount = 0 Then
            DataGridViewLoginWatcher.Rows.Clear()
            PvIntCountDvStation = 0
            ReDim Preserve ArrStrLastDvStationCall(0)
            ReDim Preserve ArrStrLastDvStationLinkedFor(0)
            ReDim Preserve ArrStrLastDvStationLinked(0)
            ReDim Preserve ArrStrLastDvStationModule(0)
            PvIntLoopCount = 0
        ElseIf PvIntLoopCount = 0 And IntDvStationCount >= 1 Then
            ReDim BlNewLoginStation(IntDvStationCount)
            For i As Integer = 0 To IntDvStationCount
                BlNewLoginStation(i) = False
            Next
            For k As Integer = 1 To IntDvStationCount
                BlNewLoginStation(k) = True
                ' ReDim Preserve grows the array by one slot on each step and keeps the flags
                ' already set, so it ends with bounds 0 to the station count.
                ReDim Preserve PvBlBLinkDvStation(k)
                PvBlBLinkDvStation(k) = True
            Next
            ' The grid and the snapshot are replaced before the announcements, so the next tick
            ' compares with this read.
            DataGridViewLoginWatcher.Rows.Clear()
            For i As Integer = 1 To IntDvStationCount
                DataGridViewLoginWatcher.Rows.Add()
                DataGridViewLoginWatcher.Rows(i - 1).Cells(1).Value = ArrStrDvStationCall(i)
                DataGridViewLoginWatcher.Rows(i - 1).Cells(2).Value = ArrStrDvStationLinkedFor(i)
                DataGridViewLoginWatcher.Rows(i - 1).Cells(3).Value = ArrStrDvStationLinked(i)
                PvIntCountDvStation += 1
                ReDim Preserve ArrStrLastDvStationCall(i)
                ArrStrLastDvStationCall(i) = ArrStrDvStationCall(i)
                ReDim Preserve ArrStrLastDvStationLinkedFor(i)
                ArrStrLastDvStationLinkedFor(i) = ArrStrDvStationLinkedFor(i)
                ReDim Preserve ArrStrLastDvStationLinked(i)
                ArrStrLastDvStationLinked(i) = ArrStrDvStationLinked(i)
                ReDim Preserve ArrStrLastDvStationModule(i)
                ArrStrLastDvStationModule(i) = ArrStrDvStationModule(i)
                PvIntLoopCount = i
            Next i
            ' For each flagged station, a balloon tip is shown and its characters are appended to
            ' the speech queue.
            For k As Integer = 1 To IntDvStationCount
                If BlNewLoginStation(k) = True Then
                    PvIntCountDvStation = k 'get a new callsign number.
                    BlNewLoginStation(k) = False
                    NotifyIconDisplayNewCallsign.BalloonTipTitle = ComboBoxXlxName.Text + BALLOONTIP_NEW_CALL
                    ' A String compared with Nothing using = is also equal when it is empty, so an
                    ' empty module cell shows as "-".
                    If ArrStrDvStationLinked(k) = Nothing Then
                        NotifyIconDisplayNewCallsign.BalloonTipText = ArrStrDvStationCall(k) + " Module: - " + vbCrLf
                    ElseIf ArrStrDvStationLinked(k) <> Nothing Then
                        NotifyIconDisplayNewCallsign.BalloonTipText = ArrStrDvStationCall(k) + " Module:" + ArrStrDvStationLinked(k) + vbCrLf
                    End If
                    NotifyIconDisplayNewCallsign.ShowBalloonTip(1000)

                    Dim IntStartKeta As Integer
                    Dim IntStopKeta As Integer

                    ' PvBlSpecialActionCall is indexed by character position in PvStrSoundPlay. It
                    ' is grown to the current length before anything is appended, so each appended
                    ' character has a slot.
                    IntStartKeta = Len(PvStrSoundPlay)
                    ReDim Preserve PvBlSpecialActionCall(IntStartKeta)

                    ' A callsign starting with SP_ACTION_CALLSIGN gets "+" in place of an empty
                    ' module, and every position from IntStartKeta to IntStopKeta is flagged. For
                    ' example, with an empty queue, an 8-character callsign and module "B" append
                    ' 11 characters, and flags 0 to 11 are set.
                    If ArrStrDvStationCall(k) Like SP_ACTION_CALLSIGN & "*" Then
                        If ArrStrDvStationLinked(k) = Nothing Then
                            PvStrSoundPlay = PvStrSoundPlay + "?" + ArrStrDvStationCall(k) + "/+"
                        ElseIf ArrStrDvStationLinked(k) <> Nothing Then
                            PvStrSoundPlay = PvStrSoundPlay + "?" + ArrStrDvStationCall(k) + "/" + ArrStrDvStationLinked(k)
                        End If
                        IntStopKeta = Len(PvStrSoundPlay)
                        ReDim Preserve PvBlSpecialActionCall(IntStopKeta)

                        For i As Integer = IntStartKeta To IntStopKeta
                            PvBlSpecialActionCall(i) = True
                        Next
                    Else
                        ' The flag array is only extended to the length before the append, so
                        ' these characters are left unflagged.
                        IntStopKeta = Len(PvStrSoundPlay)
                        ReDim Preserve PvBlSpecialActionCall(IntStopKeta)
                        PvStrSoundPlay = PvStrSoundPlay + "?" + ArrStrDvStationCall(k) + "/" + ArrStrDvStationLinked(k)
                    End If
                    ' TimerSepWord runs on its next tick with the whole queue built by this loop.
                    ' The watcher stays paused until the sequence ends or is cancelled, when
                    ' TimerSoundStatus enables it again.
                    TimerSepWord.Enabled = True
                    TimerLoginWatcher.Enabled = False
                End If
            Next k
        ElseIf PvIntLoopCount >= 1 And IntDvStationCount >= 1 Then
            ReDim BlNewLoginStation(IntDvStationCount)
            For i As Integer = 0 To IntDvStationCount
                BlNewLoginStation(i) = False
            Next
            ' Rows below the last row found in the snapshot are new. For example, with a previous
            ' read of A,B,C and a current read of A,B,C,D, D (m=4) matches nothing, then C (m=3)
            ' matches and flags row 4 only.
            For m As Integer = IntDvStationCount To 1 Step -1
                For kk As Integer = PvIntLoopCount To 1 Step -1
                    ' A match needs the callsign, the linked module and the +8 field to agree; the
                    ' "linked for" column is not compared, so a change only in that column is not
                    ' announced.
                    If ArrStrDvStationCall(m) = ArrStrLastDvStationCall(kk) And ArrStrDvStationLinked(m) = ArrStrLastDvStationLinked(kk) And ArrStrDvStationModule(m) = ArrStrLastDvStationModule(kk) Then
                        BlNewLogin = True
                        If m < IntDvStationCount Then
                            For k As Integer = m + 1 To IntDvStationCount
                                BlNewLoginStation(k) = True
                                ReDim Preserve PvBlBLinkDvStation(k)
                                PvBlBLinkDvStation(k) = True
                            Next
                        End If
                        Exit For
                    End If
                    ' After the first match BlNewLogin stays True, so for every smaller m the
                    ' inner loop stops after one comparison with the last snapshot row unless that
                    ' row matches.
                    If BlNewLogin = True Then
                        Exit For
                    End If
                Next
            Next
            ' From here on the steps are the same as in the case where the previous read was
            ' empty: the grid and snapshot are replaced, then each flagged station is announced
            ' and queued.
            DataGridViewLoginWatcher.Rows.Clear()
            For i As Integer = 1 To IntDvStationCount
                DataGridViewLoginWatcher.Rows.Add()
                DataGridViewLoginWatcher.Rows(i - 1).Cells(1).Value = ArrStrDvStationCall(i)
                DataGridViewLoginWatcher.Rows(i - 1).Cells(2).Value = ArrStrDvStationLinkedFor(i)
                DataGridViewLoginWatcher.Rows(i - 1).Cells(3).Value = ArrStrDvStationLinked(i)
                PvIntCountDvStation += 1
                ReDim Preserve ArrStrLastDvStationCall(i)
                ArrStrLastDvStationCall(i) = ArrStrDvStationCall(i)
                ReDim Preserve ArrStrLastDvStationLinkedFor(i)
                ArrStrLastDvStationLinkedFor(i) = ArrStrDvStationLinkedFor(i)
                ReDim Preserve ArrStrLastDvStationLinked(i)
                ArrStrLastDvStationLinked(i) = ArrStrDvStationLinked(i)
                ReDim Preserve ArrStrLastDvStationModule(i)
                ArrStrLastDvStationModule(i) = ArrStrDvStationModule(i)
                PvIntLoopCount = i
            Next i
            ' A station flagged twice by the search above is still announced once, because its
            ' flag is cleared when it is queued.
            For k As Integer = 1 To IntDvStationCount
                If BlNewLoginStation(k) = True Then
                    PvIntCountDvStation = k 'get a new callsign number.
                    BlNewLoginStation(k) = False
                    NotifyIconDisplayNewCallsign.BalloonTipTitle = ComboBoxXlxName.Text + BALLOONTIP_NEW_CALL
                    If ArrStrDvStationLinked(k) = Nothing Then
                        NotifyIconDisplayNewCallsign.BalloonTipText = ArrStrDvStationCall(k) + " Module: - " + vbCrLf
                    ElseIf ArrStrDvStationLinked(k) <> Nothing Then
                        NotifyIconDisplayNewCallsign.BalloonTipText = ArrStrDvStationCall(k) + " Module:" + ArrStrDvStationLinked(k) + vbCrLf
                    End If
                    NotifyIconDisplayNewCallsign.ShowBalloonTip(1000)

                    Dim IntStartKeta As Integer
                    Dim IntStopKeta As Integer

                    IntStartKeta = Len(PvStrSoundPlay)
                    ReDim Preserve PvBlSpecialActionCall(IntStartKeta)

                    If ArrStrDvStationCall(k) Like SP_ACTION_CALLSIGN & "*" Then
                        If ArrStrDvStationLinked(k) = Nothing Then
                            PvStrSoundPlay = PvStrSoundPlay + "?" + ArrStrDvStationCall(k) + "/+"
                        ElseIf ArrStrDvStationLinked(k) <> Nothing Then
                            PvStrSoundPlay = PvStrSoundPlay + "?" + ArrStrDvStationCall(k) + "/" + ArrStrDvStationLinked(k)
                        End If
                        IntStopKeta = Len(PvStrSoundPlay)
                        ReDim Preserve PvBlSpecialActionCall(IntStopKeta)

                        For i As Integer = IntStartKeta To IntStopKeta
                            PvBlSpecialActionCall(i) = True
                        Next
                    Else
                        IntStopKeta = Len(PvStrSoundPlay)
                        ReDim Preserve PvBlSpecialActionCall(IntStopKeta)
                        PvStrSoundPlay = PvStrSoundPlay + "?" + ArrStrDvStationCall(k) + "/" + ArrStrDvStationLinked(k)
                    End If
                    TimerSepWord.Enabled = True
                    TimerLoginWatcher.Enabled = False
                End If
            Next k
        End If

    End Sub

    ''' <summary>
    ''' Starts polling after each page load unless the timer already runs. Outside the first read,
    ''' the interval is set to TIMER_INTERVAL; during it, the 100 ms from Start is kept.
    ''' </summary>
    Private Sub WebBrowserLoginWatcher_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowserLoginWatcher.DocumentCompleted
        If TimerLoginWatcher.Enabled = False Then
            If Pv1stBoot = False Then
                TimerLoginWatcher.Interval = TIMER_INTERVAL
            End If
            TimerLoginWatcher.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The static BlTimerBlink and IntBlinkTime alternate between a fast step, where flagged rows
    ''' get the pic_new image and the interval becomes 100 ms, and a slow step at 2000 ms.
    ''' IntBlinkTime counts these up to 9 and then returns to 0.
    ''' </summary>
    Private Sub TimerBlink_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerBlink.Tick
        Static BlTimerBlink As Boolean
        Static IntBlinkTime As Integer

        'countUp login new complete.
        Dim NewlyaddBLinkVal As Integer = PvBlBLinkDvStation.Count 'PvBlBLinkDvStation.Countの数を代入
        For i As Integer = 1 To NewlyaddBLinkVal
            Select Case BlTimerBlink
                ' The False case has no body, so execution leaves the Select and reaches the flag
                ' check below.
                Case False
                Case True
                    If IntBlinkTime < 9 Then
                        IntBlinkTime += 1
                        TimerBlink.Interval = 2000
                        BlTimerBlink = False
                    ElseIf IntBlinkTime = 9 Then
                        IntBlinkTime = 0
                        BlTimerBlink = False
                    End If
                    Continue For
                Case Else
                    Continue For
            End Select

            If PvBlBLinkDvStation(i) = True Then
                DataGridViewLoginWatcher.Rows(PvBlBLinkDvStation(i) - 1).Cells(0).Value = My.Resources.pic_new
                BlTimerBlink = True
                IntBlinkTime += 1
                TimerBlink.Interval = 100
            End If
            Continue For
        Next
        'End.
    End Sub
    ''' <summary>
    ''' Play enables TimerCheckSound, which opens and plays the welcome file; the buttons are
    ''' swapped so that only Stop can be clicked during the test.
    ''' </summary>
    Private Sub ButtonSndChkPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSndChkPlay.Click
        If ButtonSndChkStop.Enabled = False Then
            ButtonSndChkPlay.Enabled = False
            ButtonSndChkStop.Enabled = True
            TimerCheckSound.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Stopping and closing by alias frees SOUND_WELCOME so the next test can open it again.
    ''' TimerCheckSound stays enabled but does nothing once Play is enabled again.
    ''' </summary>
    Private Sub ButtonSndChkStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSndChkStop.Click
        Dim Command As String
        'sound stoped at.
        Command = "stop " + SOUND_WELCOME

        mciSendString(Command, Nothing, 0, IntPtr.Zero)

        'sound closed at.
        Command = "close " + SOUND_WELCOME

        mciSendString(Command, Nothing, 0, IntPtr.Zero)
        ButtonSndChkStop.Enabled = False
        ButtonSndChkPlay.Enabled = True
    End Sub

    Private Sub ButtonShowDashboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonShowDashboard.Click
        Dim IntIndexShow As Integer
        IntIndexShow = InStr(ComboBoxUrlLists.Text, "?show=repeaters")
        ' InStr is 1-based, so a match at position 31 keeps the first 30 characters. Without
        ' "?show=repeaters" in the text, InStr returns 0 and Start's message is shown instead.
        If IntIndexShow = 0 Then
            MsgBox("Please Copy From URL[Repeaters / Nodes(*)]", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        ' Everything before "?show=repeaters" is kept as the dashboard's base address.
        Dim StrSeparateUrl As String = ComboBoxUrlLists.Text.Substring(0, IntIndexShow - 1)
        ' The base address opens in the system browser through PvOpenUrlInBrowser.
        PvOpenUrlInBrowser(StrSeparateUrl)
    End Sub

    ''' <summary>
    ''' Uses the same base address as the dashboard button, with "?show=reflectors" appended.
    ''' </summary>
    Private Sub ButtonShowReflectorlists_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonShowReflectorlists.Click
        Dim IntIndexShow As Integer
        IntIndexShow = InStr(ComboBoxUrlLists.Text, "?show=repeaters")
        If IntIndexShow = 0 Then
            MsgBox("Please Copy From URL[Repeaters / Nodes(*)]", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        Dim StrSeparateUrl As String = ComboBoxUrlLists.Text.Substring(0, IntIndexShow - 1)
        PvOpenUrlInBrowser(StrSeparateUrl + "?show=reflectors")
    End Sub

    ''' <summary>
    ''' Opens the URL in the system's browser. Mono cannot start a URL itself on Linux, so there the
    ''' URL is handed to xdg-open.
    ''' </summary>
    Private Sub PvOpenUrlInBrowser(ByVal StrUrl As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The URL is wrapped in quotes so that it reaches xdg-open as a single argument even
            ' if it contains spaces.
            Process.Start("xdg-open", """" + StrUrl + """")
        Else
            Process.Start(StrUrl)
        End If
    End Sub

    Private Sub AboutAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutAToolStripMenuItem.Click
        AboutBox.ShowDialog()
    End Sub

    ''' <summary>
    ''' Saves like FormClosing before End, because End skips the normal closing events.
    ''' </summary>
    Private Sub EndXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndXToolStripMenuItem.Click
        PlSaveUrlText()
        PlSaveMainOptions()
        End
    End Sub

    ''' <summary>
    ''' Builds a file and alias list from the Sound folder root, one entry per queue character.
    ''' Unless PvBlSoundStatus is set, it then opens and plays every entry within this one tick.
    ''' </summary>
    Private Sub TimerSoundPlay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSoundPlay.Tick
        Dim FileIndexCount As Integer
        Dim StrFilePath() As String

        FileIndexCount = Len(PvStrSoundPlay)
        ' With an empty queue this declares a zero-length array, and the loop below does not run.
        Dim StrSoundFunction(FileIndexCount - 1) As String

        '開始と停止を行う関数
        Dim Command As String

        ButtonCancelSound.Enabled = True

#Region "SoundSource"

        'File path read for sound.
        For i As Integer = 0 To FileIndexCount - 1
            StrSoundFunction(i) = PvStrSoundPlay.Substring(i, 1)
            ReDim Preserve StrFilePath(i)
            ReDim Preserve aliasName(i)

            Select Case StrSoundFunction(i)
                Case "?"
                    StrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\" + "Question.wav"
                    aliasName(i) = "Question"
                Case "-"
                    StrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\" + "Space.wav"
                    aliasName(i) = "Space"
                Case "/"
                    StrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\" + "Module.wav"
                    aliasName(i) = "Module"
                Case Else
                    StrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\" + StrSoundFunction(i) + ".wav"
                    aliasName(i) = StrSoundFunction(i)
                    ' "Connected" is added only when the last character falls to Case Else, not
                    ' after "?", "-" or "/".
                    If i = FileIndexCount - 1 Then
                        ReDim Preserve StrFilePath(i + 1)
                        ReDim Preserve aliasName(i + 1)
                        StrFilePath(i + 1) = System.Windows.Forms.Application.StartupPath + "\Sound\" + "Connected.wav"
                        aliasName(i + 1) = "Connected"
                    End If
            End Select
        Next 'End.

#End Region

#Region "SoundInclude"

        ' Once TimerSepWord has set PvBlSoundStatus, this handler stops after building the list.
        If PvBlSoundStatus = True Then
            Exit Sub
        ElseIf PvBlSoundStatus = False Then
            Dim ArrayFilePath As Integer
            ArrayFilePath = StrFilePath.Count
            ' Each file is opened and played without waiting for the previous one, because "play"
            ' without the wait flag returns at once. A nonzero result from open ends the tick.
            For k As Integer = 0 To ArrayFilePath - 1
                TimerSoundStatus.Enabled = False
                Command = "open """ & StrFilePath(k) & """ alias " & aliasName(k)
                If mciSendString(Command, Nothing, 0, IntPtr.Zero) <> 0 Then
                    Return
                End If
                Command = "play " & aliasName(k)
                mciSendString(Command, Nothing, 0, IntPtr.Zero)
                PvStrPlayAliasName = aliasName(k)
                TimerSoundStatus.Enabled = True
                ' Reaching "Connected" clears the queue and the lists and turns off both this
                ' timer and the status timer.
                If aliasName(k) = "Connected" Then
                    PvStrSoundPlay = ""
                    ReDim StrFilePath(0)
                    ReDim aliasName(0)
                    ButtonCancelSound.Enabled = False
                    PvBlCancelSound = False
                    TimerSoundStatus.Enabled = False
                    TimerSoundPlay.Enabled = False
                End If
            Next
        End If

#End Region

    End Sub

    ''' <summary>
    ''' Only sets the flag. The stop itself happens at the next TimerSoundStatus tick while the
    ''' current file reports "playing".
    ''' </summary>
    Private Sub ButtonCancelSound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancelSound.Click
        PvBlCancelSound = True
    End Sub

    ''' <summary>
    ''' Polls the mode of the file at the static index, with separate branches for the first, a
    ''' middle and the last entry. If the file is still playing and cancel is set, everything is
    ''' reset. If it has finished, its alias is closed and the next file is handed to
    ''' TimerPlaySound; after the last file, everything is reset and the watcher resumes.
    ''' </summary>
    Private Sub TimerSoundStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSoundStatus.Tick
        ' See Sounds which is playing.

#Region "SystemSound"
#Region "TimerSoundStatus_Tick"
        Dim ResultBuf As System.Text.StringBuilder = New StringBuilder
        Dim StrReplace As String
        Dim CheckCount As Integer
        ' PvIntSoundStartStop is the index of the file now playing; PvIntCountPlayNumber counts
        ' flagged positions already passed.
        Static PvIntSoundStartStop As Integer
        Static PvIntCountPlayNumber As Integer

        ' For example, the queue "?AB/C" gives 6 entries once "Connected" is appended: index 0
        ' takes the first branch, 1 to 4 the middle one, and 5 the last.
        CheckCount = PvStrAliasName.Count
        If PvIntSoundStartStop = 0 Then
            ' Only "playing" counts as still running; any other reply, such as "stopped", counts
            ' as finished.
            mciSendString("status " & PvStrAliasName(PvIntSoundStartStop) & " mode", ResultBuf, ResultBuf.Capacity, 0)
            StrReplace = Replace(ResultBuf.ToString, vbNullChar, "")
            If StrReplace = "playing" Then
                ' A full reset clears the queue, shrinks the lists to one empty slot, stops the
                ' picture timer, restores the strip colours and background, and resumes
                ' TimerLoginWatcher. Clearing PvStrPlayFilePath makes the next sequence start at
                ' entry 0.
                If PvBlCancelSound = True Then
                    Dim Command As String
                    Command = "stop " + PvStrAliasName(PvIntSoundStartStop)
                    mciSendString(Command, Nothing, 0, IntPtr.Zero)
                    Command = "close " + PvStrAliasName(PvIntSoundStartStop)
                    mciSendString(Command, Nothing, 0, IntPtr.Zero)
                    PvStrSoundPlay = ""
                    PvIntSoundStartStop = 0
                    ReDim PvStrFilePath(0)
                    PvStrFilePath(0) = ""
                    ReDim PvStrAliasName(0)
                    PvStrAliasName(0) = ""
                    ReDim PvBlSpecialActionCall(0)
                    PvIntCountPlayNumber = 0
                    TimerAuthorPicture.Enabled = False
                    MenuStrip1.BackColor = Color.WhiteSmoke
                    StatusStrip1.BackColor = Color.WhiteSmoke
                    Me.BackgroundImage = Nothing
                    PvStrPlayFilePath = ""
                    PvStrPlayAliasName = ""
                    ButtonCancelSound.Enabled = False
                    TimerSoundStatus.Enabled = False
                    TimerSoundPlay.Enabled = False
                    TimerLoginWatcher.Enabled = True
                    PvBlCancelSound = False
                    ReDim PvBlBLinkDvStation(0)
                    TimerBlink.Enabled = False
                End If
            Else
                If PvBlSpecialActionCall(0) = True Then
                    PvBlSpecialActionCall(0) = False
                    PvIntCountPlayNumber += 1
                End If
                Dim Command As String
                ' The alias is closed before moving on because repeated characters reuse the same
                ' alias; two "A" entries are both opened as alias "A", and opening it again while
                ' it is still open would fail.
                Command = "close " + PvStrAliasName(PvIntSoundStartStop)
                mciSendString(Command, Nothing, 0, IntPtr.Zero)
                PvIntSoundStartStop = PvIntSoundStartStop + 1
                PvStrPlayFilePath = PvStrFilePath(PvIntSoundStartStop)
                PvStrPlayAliasName = PvStrAliasName(PvIntSoundStartStop)
                ' Hands over to TimerPlaySound, which plays the next file and then enables this
                ' timer again.
                TimerPlaySound.Enabled = True
                TimerSoundStatus.Enabled = False
            End If
        ElseIf (PvIntSoundStartStop >= 1 And PvIntSoundStartStop <= CheckCount - 2) Then
            mciSendString("status " & PvStrAliasName(PvIntSoundStartStop) & " mode", ResultBuf, ResultBuf.Capacity, 0)
            StrReplace = Replace(ResultBuf.ToString, vbNullChar, "")
            If StrReplace = "playing" Then
                If PvBlCancelSound = True Then
                    Dim Command As String
                    Command = "stop " + PvStrAliasName(PvIntSoundStartStop)
                    mciSendString(Command, Nothing, 0, IntPtr.Zero)
                    Command = "close " + PvStrAliasName(PvIntSoundStartStop)
                    mciSendString(Command, Nothing, 0, IntPtr.Zero)
                    PvStrSoundPlay = ""
                    PvIntSoundStartStop = 0
                    ReDim PvStrFilePath(0)
                    PvStrFilePath(0) = ""
                    ReDim PvStrAliasName(0)
                    PvStrAliasName(0) = ""
                    ReDim PvBlSpecialActionCall(0)
                    PvIntCountPlayNumber = 0
                    TimerAuthorPicture.Enabled = False
                    MenuStrip1.BackColor = Color.WhiteSmoke
                    StatusStrip1.BackColor = Color.WhiteSmoke
                    Me.BackgroundImage = Nothing
                    PvStrPlayFilePath = ""
                    PvStrPlayAliasName = ""
                    ButtonCancelSound.Enabled = False
                    TimerSoundStatus.Enabled = False
                    TimerSoundPlay.Enabled = False
                    TimerLoginWatcher.Enabled = True
                    PvBlCancelSound = False
                    ReDim PvBlBLinkDvStation(0)
                    TimerBlink.Enabled = False
                End If
            Else
                ' The flag is looked up by PvIntCountPlayNumber, which moves only when a flag was
                ' set, not by the file index.
                If PvBlSpecialActionCall(PvIntCountPlayNumber) = True Then
                    PvBlSpecialActionCall(PvIntCountPlayNumber) = False
                    PvIntCountPlayNumber += 1
                End If
                Dim Command As String
                Command = "close " + PvStrAliasName(PvIntSoundStartStop)
                mciSendString(Command, Nothing, 0, IntPtr.Zero)
                PvIntSoundStartStop = PvIntSoundStartStop + 1
                PvStrPlayFilePath = PvStrFilePath(PvIntSoundStartStop)
                PvStrPlayAliasName = PvStrAliasName(PvIntSoundStartStop)
                TimerPlaySound.Enabled = True
                TimerSoundStatus.Enabled = False
            End If
        ElseIf (PvIntSoundStartStop >= 1 And PvIntSoundStartStop = CheckCount - 1) Then
            mciSendString("status " & PvStrAliasName(PvIntSoundStartStop) & " mode", ResultBuf, ResultBuf.Capacity, 0)
            StrReplace = Replace(ResultBuf.ToString, vbNullChar, "")
            If StrReplace = "playing" Then
                If PvBlCancelSound = True Then
                    Dim Command As String
                    Command = "stop " + PvStrAliasName(PvIntSoundStartStop)
                    mciSendString(Command, Nothing, 0, IntPtr.Zero)
                    Command = "close " + PvStrAliasName(PvIntSoundStartStop)
                    mciSendString(Command, Nothing, 0, IntPtr.Zero)
                    PvStrSoundPlay = ""
                    PvIntSoundStartStop = 0
                    ReDim PvStrFilePath(0)
                    PvStrFilePath(0) = ""
                    ReDim PvStrAliasName(0)
                    PvStrAliasName(0) = ""
                    ReDim PvBlSpecialActionCall(0)
                    PvIntCountPlayNumber = 0
                    TimerAuthorPicture.Enabled = False
                    MenuStrip1.BackColor = Color.WhiteSmoke
                    StatusStrip1.BackColor = Color.WhiteSmoke
                    Me.BackgroundImage = Nothing
                    PvStrPlayFilePath = ""
                    PvStrPlayAliasName = ""
                    ButtonCancelSound.Enabled = False
                    TimerSoundStatus.Enabled = False
                    TimerSoundPlay.Enabled = False
                    TimerLoginWatcher.Enabled = True
                    PvBlCancelSound = False
                    ReDim PvBlBLinkDvStation(0)
                    TimerBlink.Enabled = False

                End If
            Else
                ' The last file has finished: its alias is closed and the same reset as for cancel
                ' follows, so the watcher resumes.
                If PvBlSpecialActionCall(PvIntCountPlayNumber) = True Then
                    PvBlSpecialActionCall(PvIntCountPlayNumber) = False
                End If
                Dim Command As String
                Command = "close " + PvStrAliasName(PvIntSoundStartStop)
                mciSendString(Command, Nothing, 0, IntPtr.Zero)

                PvStrSoundPlay = ""
                PvIntSoundStartStop = 0
                ReDim PvStrFilePath(0)
                PvStrFilePath(0) = ""
                ReDim PvStrAliasName(0)
                PvStrAliasName(0) = ""
                ReDim PvBlSpecialActionCall(0)
                PvIntCountPlayNumber = 0
                TimerAuthorPicture.Enabled = False
                MenuStrip1.BackColor = Color.WhiteSmoke
                StatusStrip1.BackColor = Color.WhiteSmoke
                Me.BackgroundImage = Nothing
                PvStrPlayFilePath = ""
                PvStrPlayAliasName = ""
                ButtonCancelSound.Enabled = False
                PvBlCancelSound = False
                TimerSoundStatus.Enabled = False
                TimerSoundPlay.Enabled = False
                TimerLoginWatcher.Enabled = True
                ReDim PvBlBLinkDvStation(0)
                TimerBlink.Enabled = False
            End If
        End If
        If PvBlCancelSound = True Then
            Exit Sub
        End If
#End Region
#End Region
    End Sub

    ''' <summary>
    ''' Turns the queue into file and alias lists from Sound\A or Sound\B, depending on the selected
    ''' sound set. It then sets PvBlSoundStatus, starts TimerPlaySound and disables itself, so it
    ''' runs once per enable.
    ''' </summary>
    Private Sub TimerSepWord_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerSepWord.Tick
        Dim FileIndexCount As Integer

        FileIndexCount = Len(PvStrSoundPlay)
        ' With an empty queue this declares a zero-length array, and no entries are built.
        Dim StrSoundFunction(FileIndexCount - 1) As String

        '開始と停止を行う関数

        ButtonCancelSound.Enabled = True

#Region "SoundSource"

        'File path read for sound.
        For i As Integer = 0 To FileIndexCount - 1
            StrSoundFunction(i) = PvStrSoundPlay.Substring(i, 1)
            ReDim Preserve PvStrFilePath(i)
            ReDim Preserve PvStrAliasName(i)

            ' If neither sound set is checked, the new slots stay Nothing.
            If RadioButtonSelectSoundA.Checked = True Then
                Select Case StrSoundFunction(i)
                    Case "?"
                        PvStrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\A\" + "Question.wav"
                        PvStrAliasName(i) = "Question"
                    Case "-"
                        PvStrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\A\" + "Space.wav"
                        PvStrAliasName(i) = "Space"
                    Case "/"
                        PvStrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\A\" + "Module.wav"
                        PvStrAliasName(i) = "Module"
                    ' "+" stands for an empty module of an SP_ACTION_CALLSIGN station and plays
                    ' None.wav; like an ordinary character, it gets "Connected" after it when it
                    ' ends the queue.
                    Case "+"
                        PvStrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\A\" + "None.wav"
                        PvStrAliasName(i) = "None"
                        If i = FileIndexCount - 1 Then
                            ReDim Preserve PvStrFilePath(i + 1)
                            ReDim Preserve PvStrAliasName(i + 1)
                            PvStrFilePath(i + 1) = System.Windows.Forms.Application.StartupPath + "\Sound\A\" + "Connected.wav"
                            PvStrAliasName(i + 1) = "Connected"
                        End If
                    Case Else
                        ' Any other character plays the file named after it; for example, "K"
                        ' becomes Sound\A\K.wav with alias "K".
                        PvStrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\A\" + StrSoundFunction(i) + ".wav"
                        PvStrAliasName(i) = StrSoundFunction(i)
                        If i = FileIndexCount - 1 Then
                            ReDim Preserve PvStrFilePath(i + 1)
                            ReDim Preserve PvStrAliasName(i + 1)
                            PvStrFilePath(i + 1) = System.Windows.Forms.Application.StartupPath + "\Sound\A\" + "Connected.wav"
                            PvStrAliasName(i + 1) = "Connected"
                        End If
                End Select
            ElseIf RadioButtonSelectSoundB.Checked = True Then
                Select Case StrSoundFunction(i)
                    Case "?"
                        PvStrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\B\" + "Question.wav"
                        PvStrAliasName(i) = "Question"
                    Case "-"
                        PvStrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\B\" + "Space.wav"
                        PvStrAliasName(i) = "Space"
                    Case "/"
                        PvStrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\B\" + "Module.wav"
                        PvStrAliasName(i) = "Module"
                    Case "+"
                        PvStrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\B\" + "None.wav"
                        PvStrAliasName(i) = "None"
                        If i = FileIndexCount - 1 Then
                            ReDim Preserve PvStrFilePath(i + 1)
                            ReDim Preserve PvStrAliasName(i + 1)
                            PvStrFilePath(i + 1) = System.Windows.Forms.Application.StartupPath + "\Sound\B\" + "Connected.wav"
                            PvStrAliasName(i + 1) = "Connected"
                        End If
                    Case Else
                        PvStrFilePath(i) = System.Windows.Forms.Application.StartupPath + "\Sound\B\" + StrSoundFunction(i) + ".wav"
                        PvStrAliasName(i) = StrSoundFunction(i)
                        If i = FileIndexCount - 1 Then
                            ReDim Preserve PvStrFilePath(i + 1)
                            ReDim Preserve PvStrAliasName(i + 1)
                            PvStrFilePath(i + 1) = System.Windows.Forms.Application.StartupPath + "\Sound\B\" + "Connected.wav"
                            PvStrAliasName(i + 1) = "Connected"
                        End If
                End Select
            End If
        Next 'End.

        ' PvBlSoundStatus keeps TimerSoundPlay_Tick from also playing this queue.
        PvBlSoundStatus = True
        TimerPlaySound.Enabled = True
        TimerSepWord.Enabled = False
#End Region

    End Sub

    ''' <summary>
    ''' Plays one file per enable. With no current file it starts at entry 0; otherwise it plays the
    ''' file TimerSoundStatus named. The file is opened, its volume set and play started, then the
    ''' status timer is enabled and this timer disabled.
    ''' </summary>
    Private Sub TimerPlaySound_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPlaySound.Tick
        Dim PvIntCountPlayNumber As Integer
        If PvStrPlayFilePath = "" And PvStrPlayAliasName = "" Then
            Dim CallRelayCount As Integer
            Dim NumPvLoopCount As Integer
            ' The author-picture timer starts when the first queued character is flagged, that is,
            ' when the first announced station starts with SP_ACTION_CALLSIGN; the reset paths
            ' stop it again.
            If PvBlSpecialActionCall(0) = True Then
                TimerAuthorPicture.Enabled = True
                PvIntCountPlayNumber += 1
            End If
            PvStrPlayFilePath = PvStrFilePath(0)
            PvStrPlayAliasName = PvStrAliasName(0)
            Dim mciCommand As String
            'Sound initilize begin.
            mciCommand = "open """ & PvStrPlayFilePath & """ alias " & PvStrPlayAliasName & " type mpegvideo"

            ' On a nonzero result the tick returns before disabling this timer, so the same open
            ' is tried again on the next tick.
            If mciSendString(mciCommand, Nothing, 0, 0) = 0 Then

            Else
                Return
            End If

            ' The volume from the track bar is applied to each file before it plays.
            mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, 0)

            'play.
            mciCommand = "play " & PvStrPlayAliasName
            mciSendString(mciCommand, Nothing, 0, 0)
            TimerSoundStatus.Enabled = True
            ' "Question" begins each station's announcement; at that moment the flagged rows get
            ' the pic_new image in column 0.
            If PvStrPlayAliasName = "Question" Then
                ' Count - 1 is the highest index, since slot 0 of the flags is unused.
                CallRelayCount = PvBlBLinkDvStation.Count - 1
                For NumPvLoopCount = 1 To CallRelayCount
                    If PvBlBLinkDvStation(NumPvLoopCount) = True Then
                        DataGridViewLoginWatcher.Rows(NumPvLoopCount - 1).Cells(0).Value = My.Resources.pic_new
                    End If
                Next
            End If
            TimerPlaySound.Enabled = False

        ElseIf PvStrPlayFilePath <> "" And PvStrPlayAliasName <> "" Then
            Dim CallRelayCount As Integer
            Dim NumPvLoopCount As Integer
            If PvBlSpecialActionCall(PvIntCountPlayNumber) = True Then
                PvIntCountPlayNumber += 1
            End If

            Dim mciCommand As String
            mciCommand = "open """ & PvStrPlayFilePath & """ alias " & PvStrPlayAliasName & " type mpegvideo"

            If mciSendString(mciCommand, Nothing, 0, 0) = 0 Then

            Else
                Return
            End If

            mciSendString("setaudio " & PvStrPlayAliasName & " volume to " & PvDblVolume, Nothing, 0, 0)

            'play.
            mciCommand = "play " & PvStrPlayAliasName
            mciSendString(mciCommand, Nothing, 0, 0)
            TimerSoundStatus.Enabled = True
            If PvStrPlayAliasName = "Question" Then
                CallRelayCount = PvBlBLinkDvStation.Count - 1
                For NumPvLoopCount = 1 To CallRelayCount
                    If PvBlBLinkDvStation(NumPvLoopCount) = True Then
                        DataGridViewLoginWatcher.Rows(NumPvLoopCount - 1).Cells(0).Value = My.Resources.pic_new
                    End If
                Next
            End If
            TimerPlaySound.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Adds the typed name and URL as a new pair. Both texts are required, and each is compared
    ''' with the existing items of its own list.
    ''' </summary>
    Private Sub ButtonAddUrlLists_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddUrlLists.Click
        If ComboBoxXlxName.Text = "" Or ComboBoxUrlLists.Text = "" Then
            MsgBox("URL or Name is Empty.", MsgBoxStyle.Exclamation, "Error")
            ComboBoxXlxName.Focus()
        Else
            Dim IntCountName As Integer
            Dim BlNameCheck As Boolean
            Dim IntCountUrl As Integer
            Dim BlUrlCheck As Boolean

            IntCountName = ComboBoxXlxName.Items.Count
            BlNameCheck = False

            IntCountUrl = ComboBoxUrlLists.Items.Count
            BlUrlCheck = False

            If ComboBoxXlxName.Text <> "" And ComboBoxUrlLists.Text <> "" Then
                For i As Integer = 0 To IntCountName - 1
                    If ComboBoxXlxName.Text = ComboBoxXlxName.Items(i) Then
                        BlNameCheck = True
                    End If
                Next

                For j As Integer = 0 To IntCountUrl - 1
                    If ComboBoxUrlLists.Text = ComboBoxUrlLists.Items(j) Then
                        BlUrlCheck = True
                    End If
                Next


                ' A duplicate name ends the add. A duplicate URL only warns, and the pair is still
                ' inserted.
                If BlNameCheck = True Then
                    MsgBox("This is a Duplicate XLX Name.", MsgBoxStyle.Critical, "Error Name...")
                    Exit Sub
                ElseIf BlUrlCheck = True Then
                    MsgBox("This is a Duplicate URL.", MsgBoxStyle.Critical, "Error URL...")
                End If

                If BlNameCheck = False Then
                    ComboBoxXlxName.Items.Insert(0, ComboBoxXlxName.Text)
                End If

                ' The URL is inserted on the name check as well, so both lists always grow
                ' together and stay aligned.
                If BlNameCheck = False Then
                    ComboBoxUrlLists.Items.Insert(0, ComboBoxUrlLists.Text)
                End If
            End If
        End If
    End Sub

    Private Sub ButtonDeleteUrlLists_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDeleteUrlLists.Click
        If ComboBoxXlxName.Text = "" Or ComboBoxUrlLists.Text = "" Then
            MsgBox("URL or Name is Empty.", MsgBoxStyle.Exclamation, "Error")
        Else
            Dim MsgBoxAnswer As MsgBoxResult
            MsgBoxAnswer = MsgBox("Is This URL Delete OK?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Delete URL?")
            If MsgBoxAnswer = MsgBoxResult.Yes Then
                ' The URL is taken before the name is removed, because removing the selected name
                ' may move the selection of both lists.
                Dim ObjSelectedUrl As Object = ComboBoxUrlLists.SelectedItem
                ComboBoxXlxName.Items.Remove(ComboBoxXlxName.SelectedItem)
                ComboBoxUrlLists.Items.Remove(ObjSelectedUrl)

                ' After a removal the first remaining pair is selected; selecting name index 0
                ' also selects URL index 0 through the SelectedIndexChanged handler.
                If ComboBoxXlxName.Items.Count = 0 Then
                    ComboBoxXlxName.Text = ""
                    ComboBoxUrlLists.Text = ""
                ElseIf ComboBoxXlxName.Items.Count = 1 Then
                    ComboBoxXlxName.SelectedIndex = 0
                ElseIf ComboBoxXlxName.Items.Count >= 1 Then
                    ComboBoxXlxName.SelectedIndex = 0
                End If

                If ComboBoxUrlLists.Items.Count = 0 Then
                ElseIf ComboBoxUrlLists.Items.Count = 1 Then
                    ComboBoxUrlLists.SelectedIndex = 0
                ElseIf ComboBoxUrlLists.Items.Count >= 1 Then
                    ComboBoxUrlLists.SelectedIndex = 0
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Alternates two phases while enabled: picture shown with a red status strip for 1000 ms, then
    ''' picture cleared with a red menu strip for 300 ms. The static flag keeps the phase; the reset
    ''' paths in TimerSoundStatus restore both colours.
    ''' </summary>
    Private Sub TimerAuthorPicture_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerAuthorPicture.Tick
        Static BlEasterAuthor As Boolean
        If BlEasterAuthor = False Then
            MenuStrip1.BackColor = Color.WhiteSmoke
            StatusStrip1.BackColor = Color.Red
            Me.BackgroundImage = My.Resources.author
            TimerAuthorPicture.Interval = 1000
            BlEasterAuthor = True
        ElseIf BlEasterAuthor = True Then
            MenuStrip1.BackColor = Color.Red
            StatusStrip1.BackColor = Color.WhiteSmoke
            Me.BackgroundImage = Nothing
            TimerAuthorPicture.Interval = 300
            BlEasterAuthor = False
        End If

    End Sub

    Private Sub TrackBarPlaySound_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarPlaySound.Scroll

    End Sub

    ''' <summary>
    ''' The value is stored for later announcements, saved as VOLUME, and applied at once to the
    ''' welcome test sound. If that alias is not open, the MCI error result is ignored.
    ''' </summary>
    Private Sub TrackBarPlaySound_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBarPlaySound.ValueChanged
        PvDblVolume = TrackBarPlaySound.Value
        mciSendString("setaudio " & SOUND_WELCOME & " volume to " & PvDblVolume, Nothing, 0, 0)
    End Sub

    ''' <summary>
    ''' Acts only while Play is disabled, that is, during a test. An empty status means the sound is
    ''' not open, so it is opened and played. "playing" is left alone. "stopped" closes the alias
    ''' and restores the buttons and this timer.
    ''' </summary>
    Private Sub TimerCheckSound_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCheckSound.Tick
        ' See Sounds which is playing.
        Dim ResultBuf As System.Text.StringBuilder = New StringBuilder
        Dim StrReplace As String
        Dim FilePath As String

        ' If neither sound set is checked, FilePath stays Nothing.
        If RadioButtonSelectSoundA.Checked = True Then
            FilePath = System.Windows.Forms.Application.StartupPath + "\Sound\A\" + "Welcome.wav"
        ElseIf RadioButtonSelectSoundB.Checked = True Then
            FilePath = System.Windows.Forms.Application.StartupPath + "\Sound\B\" + "Welcome.wav"
        End If

        If ButtonSndChkPlay.Enabled = False Then
            mciSendString("status " & SOUND_WELCOME & " mode", ResultBuf, ResultBuf.Capacity, 0)
            StrReplace = Replace(ResultBuf.ToString, vbNullChar, "")
            If StrReplace = "playing" Then
            ElseIf StrReplace = Nothing Then
                Dim Command As String
                'sound play begin.
                Command = "open """ & FilePath & """ alias " & SOUND_WELCOME & " type mpegvideo"

                If mciSendString(Command, Nothing, 0, 0) = 0 Then

                Else
                    Return
                End If
                Command = "setaudio """ & SOUND_WELCOME & """ volume to " & PvDblVolume
                mciSendString(Command, Nothing, 0, 0)

                'play.
                Command = "play " & SOUND_WELCOME
                mciSendString(Command, Nothing, 0, 0)
            ElseIf StrReplace = "stopped" Then
                Dim Command As String
                'sound closed at.
                Command = "close " + SOUND_WELCOME

                mciSendString(Command, Nothing, 0, IntPtr.Zero)
                ButtonSndChkPlay.Enabled = True
                ButtonSndChkStop.Enabled = False
                TimerCheckSound.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The two handlers copy each other's selection so that the name and URL always refer to the
    ''' same pair.
    ''' </summary>
    Private Sub ComboBoxXlxName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxXlxName.SelectedIndexChanged
        If ComboBoxXlxName.Items.Count > 0 Then
            ComboBoxUrlLists.SelectedIndex = ComboBoxXlxName.SelectedIndex
        End If
    End Sub

    Private Sub ComboBoxUrlLists_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxUrlLists.SelectedIndexChanged
        If ComboBoxUrlLists.Items.Count > 0 Then
            ComboBoxXlxName.SelectedIndex = ComboBoxUrlLists.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' A single click shows or closes the context menu at the cursor; before showing, the menu's
    ''' Start and Stop checks are matched to the radio buttons.
    ''' </summary>
    Private Sub NotifyIconDisplayNewCallsign_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIconDisplayNewCallsign.MouseClick
        If ContextMenuStrip1.Visible = False Then
            If RadioButtonLoginWatcherStart.Checked = True Then
                StartSToolStripMenuItem.Checked = True
                StopXToolStripMenuItem.Checked = False
            ElseIf RadioButtonLoginWatcherStop.Checked = True Then
                StartSToolStripMenuItem.Checked = False
                StopXToolStripMenuItem.Checked = True
            End If
            ContextMenuStrip1.Show(Cursor.Position, ToolStripDropDownDirection.AboveLeft)
        ElseIf ContextMenuStrip1.Visible = True Then
            ContextMenuStrip1.Close()
        End If

    End Sub

    Private Sub NotifyIconDisplayNewCallsign_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIconDisplayNewCallsign.MouseDoubleClick
    End Sub

    ''' <summary>
    ''' When the form becomes visible again while the tray icon shows, TimerDisposeTaskIcon hides
    ''' the icon on its next tick.
    ''' </summary>
    Private Sub FormMain_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If NotifyIconDisplayNewCallsign.Visible = True Then
            TimerDisposeTaskIcon.Enabled = True
        End If
    End Sub

    Private Sub TimerDisposeTaskIcon_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerDisposeTaskIcon.Tick
        If NotifyIconDisplayNewCallsign.Visible = True Then
            NotifyIconDisplayNewCallsign.Visible = False
            TimerDisposeTaskIcon.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Shows the form that WndProc hid; VisibleChanged then starts the removal of the tray icon.
    ''' </summary>
    Private Sub OpenWindowWToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenWindowWToolStripMenuItem.Click
        Me.Show()
    End Sub

    ''' <summary>
    ''' Acts only when Stop is checked. Checking the Start radio runs its handler, including the URL
    ''' check; if that check fails, the Stop radio is checked again, but these menu checks stay as
    ''' set here until the next tray click matches them again.
    ''' </summary>
    Private Sub StartSToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartSToolStripMenuItem.Click
        If StopXToolStripMenuItem.Checked = True Then
            StartSToolStripMenuItem.Checked = True
            StopXToolStripMenuItem.Checked = False
            RadioButtonLoginWatcherStart.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Acts only when Start is checked, and runs the Stop radio handler.
    ''' </summary>
    Private Sub StopXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopXToolStripMenuItem.Click
        If StartSToolStripMenuItem.Checked = True Then
            StartSToolStripMenuItem.Checked = False
            StopXToolStripMenuItem.Checked = True
            RadioButtonLoginWatcherStop.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Saves like the other exits, and hides the tray icon explicitly before End ends the process.
    ''' </summary>
    Private Sub EndZToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndZToolStripMenuItem.Click
        PlSaveUrlText()
        PlSaveMainOptions()
        NotifyIconDisplayNewCallsign.Visible = False
        End
    End Sub

    ''' <summary>
    ''' While Stop is checked, every navigation in the embedded browser is cancelled, including the
    ''' one the Stop handler requests.
    ''' </summary>
    Private Sub WebBrowserLoginWatcher_Navigating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowserLoginWatcher.Navigating
        If RadioButtonLoginWatcherStop.Checked = True Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Each tick takes one from the minutes control. On reaching 0 it checks Stop, which puts back
    ''' the starting minutes; for example, 3 goes to 2, 1 and 0, then Stop shows 3 again.
    ''' </summary>
    Private Sub TimerCountPastStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerCountPastStart.Tick
        Dim IntPvMinutesCount As Integer = NumericUpDownLastMinutes.Value
        If IntPvMinutesCount > 0 Then
            IntPvMinutesCount = IntPvMinutesCount - 1
            NumericUpDownLastMinutes.Value = IntPvMinutesCount
            If IntPvMinutesCount = 0 Then
                NumericUpDownLastMinutes.Value = IntPvMinutesCount
                RadioButtonLoginWatcherStop.Checked = True
            End If
        End If
    End Sub

    Private Sub NumericUpDownLastMinutes_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDownLastMinutes.ValueChanged

    End Sub

    Private Sub StatusStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked

    End Sub
End Class
