Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs FormMain as the program does, in a process started from the program's own folder, and
''' answers its modal windows.
''' </summary>
Module FormDriver

    ''' <summary>
    ''' The folder of the program and of these tests: Sound, libwinmm.so, url.ini and settings.ini.
    ''' </summary>
    ReadOnly ProgramFolder As String = Path.GetDirectoryName(GetType(FormDriver).Assembly.Location)

    ''' <summary>
    ''' Runs one test inside a process started from the program's folder, as the program is, and
    ''' ends the process with the windows and timers the test left.
    ''' </summary>
    Sub Main(ByVal Args() As String)
        Try
            Dim Test As Object = Activator.CreateInstance(Type.GetType(Args(0)))
            Test.GetType().GetMethod(Args(1)).Invoke(Test, Nothing)
            Environment.Exit(0)
        Catch ex As Reflection.TargetInvocationException
            Console.WriteLine(ex.InnerException.ToString())
            Environment.Exit(1)
        End Try
    End Sub

    ''' <summary>
    ''' Application.StartupPath is the folder of the process's own exe, so the calling test runs
    ''' again in "mono xlxdashboardwatcher01900.Tests.exe". Returns True with that run's output
    ''' (the winmm stand-in's lines among it) after it has passed, and False inside it.
    ''' </summary>
    Function RunAsProgram(ByVal Test As Object, Optional ByRef Log As String = Nothing, <CallerMemberName> Optional ByVal Name As String = "") As Boolean
        If Application.StartupPath = ProgramFolder Then
            Return False
        End If
        Dim Output As New Text.StringBuilder
        Dim Receive As DataReceivedEventHandler =
            Sub(s, e)
                SyncLock Output
                    Output.AppendLine(e.Data)
                End SyncLock
            End Sub
        Dim Start As New ProcessStartInfo("mono", String.Format("--debug ""{0}"" {1} {2}", GetType(FormDriver).Assembly.Location, Test.GetType().FullName, Name)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = ProgramFolder}
        Using Program As New Process With {.StartInfo = Start}
            AddHandler Program.OutputDataReceived, Receive
            AddHandler Program.ErrorDataReceived, Receive
            Program.Start()
            Program.BeginOutputReadLine()
            Program.BeginErrorReadLine()
            If Not Program.WaitForExit(120000) Then
                Program.Kill()
            End If
            Program.WaitForExit()
            Log = Output.ToString()
            Assert.True(Program.ExitCode = 0, Log)
        End Using
        Return True
    End Function

    ''' <summary>
    ''' Creates FormMain with the given url.ini and settings.ini (Nothing leaves the file out) and
    ''' shows it, so FormMain_Load runs.
    ''' </summary>
    Function StartFormMain(Optional ByVal UrlIni As String = Nothing, Optional ByVal SettingsIni As String = Nothing) As FormMain
        PutIniFile("url.ini", UrlIni)
        PutIniFile("settings.ini", SettingsIni)
        Dim Form As New FormMain
        Form.Show()
        Application.DoEvents()
        Return Form
    End Function

    Function ProgramFile(ByVal Name As String) As String
        Return Path.Combine(ProgramFolder, Name)
    End Function

    Private Sub PutIniFile(ByVal Name As String, ByVal Text As String)
        If Text Is Nothing Then
            File.Delete(ProgramFile(Name))
        Else
            File.WriteAllText(ProgramFile(Name), Text)
        End If
    End Sub

    ''' <summary>
    ''' Pumps the form's messages until the condition holds or the seconds have passed.
    ''' </summary>
    Function WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Double = 10) As Boolean
        Dim Limit As DateTime = DateTime.Now.AddSeconds(Seconds)
        Do Until Condition()
            If DateTime.Now > Limit Then
                Return False
            End If
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Runs the action; each modal window that opens meanwhile is handed to the handler, which
    ''' must close it.
    ''' </summary>
    Sub WhileModal(ByVal Action As Action, ByVal Handler As Action(Of Form))
        Dim Handled As New List(Of Form)
        Dim TimerModal As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler TimerModal.Tick,
            Sub()
                For Each Shown As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Shown.Modal AndAlso Not Handled.Contains(Shown) Then
                        Handled.Add(Shown)
                        Handler(Shown)
                    End If
                Next
            End Sub
        TimerModal.Start()
        Try
            Action()
        Finally
            TimerModal.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the action, answers each message box with the result and returns their texts.
    ''' </summary>
    Function AnswerMsgBox(ByVal Action As Action, Optional ByVal Result As DialogResult = DialogResult.OK) As List(Of String)
        Dim Texts As New List(Of String)
        WhileModal(Action,
            Sub(Box As Form)
                Texts.Add(MessageText(Box))
                Box.DialogResult = Result
            End Sub)
        Return Texts
    End Function

    Private Function MessageText(ByVal Box As Form) As String
        Dim Field = Box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(Field Is Nothing, Box.Text, CStr(Field.GetValue(Box)))
    End Function

End Module
