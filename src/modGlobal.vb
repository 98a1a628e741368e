'The program's globals, shared by the main window and its child windows.
Module modGlobal
    Public ScreenW, ScreenH As Integer
    Public AppPath, StrCol, RowStr, UName, PWord, ServerIP, AlertMes As String
    Public MWFont As Font
    Public MWFColor, MWBColor, HighColor, LowColor, ForeHigh, ForeLow As Color
    Public LoggedIn As Boolean
    Public TotItem As Integer
    Public TotalRows(500), RWS(500) As String
    Public AItem1, AItem2, AItem3, AItem4, AItem5, AItem6, AItem7 As String
    Public Item1, Item2, Item3, Item4, Item5, Item6, Item7 As String
    Public ItemVal1, ItemVal2, ItemVal3, ItemVal4, ItemVal5, ItemVal6, ItemVal7 As Double
    Public NewVal1, NewVal2, NewVal3, NewVal4, NewVal5, NewVal6, NewVal7 As Double
    Public Login As frmLogin
    Public AbtUs As frmAboutUs
    Public MarketWatch As frmMarketWatch
    Public RSetting As frmRowSetting
    Public CastingRate As frmCastingRate

    'A line of CostSettings.txt: the item up to the first comma, the cost after the last, and the display
    'text, commas and all, between them
    Public Function CostFields(ByVal line As String) As String()
        Dim first = line.IndexOf(","), last = line.LastIndexOf(",")
        Return {line.Substring(0, first), line.Substring(first + 1, last - first - 1), line.Substring(last + 1)}
    End Function
End Module
