' Stand-in for Excel's automation object, for machines without Excel. CreateObject("Excel.Application")
' finds Excel.Application by its full name in this dll beside App.exe. It holds only what the output
' routines call late-bound. SaveAs writes the workbook as plain text: for each sheet its name on a
' line, then its rows from row 1, cells tab-separated from column A, numbers in invariant culture.
Namespace Excel

Public Class Application
    Public ReadOnly Property Workbooks As New Workbooks
    Public Property DisplayAlerts As Boolean = True
    ' The version of a current Excel, which saves in the 97-2003 format as code 56.
    Public ReadOnly Property Version As String = "16.0"

    ' Nothing runs behind the object, so there is nothing to stop.
    Public Sub Quit()
    End Sub
End Class

Public Class Workbooks
    Public Function Add() As Workbook
        Return New Workbook
    End Function

    ' A workbook reaches disk only through SaveAs or Save, so closing has nothing to do.
    Public Sub Close()
    End Sub
End Class

Public Class Workbook
    Public ReadOnly Property Worksheets As New Sheets
    Private SavedAs As String

    ' Any FileFormat code is taken; the text written is the same. IO errors go to the caller.
    Public Sub SaveAs(Filename As String, Optional FileFormat As Object = Nothing)
        SavedAs = Filename
        Save()
    End Sub

    Public Sub Save()
        Using w As New StreamWriter(SavedAs)
            For Each s As Worksheet In Worksheets
                w.WriteLine(s.Name)
                s.Write(w)
            Next
        End Using
    End Sub

    Public Sub Close()
    End Sub
End Class

' The sheets in tab order. A new workbook has Sheet1 to Sheet3, with Sheet1 active.
Public Class Sheets
    Implements IEnumerable
    Friend ReadOnly List As New List(Of Worksheet)
    Friend Active As Worksheet
    Private LastSheetNumber As Integer = 3

    Public Sub New()
        For i = 1 To LastSheetNumber
            List.Add(New Worksheet(Me, "Sheet" & i))
        Next
        Active = List(0)
    End Sub

    ' As in Excel, the new sheet goes before the active one and becomes active: Sheet4, Sheet5, ...
    Public Function Add() As Worksheet
        LastSheetNumber += 1
        Dim s As New Worksheet(Me, "Sheet" & LastSheetNumber)
        List.Insert(List.IndexOf(Active), s)
        Active = s
        Return s
    End Function

    ' Sheet names match ignoring case, as in Excel.
    Default Public ReadOnly Property Item(Name As String) As Worksheet
        Get
            Dim s = List.Find(Function(x) String.Equals(x.Name, Name, StringComparison.OrdinalIgnoreCase))
            If s Is Nothing Then Throw New ArgumentException("Subscript out of range: no sheet " & Name)
            Return s
        End Get
    End Property

    ' Walks a copy, so deleting a sheet inside a For Each does not cut the loop short.
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return List.ToArray().GetEnumerator()
    End Function
End Class

