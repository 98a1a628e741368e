Imports System.IO
Imports NDde.Client
Public Class frmMarketWatch
    ''' <summary>
    ''' These request, response and reader fields are shared by the load handler and ReadData, and
    ''' each call overwrites them; only ReadData's error handler closes the response.
    ''' </summary>
    Dim request As System.Net.WebRequest
    Dim response As System.Net.HttpWebResponse
    Dim sr As StreamReader
    Dim st As Stream
    Dim urlstr As String
    Dim newurlstr As String
    Dim answer As String
    Dim headerdata As String
    ''' <summary>
    ''' Last cursor position over the grid, in grid coordinates, kept by MouseMove so a right-click
    ''' can open the context menu at that point.
    ''' </summary>
    Dim x1, y1 As Single
    Dim lines(500) As String
    Dim a(15), b(15), d(15) As String
    Dim str As String
    ''' <summary>
    ''' Raw feed lines chosen for the first fill, in display order; holds at most 501 rows.
    ''' </summary>
    Dim rs(500) As String
    ''' <summary>
    ''' Per-cell status codes from the feed, indexed by grid row and column: 0 selects the high
    ''' colours, 1 the low colours, 2 the normal grid colours, and any other value leaves the cell
    ''' style unchanged.
    ''' </summary>
    Dim status(500, 50) As Integer
    ''' <summary>
    ''' ltpcol is the grid column whose header reads "ltp" in any letter case, and cols is the
    ''' column count used for colouring.
    ''' </summary>
    Dim l, i, j, k, n, p, x, cols, rows, ltpcol As Integer
    ''' <summary>
    ''' cnt counts consecutive polls that returned fewer than three header lines; a poll with enough
    ''' lines resets it to 0.
    ''' </summary>
    Dim cnt, mycnt As Integer
    Dim exl, ipchange As Boolean
    Dim match As Boolean
    ''' <summary>
    ''' True until the first successful ReadData has built the headers and rows; after that, polls
    ''' only update existing rows.
    ''' </summary>
    Public first As Boolean
    ''' <summary>
    ''' Excel DDE conversation opened from the Excel menu item; it is only used while exl is True.
    ''' </summary>
    Private ddeClient_dgv As DdeClient
    ''' <summary>
    ''' Each time the form is activated it is maximised and resized to the stored screen size.
    ''' </summary>
    Private Sub frmMarketWatch_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        Me.WindowState = FormWindowState.Maximized
        MarketWatch.Width = ScreenW
        MarketWatch.Height = ScreenH
    End Sub
    Private Sub frmMarketWatch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            dgvmarket.Width = ScreenW
            dgvmarket.Height = ScreenH
            ipchange = False
            cnt = 0
            MDIMain.SettingsMenu.Enabled = True
            dgvmarket.Font = MWFont
            ' Fonts above 20 points get a row height of 1.45 times the size, e.g. 24 gives 24 +
            ' 10.8 = 34.8, which rounds to 35; smaller fonts use a fixed 22.
            If dgvmarket.Font.Size > 20 Then
                n = MarketWatch.dgvmarket.Font.Size
                MarketWatch.dgvmarket.RowTemplate.Height = CInt(n + n * 45 / 100)
            Else
                dgvmarket.RowTemplate.Height = 22
            End If
            dgvmarket.RowsDefaultCellStyle.ForeColor = MWFColor
            dgvmarket.RowsDefaultCellStyle.BackColor = MWBColor
            first = True
            exl = False
            urlstr = "http://www.marketfeed.example/ralridorlive/M/ExcelEnable.aspx"
            newurlstr = urlstr + "?username=" + Uri.EscapeDataString(UName) + "&password=" + Uri.EscapeDataString(PWord)
            request = System.Net.WebRequest.Create(newurlstr)
            response = CType(request.GetResponse(), System.Net.HttpWebResponse)
            headerdata = response.GetResponseHeader("ExcelEnable")
            st = response.GetResponseStream()
            sr = New StreamReader(st)
            ' The first body line decides the Excel menu: only the exact text "False" after
            ' trimming disables it, and any other reply, including an empty one, enables it.
            answer = sr.ReadLine
            sr.Close()
            answer = Trim(answer)
            If answer = "False" Then
                mnuexcel.Enabled = False
            Else
                mnuexcel.Enabled = True
            End If
            ' If RowSettings.txt exists, its CRLF-separated symbols fix the row order used by the
            ' first ReadData.
            Dim info As New FileInfo(AppPath & "\RowSettings.txt")
            If info.Exists Then
                Dim sr As New StreamReader(AppPath & "\RowSettings.txt")
                RowStr = sr.ReadToEnd
                RWS = Split(RowStr, vbCrLf)
                sr.Close()
            End If

            ReadCostingRate()
            ' Must run before the column filter below, because ReadData renames the grid headers
            ' from the feed and the filter matches on header text.
            ReadData()
            ' When a column list is saved, every column is hidden first, then only the columns
            ' whose header appears in single quotes in it are shown; e.g. a list containing 'LTP'
            ' makes the LTP column visible.
            If StrCol <> Nothing Then
                For i = 0 To dgvmarket.Columns.Count - 1
                    dgvmarket.Columns(i).Visible = False
                Next
                For i = 0 To dgvmarket.Columns.Count - 1
                    If StrCol.Contains("'" & dgvmarket.Columns(i).HeaderText & "'") Then
                        dgvmarket.Columns(i).Visible = True
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, , "Error")
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Loads up to seven cost entries from CostSettings.txt, one per line, each giving a symbol, a
    ''' label and an amount to add to that symbol's last traded price; lines after the seventh are
    ''' read but fall through the Select.
    ''' </summary>
    Private Sub ReadCostingRate()
        Dim info As New FileInfo(AppPath & "\CostSettings.txt")
        If info.Exists Then
            Using sr As New StreamReader(AppPath & "\CostSettings.txt")
            i = 1
            Do While Not sr.EndOfStream
                str = sr.ReadLine
                ' Field 0 is the symbol matched against grid column 0, field 1 is the label shown
                ' in the status bar, and field 2 is the amount added.
                a = CostFields(str)
                Select Case i
                    Case 1
                        AItem1 = a(0)
                        Item1 = a(1)
                        ItemVal1 = a(2)
                    Case 2
                        AItem2 = a(0)
                        Item2 = a(1)
                        ItemVal2 = a(2)
                    Case 3
                        AItem3 = a(0)
                        Item3 = a(1)
                        ItemVal3 = a(2)
                    Case 4
                        AItem4 = a(0)
                        Item4 = a(1)
                        ItemVal4 = a(2)
                    Case 5
                        AItem5 = a(0)
                        Item5 = a(1)
                        ItemVal5 = a(2)
                    Case 6
                        AItem6 = a(0)
                        Item6 = a(1)
                        ItemVal6 = a(2)
                    Case 7
                        AItem7 = a(0)
                        Item7 = a(1)
                        ItemVal7 = a(2)
                End Select
                i = i + 1
            Loop
            End Using
        End If
    End Sub
    ''' <summary>
    ''' line0 must be text that CDate can parse, or the offset lookups throw; it only selects which
    ''' UTC offset is read.
    ''' </summary>
    Public Function FindTime(ByVal line0 As String) As String
        Dim tz As TimeZone = TimeZone.CurrentTimeZone
        Dim utc0 As Date = Date.UtcNow
        Dim utcOffset As TimeSpan = tz.GetUtcOffset(CDate(line0))
        Dim crTime As Date = Date.Now
        crTime = utc0.AddHours(utcOffset.Hours)
        utc0 = Date.UtcNow
        utcOffset = tz.GetUtcOffset(CDate(line0))
        ' Each crTime assignment replaces the one before, so only the seconds part of the offset
        ' is applied to the current UTC time.
        crTime = utc0.AddMinutes(utcOffset.Minutes)
        utc0 = Date.UtcNow
        utcOffset = tz.GetUtcOffset(CDate(line0))
        crTime = utc0.AddSeconds(utcOffset.Seconds)
        Dim dt As DateTime
        ' A fixed 5 h 30 min is then added; e.g. a UTC time of 04:00:00 with a whole-minute offset
        ' returns "9:30:00".
        dt = crTime.AddHours(5)
        dt = dt.AddMinutes(30)
        dt = dt.AddSeconds(0)
        Return dt.ToString("H:mm:ss")
    End Function
    ''' <summary>
    ''' Polls the feed, then either builds the grid on the first call or updates matching rows on
    ''' later calls, recolours cells, refreshes the cost totals in the status bars, optionally
    ''' copies the grid to Excel, and shows any alert text; Timer1 calls it repeatedly.
    ''' </summary>
    Private Sub ReadData()
        Try
            urlstr = "http://www.marketfeed.example/ralridorlive/M/ViewInfo.aspx"
            newurlstr = urlstr + "?username=" + Uri.EscapeDataString(UName)
            request = System.Net.WebRequest.Create(newurlstr)
            ' A 5-second timeout makes a stalled request throw into the Catch below instead of
            ' holding the UI thread indefinitely.
            request.Timeout = 5000
            response = CType(request.GetResponse(), System.Net.HttpWebResponse)
            headerdata = response.GetResponseHeader("Data")
            st = response.GetResponseStream()
            sr = New StreamReader(st)
            answer = sr.ReadLine
            answer = Trim(answer)
            AlertMes = answer
            sr.Close()

            If headerdata <> "" Then
                headerdata = headerdata.Replace("<br />", vbLf)
                lines = headerdata.Split(vbLf)
                l = UBound(lines)
                ' Fewer than three lines count as a failed poll; see the Else branch, which feeds
                ' the IP-change check in Timer1_Tick.
                If l > 1 Then
                    cnt = 0
                    ipchange = False
                    If first Then
                        dgvmarket.Rows.Clear()
                        a = lines(1).Split(",")
                        k = 0
                        ' Half of the header's last index, converted to Integer; e.g. a last index
                        ' of 10 gives 5, and the colouring loop then covers columns 1 to 4.
                        cols = UBound(a) / 2
                        ' The header alternates name and status entries after the first field, so
                        ' the extra j increment skips each status entry, and grid columns must
                        ' already exist for every name.
                        For j = 0 To UBound(a) - 1
                            If j = 0 Then
                                dgvmarket.Columns(k).HeaderText = a(j)
                            Else
                                dgvmarket.Columns(k).HeaderText = a(j)
                                If a(j).ToLower = "ltp" Then
                                    ltpcol = k
                                End If
                                j = j + 1
                            End If
                            k = k + 1
                        Next
                        first = False
                        TotItem = 0
                        mycnt = 0
                        p = 0
                        x = 0
                        ' With a saved order, rows are added in the sequence of RWS; symbols
                        ' missing from the feed are skipped, and feed symbols not in RWS are not
                        ' shown, although TotalRows still lists every feed symbol.
                        If RowStr <> Nothing Then
                            For i = 2 To UBound(lines) - 1
                                d = lines(i).Split(",")
                                TotalRows(TotItem) = d(0)
                                TotItem = TotItem + 1
                            Next
                            ' RWS's last element is excluded, which matches a settings file that
                            ' ends with CRLF.
                            For x = 0 To UBound(RWS) - 1
                                For i = 2 To UBound(lines) - 1
                                    d = lines(i).Split(",")
                                    If RWS(x) = d(0) Then
                                        rs(p) = lines(i)
                                        p = p + 1
                                        mycnt = p
                                        Exit For
                                    End If
                                Next
                            Next
                        Else
                            ' Without a saved order, every feed line is shown in feed order, and
                            ' RWS is filled with the same symbols.
                            j = 0
                            For i = 2 To UBound(lines) - 1
                                d = lines(i).Split(",")
                                TotalRows(TotItem) = d(0)
                                TotItem = TotItem + 1
                                rs(j) = lines(i)
                                RWS(j) = d(0)
                                mycnt = TotItem
                                j = j + 1
                            Next
                        End If

                        l = mycnt
                        For i = 0 To l - 1
                            a = rs(i).Split(",")
                            k = 0
                            ' Example: "SYM,10,0,11,1," splits into six parts; b gets SYM, 10 and
                            ' 11 in columns 0 to 2, status(i,1)=0 and status(i,2)=1, and the empty
                            ' trailing part is excluded by the upper bound.
                            For j = 0 To UBound(a) - 1
                                If j = 0 Then
                                    b(k) = a(j)
                                    k = k + 1
                                Else
                                    b(k) = a(j)
                                    j = j + 1
                                    status(i, k) = a(j)
                                    k = k + 1
                                End If
                            Next
                            ' For each configured cost symbol, the total is that row's LTP plus
                            ' the configured amount; e.g. an LTP of 100.5 with an amount of 2
                            ' gives 102.5.
                            If AItem1 <> "" Then
                                If b(0) = AItem1 Then
                                    NewVal1 = CDbl(b(ltpcol)) + ItemVal1
                                End If
                            End If
                            If AItem2 <> "" Then
                                If b(0) = AItem2 Then
                                    NewVal2 = CDbl(b(ltpcol)) + ItemVal2
                                End If
                            End If
                            If AItem3 <> "" Then
                                If b(0) = AItem3 Then
                                    NewVal3 = CDbl(b(ltpcol)) + ItemVal3
                                End If
                            End If
                            If AItem4 <> "" Then
                                If b(0) = AItem4 Then
                                    NewVal4 = CDbl(b(ltpcol)) + ItemVal4
                                End If
                            End If
                            If AItem5 <> "" Then
                                If b(0) = AItem5 Then
                                    NewVal5 = CDbl(b(ltpcol)) + ItemVal5
                                End If
                            End If
                            If AItem6 <> "" Then
                                If b(0) = AItem6 Then
                                    NewVal6 = CDbl(b(ltpcol)) + ItemVal6
                                End If
                            End If
                            If AItem7 <> "" Then
                                If b(0) = AItem7 Then
                                    NewVal7 = CDbl(b(ltpcol)) + ItemVal7
                                End If
                            End If
                            dgvmarket.Rows.Add(b)
                        Next
                    Else
                        ' Row p - 2 runs from 0 to RowCount - 2, so the last grid row, which is
                        ' the blank new-row entry when adding rows is allowed, is left out.
                        For p = 2 To dgvmarket.RowCount
                            match = False
                            For i = 2 To UBound(lines) - 1
                                a = lines(i).Split(",")
                                k = 0
                                ' Rows are matched to feed lines by the symbol in cell 0, so the
                                ' row order set on the first fill is kept whatever order the feed
                                ' uses.
                                If a(0) = dgvmarket.Rows(p - 2).Cells(0).Value Then
                                    For j = 0 To UBound(a) - 1
                                        If j = 0 Then
                                            dgvmarket.Rows(p - 2).Cells(k).Value = a(j)
                                            k = k + 1
                                        Else
                                            dgvmarket.Rows(p - 2).Cells(k).Value = a(j)
                                            j = j + 1
                                            status(p - 2, k) = a(j)
                                            k = k + 1
                                        End If
                                    Next
                                    match = True
                                    Exit For
                                End If
                            Next
                            ' Without a match, a still holds the last feed line, so skipping here
                            ' keeps that row's old values and status and stops its symbol being
                            ' compared with the wrong line.
                            If Not match Then Continue For
                            If AItem1 <> "" Then
                                If a(0) = AItem1 Then
                                    NewVal1 = dgvmarket.Rows(p - 2).Cells(ltpcol).Value + ItemVal1
                                End If
                            End If
                            If AItem2 <> "" Then
                                If a(0) = AItem2 Then
                                    NewVal2 = dgvmarket.Rows(p - 2).Cells(ltpcol).Value + ItemVal2
                                End If
                            End If
                            If AItem3 <> "" Then
                                If a(0) = AItem3 Then
                                    NewVal3 = dgvmarket.Rows(p - 2).Cells(ltpcol).Value + ItemVal3
                                End If
                            End If
                            If AItem4 <> "" Then
                                If a(0) = AItem4 Then
                                    NewVal4 = dgvmarket.Rows(p - 2).Cells(ltpcol).Value + ItemVal4
                                End If
                            End If
                            If AItem5 <> "" Then
                                If a(0) = AItem5 Then
                                    NewVal5 = dgvmarket.Rows(p - 2).Cells(ltpcol).Value + ItemVal5
                                End If
                            End If
                            If AItem6 <> "" Then
                                If a(0) = AItem6 Then
                                    NewVal6 = dgvmarket.Rows(p - 2).Cells(ltpcol).Value + ItemVal6
                                End If
                            End If
                            If AItem7 <> "" Then
                                If a(0) = AItem7 Then
                                    NewVal7 = dgvmarket.Rows(p - 2).Cells(ltpcol).Value + ItemVal7
                                End If
                            End If
                        Next
                        dgvmarket.Refresh()
                    End If
                    ' Uses the same row range as the update loop; cells keep their previous style
                    ' when the status code is not 0, 1 or 2.
                    For i = 2 To dgvmarket.RowCount
                        For j = 1 To cols - 1
                            If status(i - 2, j) = 0 Then
                                dgvmarket.Rows(i - 2).Cells(j).Style.BackColor = HighColor
                            End If
                            If status(i - 2, j) = 0 Then
                                dgvmarket.Rows(i - 2).Cells(j).Style.ForeColor = ForeHigh
                            End If
                            If status(i - 2, j) = 1 Then
                                dgvmarket.Rows(i - 2).Cells(j).Style.BackColor = LowColor
                            End If
                            If status(i - 2, j) = 1 Then
                                dgvmarket.Rows(i - 2).Cells(j).Style.ForeColor = ForeLow
                            End If
                            If status(i - 2, j) = 2 Then
                                dgvmarket.Rows(i - 2).Cells(j).Style.BackColor = MWBColor
                            End If
                            If status(i - 2, j) = 2 Then
                                dgvmarket.Rows(i - 2).Cells(j).Style.ForeColor = MWFColor
                            End If
                        Next
                    Next
                    ' Cost totals 1 and 2 go to items 1 and 2 of StatusStrip, and totals 3 to 7 go
                    ' to items 0 to 4 of StatusStrip1; an unused slot is blanked.
                    If AItem1 <> "" Then
                        MDIMain.StatusStrip.Items(1).Text = Item1 & NewVal1
                    Else
                        MDIMain.StatusStrip.Items(1).Text = ""
                    End If
                    If AItem2 <> "" Then
                        MDIMain.StatusStrip.Items(2).Text = Item2 & NewVal2
                    Else
                        MDIMain.StatusStrip.Items(2).Text = ""
                    End If
                    If AItem3 <> "" Then
                        MDIMain.StatusStrip1.Items(0).Text = Item3 & NewVal3
                    Else
                        MDIMain.StatusStrip1.Items(0).Text = ""
                    End If
                    If AItem4 <> "" Then
                        MDIMain.StatusStrip1.Items(1).Text = Item4 & NewVal4
                    Else
                        MDIMain.StatusStrip1.Items(1).Text = ""
                    End If
                    If AItem5 <> "" Then
                        MDIMain.StatusStrip1.Items(2).Text = Item5 & NewVal5
                    Else
                        MDIMain.StatusStrip1.Items(2).Text = ""
                    End If
                    If AItem6 <> "" Then
                        MDIMain.StatusStrip1.Items(3).Text = Item6 & NewVal6
                    Else
                        MDIMain.StatusStrip1.Items(3).Text = ""
                    End If
                    If AItem7 <> "" Then
                        MDIMain.StatusStrip1.Items(4).Text = Item7 & NewVal7
                    Else
                        MDIMain.StatusStrip1.Items(4).Text = ""
                    End If
                    rows = dgvmarket.Rows.Count
                    If exl Then
                        ' Grid row i goes to sheet row i + 2 and grid column j to sheet column j +
                        ' 1, so sheet row 1 is left free; columns 0 through cols inclusive are
                        ' sent.
                        For i = 0 To rows - 2
                            For j = 0 To cols
                                Try
                                    ' Each cell is poked separately with a 1-second timeout, so
                                    ' one failed cell does not stop the rest.
                                    ddeClient_dgv.Poke("R" & i + 2 & "C" & j + 1, dgvmarket.Rows(i).Cells(j).Value.ToString(), 1000)
                                Catch ex As Exception
                                    ' Only an error whose message contains "not connected" turns
                                    ' export off and unchecks the menu; other poke errors are
                                    ' ignored.
                                    If ex.Message.Contains("not connected") Then
                                        exl = False
                                        mnuexcel.Checked = False
                                    End If
                                End Try
                            Next
                        Next
                    End If
                Else
                    ' A poll with too few lines is treated as a possible IP change, and cnt counts
                    ' such polls in a row.
                    ipchange = True
                    cnt = cnt + 1
                End If
            End If
            If AlertMes <> "" Then
                Dim message As String
                message = AlertMes
                ' The stored alert is cleared before the modal box so that the text is used once;
                ' the next poll sets it again from the response body.
                AlertMes = ""
                MsgBox(message, , "Alert")
            End If

        Catch ex As Exception
            ' Any failure in a poll is swallowed after closing the response, so the timer keeps
            ' polling and the grid keeps its last values.
            If response IsNot Nothing Then response.Close()
        End Try
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ReadData()
        ' The warning appears after at least five consecutive short polls and stops the timer; an
        ' empty Data header neither resets nor increments cnt.
        If ipchange And cnt >= 5 Then
            MsgBox("Your IP Address Changed. Please Logout and Login again.", , "IP Address Change")
            Timer1.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' This only turns export on; exl and the check mark are set before connecting, so after a
    ''' failed connect they stay set until a poke reports "not connected".
    ''' </summary>
    Private Sub mnuexcel_Click(sender As Object, e As EventArgs) Handles mnuexcel.Click
        If Not exl Then
            exl = True
            mnuexcel.Checked = True
            Try
                ' Service "Excel", topic "Sheet1", with the grid passed as the synchronising
                ' object so DDE callbacks run on the UI thread.
                ddeClient_dgv = New DdeClient("Excel", "Sheet1", dgvmarket)
                ddeClient_dgv.Connect()
                ' Starts a hot advise loop on cell R2C1 in format 1 (text) with a 60-second
                ' timeout.
                ddeClient_dgv.StartAdvise("R2C1", 1, True, 60000)
            Catch ex As Exception
                MsgBox("Excel not Opened.", , "Open Excel")
            End Try

        End If
    End Sub
    ''' <summary>
    ''' A right-click opens the context menu at the last position recorded by MouseMove.
    ''' </summary>
    Private Sub dgvmarket_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvmarket.MouseDown
        If e.Button = MouseButtons.Right Then
            ContextMenuStrip1.Show(dgvmarket, New Point(x1, y1))
        End If
    End Sub
    Private Sub dgvmarket_MouseMove(sender As Object, e As MouseEventArgs) Handles dgvmarket.MouseMove
        x1 = e.X
        y1 = e.Y
    End Sub
End Class
