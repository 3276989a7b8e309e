Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Serves the dashboard stand-in page (stubs/dashboard/index.php) on 127.0.0.1, reloading itself
''' every second, and counts the requests.
''' </summary>
Class DashboardServer

    ''' <summary>
    ''' Changing the meta refresh content from 5 to 1 makes the served page ask for a reload every
    ''' second. Page is public so a test can replace it before the first request.
    ''' </summary>
    Public Page As String = IO.File.ReadAllText(ProgramFile("dashboard.html")).Replace("content=""5""", "content=""1""")
    Public Requests As Integer
    Public ReadOnly Url As String
    Private ReadOnly Listener As New HttpListener

    Sub New()
        ' Binding to port 0 lets the OS pick a free port, which is read back and then released for
        ' the HttpListener to claim.
        Dim FreePort As New TcpListener(IPAddress.Loopback, 0)
        FreePort.Start()
        Dim Port As Integer = CType(FreePort.LocalEndpoint, IPEndPoint).Port
        FreePort.Stop()
        Url = "http://127.0.0.1:" & Port & "/index.php?show=repeaters"
        Listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Listener.Start()
        Listener.BeginGetContext(AddressOf Answer, Nothing)
    End Sub

    Private Sub Answer(ByVal Result As IAsyncResult)
        Dim Context As HttpListenerContext = Listener.EndGetContext(Result)
        ' Interlocked, because Answer runs on HttpListener's callback threads while tests read
        ' Requests from the UI thread.
        Interlocked.Increment(Requests)
        Dim Bytes() As Byte = Text.Encoding.UTF8.GetBytes(Page)
        Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
        Context.Response.Close()
        ' Re-arming after each response keeps requests served one at a time; without it only the
        ' first request would ever be answered.
        Listener.BeginGetContext(AddressOf Answer, Nothing)
    End Sub

    ''' <summary>
    ''' A login: a station's row below the last one.
    ''' </summary>
    Sub AddStation(ByVal Number As Integer, ByVal CallSign As String, ByVal LinkedModule As String)
        ' Inserting before the table's closing tag makes the new row the last one.
        Page = Page.Replace("</table>", String.Format("<tr><td align=""center"">{0}</td><td></td><td>{1}</td><td>DV</td><td>16.12.2026 10:00</td><td>00:00 h</td><td>DExtra</td><td>{2}</td><td>*.*.*.{0}</td></tr>" & vbLf & "</table>", Number, CallSign, LinkedModule))
    End Sub

End Class
