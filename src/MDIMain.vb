#Region "Imports"
Imports NDde
Imports NDde.Client
Imports NDde.Server
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Windows.Forms
#End Region 'Imports 

''' <summary>
''' Main MDI window: it loads display settings from a Settings.txt file next to the application,
''' keeps the date and time in the status strip current, and opens each child or tool form through
''' its menus. The colour, font and column menus change the market-watch grid and the shared
''' settings values, and each one then calls SaveToFile so the file always mirrors the latest
''' choice. Exit stores the login details in the per-user registry, saves settings and sends a
''' logout request. The column chooser is a two-step flow: mnucolumns_Click fills Panel1's
''' checklist, and OK_Click applies the ticked columns.
''' </summary>
Public Class MDIMain

#Region "Global Declaration"
    ''' <summary>
    ''' Request and response objects are fields, so the exit and alerts handlers reuse the same pair
    ''' rather than creating locals.
    ''' </summary>
    Dim request As WebRequest
    Dim response As HttpWebResponse
    Dim urlstr As String
    Dim newurlstr As String
    ''' <summary>
    ''' Records which list Panel1 is showing; OK_Click only applies column visibility when this
    ''' equals "Columns".
    ''' </summary>
    Dim ColRow As String
    ''' <summary>
    ''' Scratch line buffer shared by the load and save routines for each serialized setting.
    ''' </summary>
    Dim s1 As String
    Dim answer As String
    Dim sr As StreamReader
    Dim st As Stream
    Dim i As Integer
    ''' <summary>
    ''' Loop variable for CheckedIndices in OK_Click; it is typed Object because that collection
    ''' yields boxed indices.
    ''' </summary>
    Dim o As Object
    ''' <summary>
    ''' Converter reused for Font and Color text; each routine reassigns it before reading or
    ''' writing that type.
    ''' </summary>
    Dim tc As System.ComponentModel.TypeConverter
#End Region 'Global Declaration

