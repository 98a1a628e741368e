Imports System.IO
Imports Client_Application
Imports Xunit

'The rules that the jobs rest on
Public Class RuleTests
    <Fact>
    Public Sub SettingsDefaultsWithoutTheFileAndForBlankLines()
        Ui.Start()
        ' With no Settings.txt the defaults are a 12pt font, white text on black, green and red
        ' highlights with white text, and no column list.
        Assert.Equal("12 White Black Green Red White White True", String.Join(" ", MWFont.Size, MWFColor.Name, MWBColor.Name, HighColor.Name, LowColor.Name, ForeHigh.Name, ForeLow.Name, StrCol Is Nothing))
        ' Blank lines count as missing values: only the font and back colour lines are given here.
        Ui.Start("Arial, 10pt" & vbLf & vbLf & "Yellow" & vbLf & vbLf & vbLf & vbLf & vbLf & vbLf)
        ' An empty fore colour line falls back to Black, not the White used when there is no file
        ' at all.
        Assert.Equal("10 Black Yellow Green Red White White", String.Join(" ", MWFont.Size, MWFColor.Name, MWBColor.Name, HighColor.Name, LowColor.Name, ForeHigh.Name, ForeLow.Name))
    End Sub

    <Fact>
    Public Sub HeaderNamesTheColumnsAndTheLtpColumnWherever()
        Ui.Start()
        ' Columns are named by the feed's header line, so LTP is found by name even in second
        ' place.
        File.WriteAllText(Feed("rates.txt"), "Item,LTP,Bid" & vbLf & "GOLD,100.5,100" & vbLf)
        ' Cost 2 added to GOLD's LTP of 100.5 gives 102.5, and the trailing space of the display
        ' text separates it from the number.
        File.WriteAllText(Beside("CostSettings.txt"), "GOLD,Au ,2" & vbLf)
        OpenMarketWatch()
        Assert.Equal("Item LTP Bid|Au 102.5", Ask(Function() String.Join(" ", MarketWatch.dgvmarket.Columns.Cast(Of DataGridViewColumn)().Take(3).Select(Function(c) c.HeaderText)) & "|" & Main.lblval1.Text))
    End Sub

    <Fact>
    Public Sub CostingSumsOnLoadAndOnRefresh()
        Ui.Start()
        ' SILVER's display text keeps its inner comma, which CostFields allows.
        File.WriteAllText(Beside("CostSettings.txt"), "SILVER,Ag, fine ,5" & vbLf & "ZINC,Zn ,0.5" & vbLf)
        OpenMarketWatch()
        ' Ag, fine 55.5 is 50.5 + 5 and Zn 11 is 10.5 + 0.5; the third label stays empty with only
        ' two lines saved.
        Assert.Equal("Ag, fine 55.5|Zn 11|", Ask(Function() Main.lblval1.Text & "|" & Main.lblval2.Text & "|" & Main.lblval3.Text))
        Rates("GOLD,100,101,100.5,102,99", "SILVER,50,51,60,52,49", "ZINC,10,11,10.5,12,9")
        Tick()
        ' Raising SILVER's LTP to 60 gives 65 after a single refresh.
        Assert.Equal("Ag, fine 65", Ask(Function() Main.lblval1.Text))
    End Sub

    <Fact>
    Public Sub RowMissingFromTheFeedKeepsItsValues()
        Ui.Start()
        OpenMarketWatch()
        ' SILVER is left out of the feed; the refresh keeps its old 50.5 and marks it unchanged.
        Rates("GOLD,100,101,101.5,102,99", "ZINC,10,11,10.5,12,9")
        Tick()
        Assert.Equal({"101.5 Green/White", "50.5 Black/White"}, {Cell(0, 3), Cell(1, 3)})
    End Sub

    <Fact>
    Public Sub RowSettingsKeepJustTheChosenRowsInTheirOrder()
        Ui.Start()
        ' Saved rows decide which scripts show and in what order, ZINC before GOLD, though the
        ' feed sends GOLD first.
        File.WriteAllText(Beside("RowSettings.txt"), "ZINC" & vbCrLf & "GOLD" & vbCrLf)
        OpenMarketWatch()
        ' TotItem still counts all three scripts the feed sent, so the row dialog can offer SILVER
        ' again.
        Assert.Equal("ZINC GOLD|3", Scripts() & "|" & TotItem)
    End Sub

    <Fact>
    Public Sub SelectScriptRefusesNothingTicked()
        Ui.Start()
        OpenMarketWatch()
        Run(Sub() Main.mnurows.PerformClick())
        Run(Sub()
                For i = 0 To 2
                    RSetting.chklst1.SetItemChecked(i, False)
                Next
                RSetting.cmdok.PerformClick()
            End Sub)
        ' Nothing ticked gives a message, and no RowSettings.txt is written.
        Assert.Equal({"Select Script: Select at least one script."}, Said)
        Assert.False(File.Exists(Beside("RowSettings.txt")))
    End Sub

    <Fact>
    Public Sub CostingRowsUntickedAreSkippedAndTheRestPackedInFileOrder()
        Ui.Start()
        OpenMarketWatch()
        Run(Sub() Main.mnucostingrate.PerformClick())
        Run(Sub()
                ' Row 1 is filled but left unticked, so only ticked rows 2 and 5 are saved.
                CastingRate.cmbitem1.Text = "GOLD"
                CastingRate.txtval1.Text = "1"
                CastingRate.chk2.Checked = True
                CastingRate.cmbitem2.Text = "ZINC"
                CastingRate.txtitem2.Text = "Zn"
                CastingRate.txtval2.Text = "2"
                CastingRate.chk5.Checked = True
                CastingRate.cmbitem5.Text = "SILVER"
                CastingRate.txtitem5.Text = "Ag"
                CastingRate.txtval5.Text = "3"
                CastingRate.cmdsave.PerformClick()
                CastingRate.Close()
            End Sub)
        Assert.Equal({"ZINC,Zn,2", "SILVER,Ag,3"}, File.ReadAllLines(Beside("CostSettings.txt")))
        ' Saved lines fill the first cost slots with no gap, leaving the third slot empty.
        Assert.Equal("ZINC SILVER ", String.Join(" ", AItem1, AItem2, AItem3))
        Run(Sub() Main.mnucostingrate.PerformClick())
        ' On reopening, the saved lines fill rows 1 and 2 and row 5 comes back unticked.
        Assert.Equal("True ZINC True SILVER False", Ask(Function() String.Join(" ", CastingRate.chk1.Checked, CastingRate.cmbitem1.Text, CastingRate.chk2.Checked, CastingRate.cmbitem2.Text, CastingRate.chk5.Checked)))
    End Sub

    <Fact>
    Public Sub ColumnChoiceAppliedOnLoad()
        ' The eighth line lists the columns to show by header.
        Ui.Start("Arial, 12pt" & vbLf & "White" & vbLf & "Black" & vbLf & "Green" & vbLf & "Red" & vbLf & "White" & vbLf & "White" & vbLf & "'Item','LTP'" & vbLf)
        OpenMarketWatch()
        Assert.Equal("Item LTP", Ask(Function() String.Join(" ", MarketWatch.dgvmarket.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).Select(Function(c) c.HeaderText))))
    End Sub

    <Fact>
    Public Sub IpMessageComesAtTheFifthRefusedRefresh()
        Ui.Start()
        OpenMarketWatch()
        LogInElsewhere()
        ' Four refused refreshes pass silently; the fifth reports the change.
        For i = 1 To 4
            Tick()
        Next
        Assert.Empty(Said)
        Tick()
        Assert.Equal({"IP Address Change: Your IP Address Changed. Please Logout and Login again."}, Said)
    End Sub

    <Fact>
    Public Sub ExcelExportUnticksWithoutASheetAndIsDisabledWhenNotAllowed()
        Ui.Start()
        OpenMarketWatch()
        Run(Sub() MarketWatch.mnuexcel.PerformClick())
        Assert.Equal({"Open Excel: Excel not Opened."}, Said)
        ' Without the sheet file the export warns but stays ticked until the next refresh unticks
        ' it.
        Assert.True(Ask(Function() MarketWatch.mnuexcel.Checked))
        Tick()
        Assert.False(Ask(Function() MarketWatch.mnuexcel.Checked))
        Run(Sub() MarketWatch.Close())
        ' viewer's users.txt flag is False, so the feed answers False to ExcelEnable and the menu
        ' is disabled.
        Connect("viewer", "pass2")
        Run(Sub() Main.mnumarketwatch.PerformClick())
        Assert.False(Ask(Function() MarketWatch.mnuexcel.Enabled))
    End Sub

    <Fact>
    Public Sub LoginRefused()
        Ui.Start()
        ' A wrong password shows the feed's refusal text.
        Connect("demo", "wrong")
        Assert.Equal({"Login: Invalid user name or password."}, Said)
        ' The program stays disconnected and the login form stays open for another try.
        Assert.Equal("False Not Connected False False", LoggedIn & " " & Ask(Function() String.Join(" ", Main.lblconnection.Text, Main.ViewMenu.Enabled, Login.IsDisposed)))
    End Sub

    <Fact>
    Public Sub ExitAnsweredNo()
        Ui.Start()
        Connect()
        Application.CommonAppDataRegistry.SetValue("User", "someone")
        ' Answering No leaves the registry values and Settings.txt untouched and keeps the main
        ' window open.
        Reply = DialogResult.No
        Run(Sub() Main.mnuexit.PerformClick())
        Assert.Equal("someone False False", Application.CommonAppDataRegistry.GetValue("User") & " " & File.Exists(Beside("Settings.txt")) & " " & Main.IsDisposed)
    End Sub
End Class
