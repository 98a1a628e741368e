'Stand-in for the market-rate web service that the program calls: Login, Logout, Alerts/GetAllAlerts,
'ExcelEnable and ViewInfo. It answers for any host name on one port (8080, or its argument), so the
'program reaches it through the http_proxy setting. It serves from the data files users.txt, rates.txt
'and alerts.txt in its working folder, read again on every request.
Imports System.IO
Imports System.Net

Module FeedServer
    'The address each logged-in user logged in from
    Private ReadOnly sessions As New Dictionary(Of String, IPAddress)
    'The values each user was last sent, by script and column
    Private ReadOnly sent As New Dictionary(Of String, Dictionary(Of String, String))
    'How many of each user's alerts were sent
    Private ReadOnly alertsSent As New Dictionary(Of String, Integer)

    Sub Main(ByVal args As String())
        Dim port = If(args.Length > 0, args(0), "8080")
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://*:" & port & "/")
        listener.Start()
        Console.WriteLine("Feed service stand-in on port " & port)
        Do
            Dim context = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim user = If(context.Request.QueryString("username"), "")
        Dim password = context.Request.QueryString("password")
        Dim caller = context.Request.RemoteEndPoint.Address
        Dim body = ""
        Select Case Path.GetFileName(context.Request.Url.AbsolutePath).ToLowerInvariant()
            Case "login.aspx"
                If Account(user, password) Is Nothing Then
                    body = "Invalid user name or password."
                Else
                    sessions(user) = caller
                    sent(user) = New Dictionary(Of String, String)
                    alertsSent(user) = AlertsOf(user).Count
                    body = "True"
                End If
            Case "logout.aspx"
                If Account(user, password) IsNot Nothing Then sessions.Remove(user)
                body = "True"
            Case "getallalerts.aspx"
                body = If(Account(user, password) Is Nothing, "Invalid user name or password.", String.Join("<br />", AlertsOf(user)))
            Case "excelenable.aspx"
                Dim fields = Account(user, password)
                body = If(fields IsNot Nothing AndAlso fields(2) = "True", "True", "False")
            Case "viewinfo.aspx"
                Dim from As IPAddress = Nothing
                If Not sessions.TryGetValue(user, from) Then
                    context.Response.AddHeader("Data", "You are not logged in.")
                ElseIf Not from.Equals(caller) Then
                    context.Response.AddHeader("Data", "You are logged in from another address.")
                Else
                    context.Response.AddHeader("Data", Rates(sent(user)))
                    Dim alerts = AlertsOf(user)
                    body = String.Join("; ", alerts.Skip(alertsSent(user)))
                    alertsSent(user) = alerts.Count
                End If
            Case Else
                context.Response.StatusCode = 404
        End Select
        Dim bytes = Text.Encoding.UTF8.GetBytes(body)
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub

    'The user's line of users.txt (name, password, Excel allowed), where the password fits
    Private Function Account(ByVal user As String, ByVal password As String) As String()
        Return Rows("users.txt").FirstOrDefault(Function(f) f(0) = user AndAlso f(1) = password)
    End Function

    Private Function AlertsOf(ByVal user As String) As List(Of String)
        Return Rows("alerts.txt", 2).Where(Function(f) f(0) = user).Select(Function(f) f(1)).ToList()
    End Function

    'The Data header: the date and time, the column names, then each script's values, each with its
    'status against what the user was last sent: 0 up, 1 down, 2 unchanged.
    Private Function Rates(ByVal last As Dictionary(Of String, String)) As String
        Dim table = Rows("rates.txt")
        Dim lines As New List(Of String) From {Now.ToString("yyyy-MM-dd HH:mm:ss")}
        lines.Add(table(0)(0) & "," & String.Concat(table(0).Skip(1).Select(Function(name) name & ",0,")))
        For Each fields In table.Skip(1)
            Dim line = fields(0) & ","
            For c = 1 To fields.Length - 1
                Dim key = fields(0) & "," & c
                Dim status = 2
                If last.ContainsKey(key) Then
                    status = If(Val(fields(c)) > Val(last(key)), 0, If(Val(fields(c)) < Val(last(key)), 1, 2))
                End If
                last(key) = fields(c)
                line &= fields(c) & "," & status & ","
            Next
            lines.Add(line)
        Next
        Return String.Join("<br />", lines) & "<br />"
    End Function

    'The lines of a data file that are not blank, split into trimmed fields
    Private Function Rows(ByVal file As String, Optional ByVal count As Integer = -1) As List(Of String())
        Return IO.File.ReadAllLines(file).Where(Function(l) l.Trim() <> "").
            Select(Function(l) l.Split({","c}, If(count > 0, count, Integer.MaxValue)).Select(Function(f) f.Trim()).ToArray()).ToList()
    End Function
End Module
