Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Threading
Imports Client_Application

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

'Starts the program as My.Application starts it, on a thread of its own, with the feed service
'stand-in from stubs/ serving its web calls through the proxy, and answers the modal windows it opens.
Module Ui
    Public Main As MDIMain
    'Caption and text of each message box answered, and the answer given
    Public ReadOnly Said As New List(Of String)
    Public Reply As DialogResult
    'Sets the open colour or font dialog's value before it is closed
    Public Pick As Action
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "feed-" & Process.GetCurrentProcess().Id)
    Public Port As Integer
    Private program As Thread
    Private ReadOnly answered As New HashSet(Of Form)

    'A fresh start of the program, with the files and globals of a new machine but for the settings given
    Sub Start(Optional ByVal settings As String = Nothing)
        If Main IsNot Nothing AndAlso Not Main.IsDisposed Then Run(Sub() Main.Close())
        If program IsNot Nothing Then program.Join(10000)
        If Port = 0 Then StartFeed()
        For Each name In {"Settings.txt", "RowSettings.txt", "CostSettings.txt"}
            File.Delete(Beside(name))
        Next
        If settings IsNot Nothing Then File.WriteAllText(Beside("Settings.txt"), settings)
        For Each field In GetType(modGlobal).GetFields()
            field.SetValue(Nothing, If(field.FieldType.IsArray, Array.CreateInstance(GetType(String), 501), Nothing))
        Next
        File.WriteAllText(Feed("users.txt"), "demo,p&ss+1,True" & vbLf & "viewer,pass2,False" & vbLf)
        Rates("GOLD,100,101,100.5,102,99", "SILVER,50,51,50.5,52,49", "ZINC,10,11,10.5,12,9")
        File.WriteAllText(Feed("alerts.txt"), "demo,Welcome" & vbLf)
        Directory.CreateDirectory(Feed("Excel"))
        File.Delete(Feed("Excel/Sheet1.csv"))
        Said.Clear()
        Reply = DialogResult.OK
        Pick = Nothing
        Dim before = Main
        program = New Thread(Sub() GetType(MDIMain).Assembly.EntryPoint.Invoke(Nothing, {New String() {}}))
        program.SetApartmentState(ApartmentState.STA)
        program.IsBackground = True
        program.Start()
        For wait = 1 To 300
            Thread.Sleep(100)
            Main = Application.OpenForms.OfType(Of MDIMain)().FirstOrDefault(Function(f) f IsNot before AndAlso f.IsHandleCreated)
            If Main IsNot Nothing Then Return
        Next
        Throw New TimeoutException("The main window did not open")
    End Sub

    Private Sub StartFeed()
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Port = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim server As New Thread(Sub() Assembly.Load("FeedServer").EntryPoint.Invoke(Nothing, {New String() {Port.ToString()}}))
        server.IsBackground = True
        server.Start()
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & Port)
        Thread.Sleep(500)
    End Sub

    Function Beside(ByVal name As String) As String
        Return Path.Combine(Application.StartupPath, name)
    End Function

    Function Feed(ByVal name As String) As String
        Return Path.Combine(Folder, name)
    End Function

    'The feed's rates.txt: the column names, then the lines given
    Sub Rates(ByVal ParamArray lines As String())
        File.WriteAllText(Feed("rates.txt"), "Item,Bid,Ask,LTP,High,Low" & vbLf & String.Join(vbLf, lines) & vbLf)
    End Sub

    'Runs the action on the program's thread, answering the modal windows it opens until it returns
    Sub Run(ByVal action As Action)
        Dim done = Main.BeginInvoke(action)
        Dim limit = Now.AddSeconds(30)
        Do Until done.AsyncWaitHandle.WaitOne(50)
            If Now > limit Then Throw New TimeoutException("The program did not return")
            Answer()
        Loop
        Main.EndInvoke(done)
    End Sub

    Function Ask(Of T)(ByVal value As Func(Of T)) As T
        Return CType(Main.Invoke(value), T)
    End Function

    'Lets the program run, answering its modal windows, until the condition holds or the time is up
    Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim limit = Now.AddSeconds(seconds)
        Do
            Answer()
            If Main.IsDisposed Then Return False
            If Ask(condition) Then Return True
            Thread.Sleep(100)
        Loop Until Now > limit
        Return False
    End Function

    'Answers each modal window as it opens, from a timer tick of the program's thread: that message,
    'unlike an Invoke, makes the window's own message loop look at its answer.
    Private Sub Answer()
        Try
            Main.Invoke(Sub()
                            For Each open In Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Modal AndAlso answered.Add(f)).ToList()
                                Dim later As New Windows.Forms.Timer With {.Interval = 10, .Enabled = True}
                                AddHandler later.Tick, Sub()
                                                           later.Dispose()
                                                           Dim text = open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                                           If text Is Nothing Then
                                                               If Pick IsNot Nothing Then Pick()
                                                               Buttons(open).First(Function(b) b.Text = "OK").PerformClick()
                                                               answered.Remove(open)
                                                           Else
                                                               Said.Add(open.Text & ": " & CStr(text.GetValue(open)))
                                                               open.DialogResult = Reply
                                                           End If
                                                       End Sub
                            Next
                        End Sub)
        Catch ex As Exception When Main.IsDisposed
        End Try
    End Sub

    Private Function Buttons(ByVal parent As Control) As IEnumerable(Of Button)
        Return parent.Controls.OfType(Of Button)().Concat(parent.Controls.Cast(Of Control)().SelectMany(AddressOf Buttons))
    End Function

    'File > Connect, filled in and sent to the feed service stand-in
    Sub Connect(Optional ByVal user As String = "demo", Optional ByVal password As String = "p&ss+1")
        Run(Sub() Main.mnuconnect.PerformClick())
        Run(Sub()
                Login.txtuser.Text = user
                Login.txtpass.Text = password
                Login.txtserver.Text = "127.0.0.1:" & Port
                Login.cmdlogin.PerformClick()
            End Sub)
    End Sub

    'The same user logging in from another address, 127.0.0.2
    Sub LogInElsewhere()
        Dim other = CType(WebRequest.Create("http://127.0.0.2:" & Port & "/live/M/Login.aspx?username=demo&password=p%26ss%2B1"), HttpWebRequest)
        other.ServicePoint.BindIPEndPointDelegate = Function(point, remote, retries) New IPEndPoint(IPAddress.Parse("127.0.0.2"), 0)
        other.GetResponse().Close()
    End Sub

    'Logs in and opens View > MarketWatch; without live, its timer is stopped and Tick refreshes it
    Sub OpenMarketWatch(Optional ByVal live As Boolean = False)
        Connect()
        Run(Sub()
                Main.mnumarketwatch.PerformClick()
                MarketWatch.Timer1.Enabled = live
            End Sub)
    End Sub

    'One tick of the market watch's timer
    Sub Tick()
        Run(Sub() GetType(frmMarketWatch).GetMethod("Timer1_Tick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(MarketWatch, {Nothing, EventArgs.Empty}))
    End Sub

    'The scripts the grid shows, in order
    Function Scripts() As String
        Return Ask(Function() String.Join(" ", MarketWatch.dgvmarket.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(0).Value)))
    End Function

    'A grid cell's value and colours, as "value back/fore"
    Function Cell(ByVal row As Integer, ByVal column As Integer) As String
        Return Ask(Function()
                       Dim c = MarketWatch.dgvmarket.Rows(row).Cells(column)
                       Return CStr(c.Value) & " " & c.Style.BackColor.Name & "/" & c.Style.ForeColor.Name
                   End Function)
    End Function
End Module