Public Class Worksheet
    Friend Const MaxRows = 1048576, MaxColumns = 16384
    Private ReadOnly Parent As Sheets
    ' Cell values by row, then by column, both from 1.
    Private ReadOnly Data As New Dictionary(Of Integer, Dictionary(Of Integer, Object))
    Public Property Name As String

    Friend Sub New(Parent As Sheets, Name As String)
        Me.Parent = Parent
        Me.Name = Name
    End Sub

    ' The sheet to the right of a deleted active sheet (or else to its left) becomes active.
    Public Sub Delete()
        Dim i = Parent.List.IndexOf(Me)
        Parent.List.Remove(Me)
        If Parent.Active Is Me Then Parent.Active = Parent.List(Math.Min(i, Parent.List.Count - 1))
    End Sub

    ' An A1 address: "C8", "a:b" (whole columns) or "1:7" (whole rows).
    Public Function Range(Address As String) As Range
        Dim p = Address.Split(":"c)
        Dim r1, c1, r2, c2 As Integer
        Parse(p(0), 1, 1, r1, c1)
        Parse(p(p.Length - 1), MaxRows, MaxColumns, r2, c2)
        Return New Range(Me, r1, c1, r2 - r1 + 1, c2 - c1 + 1)
    End Function

    ' A part without a row number or without column letters reaches to the given edge.
    Private Shared Sub Parse(Part As String, EdgeRow As Integer, EdgeColumn As Integer, ByRef Row As Integer, ByRef Column As Integer)
        Column = 0
        For Each ch In Part.ToUpperInvariant().Where(AddressOf Char.IsLetter)
            Column = Column * 26 + AscW(ch) - AscW("A"c) + 1
        Next
        If Column = 0 Then Column = EdgeColumn
        Dim digits = New String(Part.Where(AddressOf Char.IsDigit).ToArray())
        Row = If(digits = "", EdgeRow, CInt(digits))
    End Sub

    Public Function Rows(Address As String) As Range
        Return Range(Address)
    End Function

    Public Function Columns(Optional Address As String = "A:XFD") As Range
        Return Range(Address)
    End Function

    Public ReadOnly Property Cells As Range
        Get
            Return New Range(Me, 1, 1, MaxRows, MaxColumns)
        End Get
    End Property

    Friend Sub SetCell(Row As Integer, Column As Integer, Value As Object)
        If Not Data.ContainsKey(Row) Then Data(Row) = New Dictionary(Of Integer, Object)
        Data(Row)(Column) = Value
    End Sub

    ' Rows 1 to the last used one, each from column A to its last used cell; an unused row is blank.
    Friend Sub Write(w As TextWriter)
        For r = 1 To Data.Keys.DefaultIfEmpty().Max()
            Dim row As Dictionary(Of Integer, Object) = Nothing
            If Data.TryGetValue(r, row) Then
                w.Write(String.Join(vbTab, Enumerable.Range(1, row.Keys.Max()).Select(
                    Function(c) If(row.ContainsKey(c), String.Format(CultureInfo.InvariantCulture, "{0}", row(c)), ""))))
            End If
            w.WriteLine()
        Next
    End Sub
End Class

' A block of RowCount x ColumnCount cells whose top-left cell is at Row, Column.
Public Class Range
    Private ReadOnly Sheet As Worksheet
    Private ReadOnly Row, Column, RowCount, ColumnCount As Integer

    Friend Sub New(Sheet As Worksheet, Row As Integer, Column As Integer, RowCount As Integer, ColumnCount As Integer)
        Me.Sheet = Sheet
        Me.Row = Row
        Me.Column = Column
        Me.RowCount = RowCount
        Me.ColumnCount = ColumnCount
    End Sub

    Public Function Resize(RowSize As Integer, ColumnSize As Integer) As Range
        Return New Range(Sheet, Row, Column, RowSize, ColumnSize)
    End Function

    ' sheet.Cells(r, c) = value and sheet.Cells(r, c).Value: the cell at r, c counted from this
    ' block's top-left cell.
    Default Public Property Item(RowIndex As Integer, ColumnIndex As Integer) As Object
        Get
            Return New Range(Sheet, Row + RowIndex - 1, Column + ColumnIndex - 1, 1, 1)
        End Get
        Set(value As Object)
            Sheet.SetCell(Row + RowIndex - 1, Column + ColumnIndex - 1, value)
        End Set
    End Property

    ' A 2-D array lands from its top-left corner, only as much as the block holds (the callers
    ' pass larger arrays); any other value goes into every cell of the block.
    Public WriteOnly Property Value As Object
        Set(v As Object)
            Dim a = TryCast(v, Array)
            For r = 0 To RowCount - 1
                For c = 0 To ColumnCount - 1
                    Sheet.SetCell(Row + r, Column + c, If(a Is Nothing, v, a.GetValue(a.GetLowerBound(0) + r, a.GetLowerBound(1) + c)))
                Next
            Next
        End Set
    End Property

    ' Formats are kept and have no effect on the saved text.
    Public ReadOnly Property Font As New Font
    Public Property ColumnWidth As Object
    Public Property NumberFormat As Object
End Class

Public Class Font
    Public Property Bold As Object
End Class

End Namespace
