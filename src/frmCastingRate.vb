' Edits up to seven costing rows and keeps them in CostSettings.txt under AppPath. Each row has an
' item chosen from a shared list, a text and a value, and each checked row is stored as one
' comma-joined line. Load fills the seven item lists, then puts line n of the file into row n and
' ticks that row's checkbox, whose handler shows the row's panel. Save rewrites the file from the
' checked rows, then reads it back with the same line-to-row rule into the AItem, Item and ItemVal
' globals. Each step overwrites the shared fields i, arr and str before reading them.
Imports System.IO

Public Class frmCastingRate
    ''' <summary>
    ''' i, arr and str are shared by FillCombo, load and save. The arr bound is unused because CostFields
    ''' replaces the array.
    ''' </summary>
    Dim i As Integer
    Dim arr(5) As String
    Dim str As String

    Private Sub frmCastingRate_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Because this runs on every activation, a minimized or maximized form is put back to its
        ' normal size each time it is activated.
        Me.WindowState = FormWindowState.Normal
    End Sub
    ''' <summary>
    ''' Gives all seven item lists the same first TotItem entries of TotalRows. Clearing first means
    ''' a second call adds no duplicates. With TotItem zero or less the loop does not run and the
    ''' lists stay empty.
    ''' </summary>
    Private Sub FillCombo()
        cmbitem1.Items.Clear()
        cmbitem2.Items.Clear()
        cmbitem3.Items.Clear()
        cmbitem4.Items.Clear()
        cmbitem5.Items.Clear()
        cmbitem6.Items.Clear()
        cmbitem7.Items.Clear()
        For i = 0 To TotItem - 1
            cmbitem1.Items.Add(TotalRows(i))
            cmbitem2.Items.Add(TotalRows(i))
            cmbitem3.Items.Add(TotalRows(i))
            cmbitem4.Items.Add(TotalRows(i))
            cmbitem5.Items.Add(TotalRows(i))
            cmbitem6.Items.Add(TotalRows(i))
            cmbitem7.Items.Add(TotalRows(i))
        Next
    End Sub
    Private Sub frmCastingRate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FillCombo()
            Dim inf As New FileInfo(AppPath & "\CostSettings.txt")
            ' With no file yet, every row keeps its designer state and no error is shown.
            If inf.Exists Then
                Dim oread As System.IO.StreamReader
                oread = New System.IO.StreamReader(AppPath & "\CostSettings.txt")
                Using oread
                ' Counting from 1 makes line n of the file go to row n.
                i = 1
                Do Until oread.EndOfStream
                    str = oread.ReadLine()
                    ' The item ends at the first comma and the cost follows the last, so the display
                    ' text keeps its own commas. A line with fewer than three fields throws, and
                    ' loading stops at the message box.
                    arr = CostFields(str)
                    ' There is no Case Else, so lines past the seventh are read and split but
                    ' shown nowhere. Rows that get no line keep their current checkbox and text.
                    Select Case i
                        Case Is = 1
                            ' Setting the box raises chk1_CheckedChanged, which shows Panel1. If
                            ' the box was already ticked, no event fires and the panel keeps its
                            ' current visibility.
                            chk1.Checked = True
                            cmbitem1.Text = arr(0)
                            txtitem1.Text = arr(1)
                            txtval1.Text = arr(2)
                        Case Is = 2
                            chk2.Checked = True
                            cmbitem2.Text = arr(0)
                            txtitem2.Text = arr(1)
                            txtval2.Text = arr(2)
                        Case Is = 3
                            chk3.Checked = True
                            cmbitem3.Text = arr(0)
                            txtitem3.Text = arr(1)
                            txtval3.Text = arr(2)
                        Case Is = 4
                            chk4.Checked = True
                            cmbitem4.Text = arr(0)
                            txtitem4.Text = arr(1)
                            txtval4.Text = arr(2)
                        Case Is = 5
                            chk5.Checked = True
                            cmbitem5.Text = arr(0)
                            txtitem5.Text = arr(1)
                            txtval5.Text = arr(2)
                        Case Is = 6
                            chk6.Checked = True
                            cmbitem6.Text = arr(0)
                            txtitem6.Text = arr(1)
                            txtval6.Text = arr(2)
                        Case Is = 7
                            chk7.Checked = True
                            cmbitem7.Text = arr(0)
                            txtitem7.Text = arr(1)
                            txtval7.Text = arr(2)
                    End Select
                    i = i + 1
                Loop
                oread.Close()
                End Using
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, , "Error in Load Costing")
        End Try
    End Sub

    Private Sub cmdsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdsave.Click
        Try
            ' This constructor replaces the file, so rows unticked now drop out of it. Only
            ' checked rows are written, in order, so the file is compacted. For example, with rows
            ' 1 and 3 ticked the file gets two lines, and the next load puts row 3's values into
            ' row 2.
            Dim swrite As New System.IO.StreamWriter(AppPath & "\CostSettings.txt")
            If chk1.Checked = True Then
                swrite.WriteLine(cmbitem1.Text & "," & txtitem1.Text & "," & txtval1.Text)
            End If
            If chk2.Checked = True Then
                swrite.WriteLine(cmbitem2.Text & "," & txtitem2.Text & "," & txtval2.Text)
            End If
            If chk3.Checked = True Then
                swrite.WriteLine(cmbitem3.Text & "," & txtitem3.Text & "," & txtval3.Text)
            End If
            If chk4.Checked = True Then
                swrite.WriteLine(cmbitem4.Text & "," & txtitem4.Text & "," & txtval4.Text)
            End If
            If chk5.Checked = True Then
                swrite.WriteLine(cmbitem5.Text & "," & txtitem5.Text & "," & txtval5.Text)
            End If
            If chk6.Checked = True Then
                swrite.WriteLine(cmbitem6.Text & "," & txtitem6.Text & "," & txtval6.Text)
            End If
            If chk7.Checked = True Then
                swrite.WriteLine(cmbitem7.Text & "," & txtitem7.Text & "," & txtval7.Text)
            End If
            swrite.Close()
            ' Only the AItem globals are emptied here. Item and ItemVal for rows past the new line
            ' count keep the values they held before this save.
            AItem1 = "" : AItem2 = "" : AItem3 = "" : AItem4 = "" : AItem5 = "" : AItem6 = "" : AItem7 = ""
            ' The globals are filled from the file just written, not from the controls, so they
            ' get exactly what a later load would see, compaction included.
            Dim ofileread As New System.IO.StreamReader(AppPath & "\CostSettings.txt")
            Using ofileread
            i = 1
            Do While ofileread.EndOfStream = False
                str = ofileread.ReadLine()
                arr = CostFields(str)
                ' Same line-to-row rule as in load: line n fills the row n globals, and lines past
                ' the seventh are ignored.
                Select Case i
                    Case Is = 1
                        AItem1 = arr(0) : Item1 = arr(1) : ItemVal1 = arr(2)
                    Case Is = 2
                        AItem2 = arr(0) : Item2 = arr(1) : ItemVal2 = arr(2)
                    Case Is = 3
                        AItem3 = arr(0) : Item3 = arr(1) : ItemVal3 = arr(2)
                    Case Is = 4
                        AItem4 = arr(0) : Item4 = arr(1) : ItemVal4 = arr(2)
                    Case Is = 5
                        AItem5 = arr(0) : Item5 = arr(1) : ItemVal5 = arr(2)
                    Case Is = 6
                        AItem6 = arr(0) : Item6 = arr(1) : ItemVal6 = arr(2)
                    Case Is = 7
                        AItem7 = arr(0) : Item7 = arr(1) : ItemVal7 = arr(2)
                End Select
                i = i + 1
            Loop
            ofileread.Close()
            End Using
            ' Reached only when both the write and the read-back succeeded.
            MsgBox("Costing Rate Saved", , "Save")
        Catch ex As Exception
            ' On failure the file may already be rewritten and the AItem globals already emptied
            ' or partly refilled.
            MsgBox(ex.Message & ex.StackTrace, , "Error in Save Costing")
        End Try
    End Sub

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdclose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each checkbox handler ties its panel's visibility to the box, so a row's controls are
    ''' visible only while the row is ticked for saving.
    ''' </summary>
    Private Sub chk1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk1.CheckedChanged
        If chk1.Checked = True Then
            Panel1.Show()
        Else
            Panel1.Hide()
        End If
    End Sub

    Private Sub chk2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk2.CheckedChanged
        If chk2.Checked = True Then
            Panel2.Show()
        Else
            Panel2.Hide()
        End If
    End Sub

    Private Sub chk3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk3.CheckedChanged
        If chk3.Checked = True Then
            Panel3.Show()
        Else
            Panel3.Hide()
        End If
    End Sub

    Private Sub chk4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk4.CheckedChanged
        If chk4.Checked = True Then
            Panel4.Show()
        Else
            Panel4.Hide()
        End If
    End Sub

    Private Sub chk5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk5.CheckedChanged
        If chk5.Checked = True Then
            Panel5.Show()
        Else
            Panel5.Hide()
        End If
    End Sub

    Private Sub chk6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk6.CheckedChanged
        If chk6.Checked = True Then
            Panel6.Show()
        Else
            Panel6.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Row 7 is the last row. Adding a row needs a new checkbox, panel and handler, a Case in both
    ''' load and save, and an If in save.
    ''' </summary>
    Private Sub chk7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk7.CheckedChanged
        If chk7.Checked = True Then
            Panel7.Show()
        Else
            Panel7.Hide()
        End If
    End Sub
End Class