#Region "Event Handler"
    Private Sub MDIMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ScreenW = Windows.Forms.Screen.PrimaryScreen.Bounds.Width
            ScreenH = Windows.Forms.Screen.PrimaryScreen.Bounds.Height
            ViewMenu.Enabled = False
            SettingsMenu.Enabled = False
            Panel1.Hide()
            ' The settings file is resolved against AppPath, so this folder decides which
            ' Settings.txt is read and written.
            AppPath = Application.StartupPath
            ' Start 1 and count -1 remove every "\bin\debug" regardless of case, so a debug run
            ' uses the same folder as the project.
            AppPath = Replace(AppPath, "\bin\debug", "", 1, -1, CompareMethod.Text)
            RestoreFromFile()
            ' Status strip slots 4 and 5 hold the date and time; Timer1_Tick rewrites the same two
            ' slots.
            StatusStrip.Items(4).Text = "Date---" & Now.ToShortDateString()
            StatusStrip.Items(5).Text = "Time---" & Now.ToLongTimeString() 'Showing Current Time & Date
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, , "Error in Main Load")
        End Try
    End Sub

    Public Sub RestoreFromFile()

        Try
            ' Line order in the file is font, fore colour, back colour, high, low, fore-high,
            ' fore-low, then the column list; it must match SaveToFile.
            Dim obj As System.IO.FileInfo = New System.IO.FileInfo(AppPath & "\Settings.txt")
            If obj.Exists = True Then
                Using sr As New StreamReader(AppPath & "\Settings.txt")
                s1 = sr.ReadLine()
                ' ReadLine returns Nothing at end of file, and in VB Nothing equals "", so a short
                ' or truncated file falls back to the default for each missing line.
                If (s1 <> "") Then
                    tc = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Font))
                    MWFont = CType(tc.ConvertFrom(s1), Font)
                Else
                    MWFont = New Font("Verdana", 12, FontStyle.Regular)
                End If

                ' One Color converter serves all six colour lines that follow.
                tc = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Color))
                s1 = sr.ReadLine()
                If (s1 <> "") Then
                    MWFColor = CType(tc.ConvertFrom(s1), Color)
                Else
                    MWFColor = Color.Black
                End If


                s1 = sr.ReadLine()
                If (s1 <> "") Then
                    MWBColor = CType(tc.ConvertFrom(s1), Color)
                Else
                    MWBColor = Color.White
                End If


                s1 = sr.ReadLine()
                If (s1 <> "") Then
                    HighColor = CType(tc.ConvertFrom(s1), Color)
                Else
                    HighColor = Color.Green
                End If


                s1 = sr.ReadLine()
                If (s1 <> "") Then
                    LowColor = CType(tc.ConvertFrom(s1), Color)
                Else
                    LowColor = Color.Red
                End If

                s1 = sr.ReadLine()
                If (s1 <> "") Then
                    ForeHigh = CType(tc.ConvertFrom(s1), Color)
                Else
                    ForeHigh = Color.White
                End If


                s1 = sr.ReadLine()
                If (s1 <> "") Then
                    ForeLow = CType(tc.ConvertFrom(s1), Color)
                Else
                    ForeLow = Color.White
                End If


                ' The column list is kept in its saved quoted, comma-separated form; Nothing here
                ' means the file had no eighth line.
                StrCol = sr.ReadLine
                sr.Close()
                End Using

            Else
                ' Defaults when no file exists differ from the per-line fallbacks above: here fore
                ' is White on Black, whereas an empty line gives Black text and a White
                ' background.
                MWFont = New Font("Verdana", 12, FontStyle.Regular)
                MWFColor = Color.White
                MWBColor = Color.Black
                HighColor = Color.Green
                LowColor = Color.Red
                ForeHigh = Color.White
                ForeLow = Color.White
            End If

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, , "Error in Restore Setting")

        End Try
    End Sub


    Public Sub SaveToFile()
        Try
            ' StreamWriter replaces the whole file, so every setting is written on each save in
            ' the order RestoreFromFile expects.
            Dim sw As New StreamWriter(AppPath & "\Settings.txt")

            tc = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Font))
            s1 = tc.ConvertToString(MWFont)
            sw.WriteLine(s1)

            tc = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Color))
            s1 = tc.ConvertToString(MWFColor)
            sw.WriteLine(s1)

            s1 = tc.ConvertToString(MWBColor)
            sw.WriteLine(s1)

            s1 = tc.ConvertToString(HighColor)
            sw.WriteLine(s1)

            s1 = tc.ConvertToString(LowColor)
            sw.WriteLine(s1)

            s1 = tc.ConvertToString(ForeHigh)
            sw.WriteLine(s1)

            s1 = tc.ConvertToString(ForeLow)
            sw.WriteLine(s1)

            ' StrCol is written verbatim and may be an empty line when no columns were ticked.
            sw.WriteLine(StrCol)


            sw.Close()

        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, , "Error in Save Setting")
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'Showing Current Time & Date
        StatusStrip.Items(4).Text = "Date---" & Now.ToShortDateString()
        StatusStrip.Items(5).Text = "Time---" & Now.ToLongTimeString()
    End Sub

    Private Sub mnuconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuconnect.Click
        ' Reuse the open login form if it still exists and has not been closed; a disposed form
        ' cannot be shown again, so a new one is built. The other menu handlers below follow the
        ' same pattern.
        If Not IsNothing(Login) Then
            If Not Login.IsDisposed Then
                Login.Show()
                Login.BringToFront()
            Else
                Login = New frmLogin
                Login.Show()
            End If
        Else
            Login = New frmLogin
            Login.Show()
        End If
    End Sub

    Private Sub mnuexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuexit.Click

        Try
            ' Answering No leaves the application running with nothing saved.
            If MessageBox.Show("Are You Sure Want To Quit From This Application ?", "Ralridor SMS Live", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
            If LoggedIn = True Then
                Application.UserAppDataRegistry.SetValue("User", UName)
                ' The password is encrypted with DPAPI for the current Windows user before it goes
                ' into the registry, so only that user account can decrypt it.
                Application.UserAppDataRegistry.SetValue("Pass", ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(PWord), Nothing, DataProtectionScope.CurrentUser))
                Application.UserAppDataRegistry.SetValue("ServerIP", ServerIP)
                ' Settings are saved, and the logout is sent, only for a logged-in session.
                SaveToFile()
                urlstr = "http://service.example/live/M/Logout.aspx"
                ' Both values are escaped so spaces or '&' in a name or password cannot split the
                ' query string.
                newurlstr = urlstr & "?username=" & Uri.EscapeDataString(UName) & "&password=" & Uri.EscapeDataString(PWord)
                'Create the request object of the URL created by the user
                request = HttpWebRequest.Create(newurlstr)
                'Obtain the response stream back
                response = request.GetResponse()
            End If
            ' A shutdown is requested several ways in a row: application exit, thread exit, then
            ' closing this form.
            Application.Exit()
            Application.ExitThread()
            Me.Close()
            Application.Exit()
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, , "Error in Exit")
        End Try
    End Sub

    Private Sub mnuaboutus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuaboutus.Click
        If Not IsNothing(AbtUs) Then
            If Not AbtUs.IsDisposed Then
                AbtUs.Show()
                AbtUs.BringToFront()
            Else
                AbtUs = New frmAboutUs
                AbtUs.Show()
            End If
        Else
            AbtUs = New frmAboutUs
            AbtUs.Show()
        End If
    End Sub

    Private Sub mnumarketwatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnumarketwatch.Click
        If Not IsNothing(MarketWatch) Then
            If Not MarketWatch.IsDisposed Then
                MarketWatch.Show()
                MarketWatch.BringToFront()
            Else
                MarketWatch = New frmMarketWatch
                ' Only the market watch is made an MDI child; the other forms opened from these
                ' menus are shown as separate top-level windows.
                MarketWatch.MdiParent = Me
                MarketWatch.Show()
            End If
        Else
            MarketWatch = New frmMarketWatch
            MarketWatch.MdiParent = Me
            MarketWatch.Show()
        End If
        ' Whether reused or new, the window is maximized and sized to the primary screen measured
        ' at load.
        MarketWatch.WindowState = FormWindowState.Maximized
        MarketWatch.Width = ScreenW
        MarketWatch.Height = ScreenH
    End Sub
    Private Sub mnuforecolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuforecolor.Click
        ' The dialog is seeded with this form's colour, and the chosen colour goes to both the
        ' grid rows and this form.
        ColorDialog1.Color = Me.ForeColor
        ColorDialog1.ShowDialog()
        MarketWatch.dgvmarket.RowsDefaultCellStyle.ForeColor = ColorDialog1.Color
        MWFColor = ColorDialog1.Color
        Me.ForeColor = ColorDialog1.Color
        SaveToFile()
    End Sub
    Private Sub mnubackcolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubackcolor.Click

        ColorDialog1.Color = Me.BackColor
        ColorDialog1.ShowDialog()
        MarketWatch.dgvmarket.RowsDefaultCellStyle.BackColor = ColorDialog1.Color
        MWBColor = ColorDialog1.Color
        Me.BackColor = ColorDialog1.Color
        SaveToFile()

    End Sub
    Private Sub mnuhigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuhigh.Click

        ' High and low colours are only stored and saved here; they are not applied to the grid in
        ' this form.
        ColorDialog1.Color = HighColor
        ColorDialog1.ShowDialog()
        HighColor = ColorDialog1.Color
        SaveToFile()
    End Sub

    Private Sub mnulow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnulow.Click
        ColorDialog1.Color = LowColor
        ColorDialog1.ShowDialog()
        LowColor = ColorDialog1.Color
        SaveToFile()
    End Sub

    Private Sub mnufont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnufont.Click
        FontDialog1.Font = MWFont
        FontDialog1.ShowDialog()
        ' The font is applied to the grid, then row height is derived from it.
        MarketWatch.dgvmarket.Font = FontDialog1.Font
        MWFont = FontDialog1.Font
        ' Above 20 points the row height is the size plus 45%: for 24, 24 + 24*45/100 = 34.8, and
        ' CInt rounds it to 35. Smaller fonts use a fixed height of 22.
        If MarketWatch.dgvmarket.Font.Size > 20 Then
            Dim d As Integer
            Dim size As Double
            d = CInt(MarketWatch.dgvmarket.Font.Size)
            size = d + (d * 45 / 100)
            MarketWatch.dgvmarket.RowTemplate.Height = CInt(size)
        Else
            MarketWatch.dgvmarket.RowTemplate.Height = 22
        End If
        SaveToFile()
    End Sub

    Private Sub mnucolumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnucolumns.Click
        Panel1.Show()
        Label1.Text = "Columns"
        ColRow = "Columns"
        ' StrCol is cleared so OK_Click builds the list afresh from the current ticks.
        StrCol = ""
        chklst1.Items.Clear()
        For i = 0 To MarketWatch.dgvmarket.Columns.Count - 1 Step 1

            ' Each grid header is listed already ticked, so OK with no changes keeps every column
            ' visible.
            chklst1.Items.Add(MarketWatch.dgvmarket.Columns(i).HeaderText, True)
        Next

    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdok1.Click
        If ColRow = "Columns" Then
            ' Each name is wrapped in single quotes, for example 'Bid','Ask', so the later
            ' Contains test matches whole headers only, and "Bid" cannot match inside "BidQty".
            For Each o In chklst1.CheckedIndices
                If StrCol = "" Then
                    StrCol = "'" & chklst1.Items(o) & "'"
                Else
                    StrCol = StrCol & "," & "'" & chklst1.Items(o) & "'"
                End If
            Next
            ' With nothing ticked StrCol stays empty and the grid is left unchanged, although the
            ' empty list is still saved.
            If (StrCol <> vbNullString) Then
                ' All columns are hidden first, then only those named in StrCol are shown again.
                For i = 0 To MarketWatch.dgvmarket.Columns.Count - 1 Step 1
                    MarketWatch.dgvmarket.Columns(i).Visible = False
                Next

                For i = 0 To MarketWatch.dgvmarket.Columns.Count - 1 Step 1

                    If (StrCol.Contains("'" & MarketWatch.dgvmarket.Columns(i).HeaderText & "'")) Then

                        MarketWatch.dgvmarket.Columns(i).Visible = True
                    End If
                Next

            End If
        End If

        ' Reached also when the panel was not opened for columns; then it only hides and saves.
        Panel1.Hide()
        SaveToFile()
    End Sub

    Private Sub mnurows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnurows.Click
        If Not IsNothing(RSetting) Then
            If Not RSetting.IsDisposed Then
                RSetting.Show()
                RSetting.BringToFront()
            Else
                RSetting = New frmRowSetting
                RSetting.Show()
            End If
        Else
            RSetting = New frmRowSetting
            RSetting.Show()
        End If
    End Sub

    Private Sub mnuforehigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuforehigh.Click
        ColorDialog1.Color = ForeHigh
        ColorDialog1.ShowDialog()
        ForeHigh = ColorDialog1.Color
        SaveToFile()
    End Sub

    Private Sub mnuforelow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuforelow.Click
        ColorDialog1.Color = ForeLow
        ColorDialog1.ShowDialog()
        ForeLow = ColorDialog1.Color
        SaveToFile()
    End Sub

    Private Sub mnucostingrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnucostingrate.Click
        If Not IsNothing(CastingRate) Then
            If Not CastingRate.IsDisposed Then
                CastingRate.Show()
                CastingRate.BringToFront()
            Else
                CastingRate = New frmCastingRate
                CastingRate.Show()
            End If
        Else
            CastingRate = New frmCastingRate
            CastingRate.Show()
        End If
    End Sub

    Private Sub AllAlertsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllAlertsToolStripMenuItem.Click
        Try
            urlstr = "http://service.example/live/M/Alerts/GetAllAlerts.aspx"
            ' Alerts use the same query-string credentials as logout, taken from the current UName
            ' and PWord.
            newurlstr = urlstr & "?username=" & Uri.EscapeDataString(UName) & "&password=" & Uri.EscapeDataString(PWord)
            request = HttpWebRequest.Create(newurlstr)
            'Obtain the response stream back
            response = request.GetResponse()
            st = response.GetResponseStream()
            sr = New StreamReader(st)
            answer = sr.ReadToEnd()
            answer = Trim(answer)
            ' Closing the reader also closes the response stream it wraps.
            sr.Close()


            If (answer.Contains("<br />")) Then
                ' The service returns HTML line breaks; they become line feeds so the message box
                ' shows one alert per line.
                answer = answer.Replace("<br />", vbLf)
            End If

            MsgBox(answer, , "Alerts")


        Catch ex As Exception
            ' The response is closed only on failure, and only if a response object exists, so a
            ' failure before any reply does not raise a second error.
            If response IsNot Nothing Then response.Close()
            MsgBox(ex.Message & ex.Source, , "Error")
        End Try
    End Sub
#End Region 'Event Handler

End Class
