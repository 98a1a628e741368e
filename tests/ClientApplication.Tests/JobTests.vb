Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports Client_Application
Imports Xunit

'One test for each job of shared/JOBS.md, through the program as it runs
Public Class JobTests
    ''' <summary>
    ''' Eight lines in the order Start reads them back: font, fore and back colours, high and low
    ''' back colours, high and low fore colours, then the quoted column list.
    ''' </summary>
    Const Settings = "Arial, 14pt, style=Bold" & vbLf & "Blue" & vbLf & "Yellow" & vbLf & "Lime" & vbLf & "Orange" & vbLf & "Navy" & vbLf & "Maroon" & vbLf & "'Item','LTP'" & vbLf

    <Fact>
    Public Sub Start()
        Ui.Start(Settings)
        ' Start returns as soon as the main window has a handle, so this checks that the settings
        ' are already parsed into the globals by then.
        Assert.Equal("14 True Blue Yellow Lime Orange Navy Maroon 'Item','LTP'",
                     String.Join(" ", MWFont.Size, MWFont.Bold, MWFColor.Name, MWBColor.Name, HighColor.Name, LowColor.Name, ForeHigh.Name, ForeLow.Name, StrCol))
        ' Before any login the View and Settings menus are disabled and the date label shows
        ' Date--- followed by today's short date.
        Assert.Equal("False False Date---" & Now.ToShortDateString(), Ask(Function() String.Join(" ", Main.ViewMenu.Enabled, Main.SettingsMenu.Enabled, Main.lbldate.Text)))
    End Sub

    <Fact>
    Public Sub Clock()
        Ui.Start()
        ' Blanking the label first proves that a later non-empty value was written by the
        ' program's clock and not left over from start-up.
        Run(Sub() Main.lbltime.Text = "")
        Assert.True(WaitFor(Function() Main.lbltime.Text <> "", 3))
        Dim shown = Ask(Function() Main.lbltime.Text)
        Assert.StartsWith("Time---", shown)
        ' The text after the seven-character Time--- prefix must parse as a time no more than
        ' three seconds old, so a label one tick behind still passes.
        Assert.InRange((Now - Date.Parse(shown.Substring(7))).TotalSeconds, 0, 3)
    End Sub

    <Fact>
    Public Sub LogInJob()
        Ui.Start()
        ' Values under the per-user registry key are what the login form loads; the password goes
        ' in encrypted for the current user, as the form expects to find it.
        Application.UserAppDataRegistry.SetValue("User", "demo")
        Application.UserAppDataRegistry.SetValue("Pass", ProtectedData.Protect(Encoding.UTF8.GetBytes("p&ss+1"), Nothing, DataProtectionScope.CurrentUser))
        Application.UserAppDataRegistry.SetValue("ServerIP", "127.0.0.1:" & Port)
        Run(Sub() Main.mnuconnect.PerformClick())
        ' The form must show all three stored values, including the decrypted password with its &
        ' and +.
        Assert.Equal("demo p&ss+1 127.0.0.1:" & Port, Ask(Function() String.Join(" ", Login.txtuser.Text, Login.txtpass.Text, Login.txtserver.Text)))
        Run(Sub() Login.cmdlogin.PerformClick())
        ' After a successful login the globals hold the typed values, the status reads Connected,
        ' View is enabled and the login form has closed itself.
        Assert.Equal("True demo p&ss+1 127.0.0.1:" & Port & " Connected True True", String.Join(" ", LoggedIn, UName, PWord, ServerIP,
                     Ask(Function() String.Join(" ", Main.lblconnection.Text, Main.ViewMenu.Enabled, Login.IsDisposed))))
    End Sub

    <Fact>
    Public Sub ExitJob()
        Ui.Start()
        OpenMarketWatch()
        ' Clearing both the machine-wide and per-user values lets the checks below see only what
        ' Exit writes.
        For Each name In {"User", "Pass", "ServerIP"}
            Application.CommonAppDataRegistry.DeleteValue(name, False)
            Application.UserAppDataRegistry.DeleteValue(name, False)
        Next
        ' Answering Yes to the quit confirmation lets Exit go on to save and log out.
        Reply = DialogResult.Yes
        Run(Sub() Main.mnuexit.PerformClick())
        Assert.Equal({"Ralridor SMS Live: Are You Sure Want To Quit From This Application ?"}, Said)
        'Kept for this user alone, the password encrypted for this user
        Dim stored = Application.UserAppDataRegistry
        ' User name and server go to the per-user key, and nothing is written to the machine-wide
        ' Pass value.
        Assert.Equal("demo 127.0.0.1:" & Port & " True", String.Join(" ", stored.GetValue("User"), stored.GetValue("ServerIP"), Application.CommonAppDataRegistry.GetValue("Pass") Is Nothing))
        Assert.Equal("p&ss+1", Encoding.UTF8.GetString(ProtectedData.Unprotect(stored.GetValue("Pass"), Nothing, DataProtectionScope.CurrentUser)))
        ' Exit also rewrites Settings.txt with all eight setting lines.
        Assert.Equal(8, File.ReadAllLines(Beside("Settings.txt")).Length)
        ' The feed drops the session on logout, so a ViewInfo call for the same user is refused;
        ' the host name does not matter because every request goes through the proxy to the local
        ' feed.
        Assert.Equal("You are not logged in.", WebRequest.Create("http://www.marketfeed.example/ralridorlive/M/ViewInfo.aspx?username=demo").GetResponse().Headers("Data"))
        Assert.True(Main.IsDisposed)
    End Sub

    <Fact>
    Public Sub MarketWatchJob()
        Ui.Start()
        OpenMarketWatch()
        ' Headers come from the feed's column line and rows from its scripts in file order; the
        ' window opens maximized inside the main window, with Excel export enabled because this
        ' user's users.txt flag is True.
        Assert.Equal("Item Bid Ask LTP High Low|GOLD SILVER ZINC|Maximized True True True", Ask(Function() String.Join(" ", MarketWatch.dgvmarket.Columns.Cast(Of DataGridViewColumn)().Take(6).Select(Function(c) c.HeaderText))) & "|" & Scripts() & "|" &
                     Ask(Function() String.Join(" ", MarketWatch.WindowState, MarketWatch.MdiParent Is Main, MarketWatch.mnuexcel.Enabled, Main.SettingsMenu.Enabled)))
        ' RowCount includes the grid's new-entry row, which Scripts leaves out, so three scripts
        ' give four.
        Assert.Equal(4, Ask(Function() MarketWatch.dgvmarket.RowCount))
    End Sub

    <Fact>
    Public Sub LiveRefresh()
        Ui.Start()
        OpenMarketWatch(live:=True)
        ' LTP moves from 100.5 to 101.5 for GOLD (up) and from 50.5 to 49.5 for SILVER (down), and
        ' stays at 10.5 for ZINC.
        Rates("GOLD,100,101,101.5,102,99", "SILVER,50,51,49.5,52,49", "ZINC,10,11,10.5,12,9")
        'The timer stops at the refresh that brings the new values, so that the next leaves them be
        Assert.True(WaitFor(Function()
                                ' Each poll sets Enabled to whether SILVER still lacks 49.5, so
                                ' the timer keeps running until the new values land and is off
                                ' from then on.
                                MarketWatch.Timer1.Enabled = CStr(MarketWatch.dgvmarket.Rows(1).Cells(3).Value) <> "49.5"
                                Return Not MarketWatch.Timer1.Enabled
                            End Function, 5))
        ' The rise takes the default high colours, green on white; the fall takes red on white;
        ' the unchanged row keeps the grid's default black back with white text.
        Assert.Equal({"101.5 Green/White", "49.5 Red/White", "10.5 Black/White"}, {Cell(0, 3), Cell(1, 3), Cell(2, 3)})
    End Sub

    <Fact>
    Public Sub Alert()
        Ui.Start()
        OpenMarketWatch()
        ' The alert is appended after login, when the feed counted only the Welcome line as sent,
        ' so it is new to the next ViewInfo.
        File.AppendAllText(Feed("alerts.txt"), "demo,Gold above 101" & vbLf)
        Tick()
        Tick()
        ' Only the new alert is shown, in a box captioned Alert; the Welcome line counted at login
        ' is not repeated.
        Assert.Equal({"Alert: Gold above 101"}, Said)
    End Sub

    <Fact>
    Public Sub IpChange()
        Ui.Start()
        OpenMarketWatch(live:=True)
        LogInElsewhere()
        ' The program stops its own timer once it reports the change; ten seconds leaves room for
        ' several refused refreshes, since RuleTests shows the message comes only at the fifth.
        Assert.True(WaitFor(Function() Not MarketWatch.Timer1.Enabled, 10))
        Assert.Equal({"IP Address Change: Your IP Address Changed. Please Logout and Login again."}, Said)
    End Sub

    <Fact>
    Public Sub ExportToExcel()
        Ui.Start()
        OpenMarketWatch()
        ' The DDE client connects only while Excel/Sheet1.csv exists in the feed folder, so
        ' creating the file empty opens the sheet.
        File.WriteAllText(Feed("Excel/Sheet1.csv"), "")
        Run(Sub() MarketWatch.mnuexcel.PerformClick())
        Tick()
        ' The first row stays blank and each script goes to the next row, one cell per column in
        ' order, with values only and no status fields.
        Assert.Equal({"", "GOLD,100,101,100.5,102,99", "SILVER,50,51,50.5,52,49", "ZINC,10,11,10.5,12,9"}, File.ReadAllLines(Feed("Excel/Sheet1.csv")))
        ' No message means the export found the sheet; without the file, RuleTests shows Excel not
        ' Opened instead.
        Assert.Empty(Said)
    End Sub

    <Fact>
    Public Sub CostingRate()
        Ui.Start()
        OpenMarketWatch()
        Run(Sub() Main.mnucostingrate.PerformClick())
        ' Item text holding a comma checks that the saved line still splits right, since
        ' CostFields takes the item before the first comma and the cost after the last.
        Run(Sub()
                CastingRate.chk1.Checked = True
                CastingRate.cmbitem1.Text = "GOLD"
                CastingRate.txtitem1.Text = "Gold, 10g"
                CastingRate.txtval1.Text = "10"
                CastingRate.cmdsave.PerformClick()
                CastingRate.Close()
            End Sub)
        ' A refresh recomputes the costing labels from the latest LTP.
        Tick()
        Run(Sub() Main.mnucostingrate.PerformClick())
        ' Gold, 10g110.5 is the display text followed by LTP plus cost, 100.5 + 10, with no
        ' separator; the reopened form offers the grid's scripts and reloads row 1 from the file.
        Assert.Equal("Save: Costing Rate Saved|GOLD,Gold, 10g,10|Gold, 10g110.5|GOLD SILVER ZINC|True GOLD Gold, 10g 10", String.Join("|", Said(0), File.ReadAllText(Beside("CostSettings.txt")).Trim(), Ask(Function() Main.lblval1.Text),
                     Ask(Function() String.Join(" ", CastingRate.cmbitem1.Items.Cast(Of String)())),
                     Ask(Function() String.Join(" ", CastingRate.chk1.Checked, CastingRate.cmbitem1.Text, CastingRate.txtitem1.Text, CastingRate.txtval1.Text))))
    End Sub

    <Fact>
    Public Sub AllAlerts()
        Ui.Start()
        ' Connect alone is enough, since All Alerts needs no market watch.
        Connect()
        ' A line for another user shows that the list is filtered by the logged-in user.
        File.AppendAllText(Feed("alerts.txt"), "viewer,Not yours" & vbLf & "demo,Silver below 50" & vbLf)
        Run(Sub() Main.AllAlertsToolStripMenuItem.PerformClick())
        ' The feed joins alerts with <br />, which arrive here as line feeds, in file order.
        Assert.Equal({"Alerts: Welcome" & vbLf & "Silver below 50"}, Said)
    End Sub

    <Fact>
    Public Sub SelectScript()
        Ui.Start()
        OpenMarketWatch()
        Run(Sub() Main.mnurows.PerformClick())
        ' Every script starts ticked because no row choice has been saved yet.
        Assert.Equal("GOLD SILVER ZINC 3", Ask(Function() String.Join(" ", RSetting.chklst1.Items.Cast(Of String)()) & " " & RSetting.chklst1.CheckedItems.Count))
        Run(Sub()
                ' Unticking item 1, SILVER, keeps GOLD and ZINC.
                RSetting.chklst1.SetItemChecked(1, False)
                RSetting.cmdok.PerformClick()
            End Sub)
        ' OK only flags the next refresh to rebuild the rows, so a tick is needed before the grid
        ' changes.
        Tick()
        ' Each kept script is saved with a CRLF after it, the last one included.
        Assert.Equal("GOLD" & vbCrLf & "ZINC" & vbCrLf, File.ReadAllText(Beside("RowSettings.txt")))
        Assert.Equal("GOLD ZINC", Scripts())
    End Sub

    <Fact>
    Public Sub SelectColumn()
        Ui.Start()
        OpenMarketWatch()
        Run(Sub() Main.mnucolumns.PerformClick())
        ' Column choice uses a panel on the main window rather than a dialog, listing the grid's
        ' headers in order.
        Assert.Equal("True Item Bid Ask LTP High Low", Ask(Function() Main.Panel1.Visible & " " & String.Join(" ", Main.chklst1.Items.Cast(Of String)().Take(6))))
        Run(Sub()
                ' Unticking Bid hides column 1 on OK and leaves Item and Ask visible.
                Main.chklst1.SetItemChecked(1, False)
                Main.cmdok1.PerformClick()
            End Sub)
        Assert.Equal("False True False True", Ask(Function() String.Join(" ", Main.Panel1.Visible, MarketWatch.dgvmarket.Columns(0).Visible, MarketWatch.dgvmarket.Columns(1).Visible, MarketWatch.dgvmarket.Columns(2).Visible)))
        ' The eighth line of Settings.txt holds the kept column names, quoted and comma-separated,
        ' starting with Item, Ask, LTP.
        Assert.StartsWith("'Item','Ask','LTP'", File.ReadAllLines(Beside("Settings.txt"))(7))
    End Sub

    <Fact>
    Public Sub FontJob()
        Ui.Start()
        OpenMarketWatch()
        ' Pick runs inside the opened dialog just before OK is clicked, so the program reads a
        ' 22pt font as the choice.
        Pick = Sub() Main.FontDialog1.Font = New Font(Main.FontDialog1.Font.FontFamily, 22)
        Run(Sub() Main.mnufont.PerformClick())
        ' Row height follows the font: 22pt gives rows 32 pixels high.
        Assert.Equal("22 32", Ask(Function() MarketWatch.dgvmarket.Font.Size & " " & MarketWatch.dgvmarket.RowTemplate.Height))
        ' The first settings line records the new size.
        Assert.Contains("22pt", File.ReadAllLines(Beside("Settings.txt"))(0))
    End Sub

    <Fact>
    Public Sub ForeAndBackColour()
        Ui.Start()
        OpenMarketWatch()
        ' Both menus open the same colour dialog, so Pick is set again before each click.
        Pick = Sub() Main.ColorDialog1.Color = Color.Blue
        Run(Sub() Main.mnuforecolor.PerformClick())
        Pick = Sub() Main.ColorDialog1.Color = Color.Yellow
        Run(Sub() Main.mnubackcolor.PerformClick())
        Tick()
        ' After a refresh the unchanged ZINC cell takes the new pair, Yellow back on Blue fore, as
        ' the grid's default style does.
        Assert.Equal("Blue Yellow|10.5 Yellow/Blue", Ask(Function() MarketWatch.dgvmarket.RowsDefaultCellStyle.ForeColor.Name & " " & MarketWatch.dgvmarket.RowsDefaultCellStyle.BackColor.Name) & "|" & Cell(2, 3))
        Assert.Equal({"Blue", "Yellow"}, File.ReadAllLines(Beside("Settings.txt")).Skip(1).Take(2))
    End Sub

    <Fact>
    Public Sub HighlightColours()
        Ui.Start()
        OpenMarketWatch()
        For Each chosen In {Tuple.Create(Main.mnuhigh, Color.Lime), Tuple.Create(Main.mnulow, Color.Orange), Tuple.Create(Main.mnuforehigh, Color.Navy), Tuple.Create(Main.mnuforelow, Color.Maroon)}
            Pick = Sub() Main.ColorDialog1.Color = chosen.Item2
            Run(Sub() chosen.Item1.PerformClick())
        Next
        Rates("GOLD,100,101,101.5,102,99", "SILVER,50,51,49.5,52,49", "ZINC,10,11,10.5,12,9")
        Tick()
        ' The rise shows Lime on Navy and the fall Orange on Maroon.
        Assert.Equal({"101.5 Lime/Navy", "49.5 Orange/Maroon"}, {Cell(0, 3), Cell(1, 3)})
        Assert.Equal({"Lime", "Orange", "Navy", "Maroon"}, File.ReadAllLines(Beside("Settings.txt")).Skip(3).Take(4))
    End Sub

    <Fact>
    Public Sub About()
        Ui.Start()
        Run(Sub() Main.mnuaboutus.PerformClick())
        ' The about box's name label copies the main window caption.
        Assert.Equal("Ralridor SMS Live|Version " & Application.ProductVersion, Ask(Function() AbtUs.lblname.Text & "|" & AbtUs.lblversion.Text))
        Run(Sub() AbtUs.cmdok.PerformClick())
        ' OK closes the form and disposes it.
        Assert.True(Ask(Function() AbtUs.IsDisposed))
    End Sub

    <Fact>
    Public Sub FindTime()
        ' The time is read just before and after the call, so a change of second between them
        ' still matches; the expected value is UTC plus 330 minutes as H:mm:ss, whatever date is
        ' passed in.
        Dim before = Date.UtcNow.AddMinutes(330).ToString("H:mm:ss")
        Dim found = New frmMarketWatch().FindTime("2026-12-15 10:00:00")
        Assert.Contains(found, {before, Date.UtcNow.AddMinutes(330).ToString("H:mm:ss")})
        ' Text that is not a date makes FindTime throw InvalidCastException.
        Assert.Throws(Of InvalidCastException)(Function() New frmMarketWatch().FindTime("no date"))
    End Sub
End Class
