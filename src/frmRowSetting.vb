Imports System.IO

Public Class frmRowSetting
    Dim i As Integer

    Private Sub frmRowSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'The scripts the market watch received, ticked as now shown
        chklst1.Items.Clear()
        For i = 0 To TotItem - 1
            ' Every script the market watch received is listed; an item starts ticked when no
            ' choice has been saved yet (RowStr is Nothing) or when it is among the saved rows in
            ' RWS.
            chklst1.Items.Add(TotalRows(i), RowStr = Nothing OrElse Array.IndexOf(RWS, TotalRows(i)) >= 0)
        Next
    End Sub

    Private Sub cmdok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdok.Click
        Try
            ' Refusing an empty choice keeps RowStr and RowSettings.txt from ever holding no
            ' script.
            If chklst1.CheckedItems.Count = 0 Then
                MsgBox("Select at least one script.", , "Select Script")
                Exit Sub
            End If
            RowStr = ""
            For Each o In chklst1.CheckedItems
                ' Each ticked script ends with CRLF, so GOLD and ZINC give "GOLD", CRLF, "ZINC",
                ' CRLF, and the Split below leaves a trailing empty entry in RWS.
                RowStr = RowStr & o & vbCrLf
            Next
            Dim sw As New StreamWriter(AppPath & "\RowSettings.txt")
            sw.Write(RowStr)
            sw.Close()
            RWS = Split(RowStr, vbCrLf)
            'The next refresh rebuilds the rows
            MarketWatch.first = True
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, , "Error in Save Script")
        End Try
    End Sub

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub
End Class
