' Stand-in for Excel (ProgId "Excel.Application"), which this machine lacks: the members the program's
' export calls late-bound. The cells keep the values written to them, and SaveAs writes them to the
' file, one line a row, a tab between cells.

<System.Runtime.InteropServices.ProgId("Excel.Application")>
Public Class ExcelApplication
    Public Workbooks As New ExcelWorkbooks
    Public UserControl, ScreenUpdating, DisplayAlerts, Visible As Boolean
    Public ActiveWindow As New ExcelWindow

    Public ReadOnly Property Application As ExcelApplication
        Get
            Return Me
        End Get
    End Property

    Public Sub Quit()
    End Sub
End Class

Public Class ExcelWorkbooks
    Public Function Add() As ExcelWorkbook
        Return New ExcelWorkbook
    End Function
End Class

Public Class ExcelWorkbook
    Private Sheet As New ExcelWorksheet

    Public Function Worksheets(ByVal index As Integer) As ExcelWorksheet
        ' Every index gives the one sheet, whereas Excel's Worksheets(index) gives the sheet at
        ' that position and fails for one that does not exist.
        Return Sheet
    End Function

    Public Sub Close()
    End Sub
End Class

Public Class ExcelWindow
    Public FreezePanes As Boolean
End Class

Public Class ExcelPageSetup
    Public Orientation, Zoom As Integer
    Public CenterHeader, CenterFooter, PrintTitleRows, PrintTitleColumns As String
End Class

Public Class ExcelWorksheet
    Friend Values As New Dictionary(Of Point, Object)
    Public Name As String
    Public PageSetup As New ExcelPageSetup

    Public Sub Activate()
    End Sub

    Public Function Cells(ByVal row As Integer, ByVal column As Integer) As ExcelRange
        Return New ExcelRange(Me, row, column, row, column)
    End Function

    ' Range("C2"), or the range from one cell to another.
    Public Function Range(ByVal cell1 As Object, Optional ByVal cell2 As Object = Nothing) As ExcelRange
        If TypeOf cell1 Is String Then
            ' Only a single-cell address matches here; a string such as "A1:C3", which Excel takes
            ' as a range, leaves the groups empty, and CInt of an empty string throws.
            Dim m As Match = Regex.Match(cell1, "^([A-Z]+)(\d+)$")
            Dim column As Integer = 0
            For Each ch As Char In m.Groups(1).Value
                column = column * 26 + Asc(ch) - 64
            Next
            Return Cells(CInt(m.Groups(2).Value), column)
        End If
        Return New ExcelRange(Me, cell1.Row1, cell1.Column1, cell2.Row1, cell2.Column1)
    End Function

    Public Function Columns(ByVal column As Integer) As ExcelRange
        Return New ExcelRange(Me, 1, column, 1048576, column)
    End Function

    Public Function Rows(ByVal row As Integer) As ExcelRange
        Return New ExcelRange(Me, row, 1, row, 16384)
    End Function

    Public Sub SaveAs(ByVal fileName As String)
        Dim lastRow, lastColumn As Integer
        For Each p As Point In Values.Keys
            lastRow = Math.Max(lastRow, p.Y)
            lastColumn = Math.Max(lastColumn, p.X)
        Next
        Using w As New IO.StreamWriter(fileName, False, System.Text.Encoding.UTF8)
            For r As Integer = 1 To lastRow
                Dim line(lastColumn - 1) As String
                For c As Integer = 1 To lastColumn
                    If Values.ContainsKey(New Point(c, r)) Then line(c - 1) = Values(New Point(c, r)).ToString
                Next
                w.WriteLine(String.Join(vbTab, line))
            Next
        End Using
    End Sub
End Class

Public Class ExcelRange
    Private Sheet As ExcelWorksheet
    Public Row1, Column1, Row2, Column2 As Integer
    Public NumberFormatLocal As String
    Public HorizontalAlignment As Integer
    Public ColumnWidth As Double
    Public Interior As New ExcelInterior
    Public Borders As New ExcelBorders

    Friend Sub New(ByVal owner As ExcelWorksheet, ByVal r1 As Integer, ByVal c1 As Integer, ByVal r2 As Integer, ByVal c2 As Integer)
        ' Rows and columns count from 1, as in Excel.
        If r1 < 1 Or c1 < 1 Then Throw New ArgumentOutOfRangeException("row, column", "Rows and columns count from 1.")
        Sheet = owner
        Row1 = r1
        Column1 = c1
        Row2 = r2
        Column2 = c2
    End Sub

    Public Property Value As Object
        Get
            ' Only the top-left cell is read, while Excel returns an array of all values for a
            ' range of several cells.
            Return If(Sheet.Values.ContainsKey(New Point(Column1, Row1)), Sheet.Values(New Point(Column1, Row1)), Nothing)
        End Get
        Set(ByVal v As Object)
            For r As Integer = Row1 To Row2
                For c As Integer = Column1 To Column2
                    Sheet.Values(New Point(c, r)) = v
                Next
            Next
        End Set
    End Property

    Public ReadOnly Property EntireColumn As ExcelRange
        Get
            Return New ExcelRange(Sheet, 1, Column1, 1048576, Column2)
        End Get
    End Property

    Public Sub AutoFit()
    End Sub

    Public Sub [Select]()
    End Sub
End Class

Public Class ExcelInterior
    Public Color As Integer
End Class

Public Class ExcelBorders
    Public LineStyle As Object
    Public Weight As Integer
End Class
