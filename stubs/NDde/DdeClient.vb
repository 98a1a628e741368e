'Stand-in for the NDde library's DDE client, which needs Windows and a running Excel. It plays the
'conversation on a plain CSV file: the sheet named by the topic, in a folder named by the service,
'under the working folder (Excel/Sheet1.csv). The sheet is open while that file is there.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Client
    Public Class DdeClient
        Private ReadOnly sheet As String
        Private connected As Boolean

        Public Sub New(ByVal service As String, ByVal topic As String, ByVal synchronizingObject As ISynchronizeInvoke)
            sheet = Path.Combine(service, topic & ".csv")
        End Sub

        Public Sub Connect()
            If Not File.Exists(sheet) Then Throw New IOException("The client failed to connect: " & sheet & " is not open.")
            connected = True
        End Sub

        Public Sub StartAdvise(ByVal item As String, ByVal format As Integer, ByVal hot As Boolean, ByVal timeout As Integer)
            Cell(item)
        End Sub

        'Writes data into the cell that item names (R<row>C<column>) and keeps the other cells.
        Public Sub Poke(ByVal item As String, ByVal data As String, ByVal timeout As Integer)
            Dim rc = Cell(item)
            Dim rows = File.ReadAllLines(sheet).Select(Function(line) line.Split(","c).ToList()).ToList()
            Do While rows.Count < rc(0)
                rows.Add(New List(Of String))
            Loop
            Dim row = rows(rc(0) - 1)
            Do While row.Count < rc(1)
                row.Add("")
            Loop
            row(rc(1) - 1) = data
            File.WriteAllLines(sheet, rows.Select(Function(r) String.Join(",", r)))
        End Sub

        Private Function Cell(ByVal item As String) As Integer()
            If Not connected Then Throw New InvalidOperationException("The client is not connected.")
            Dim m = Regex.Match(item, "^R(\d+)C(\d+)$")
            If Not m.Success Then Throw New ArgumentException("Not a cell: " & item)
            Return {CInt(m.Groups(1).Value), CInt(m.Groups(2).Value)}
        End Function
    End Class
End Namespace
