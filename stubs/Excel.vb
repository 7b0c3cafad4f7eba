' Stand-in for Microsoft Excel's automation object Excel.Application, which can't be had here (no
' COM, no Excel). CreateObject("Excel.Application") makes this class. It holds only the members the
' reports call and hands reading and writing .xls workbooks to NPOI.
Imports System.Runtime.InteropServices
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Namespace ExcelStandIn

    <ComVisible(True), ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Workbooks As Workbooks
        Public Property ActiveWorkbook As Workbook

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public Sub Quit()
            ' This only forgets the workbook, whereas Excel's Quit ends the application.
            ActiveWorkbook = Nothing
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly app As Application

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        Public Function Open(filename As String) As Workbook
            Using s As New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
                app.ActiveWorkbook = New Workbook With {.Book = New HSSFWorkbook(s)}
            End Using
            Return app.ActiveWorkbook
        End Function
    End Class

    Public Class Workbook
        Friend Book As HSSFWorkbook
        Friend DateStyle As ICellStyle

        Public Function Sheets(name As String) As Worksheet
            Dim sheet As ISheet = Book.GetSheet(name)
            If sheet Is Nothing Then Throw New ArgumentException("Нет листа " & name)
            Return New Worksheet With {.Book = Me, .Sheet = sheet}
        End Function

        Public Sub SaveAs(filename As String)
            Using s As New IO.FileStream(filename, IO.FileMode.Create)
                Book.Write(s)
            End Using
        End Sub

        ''' <summary>
        ''' saveChanges is ignored and nothing is written, whereas Excel saves the workbook when
        ''' SaveChanges is True.
        ''' </summary>
        Public Sub Close(Optional saveChanges As Object = Nothing)
            Book = Nothing
        End Sub
    End Class

    Public Class Worksheet
        Friend Book As Workbook
        Friend Sheet As ISheet

        Public Sub [Select]()
        End Sub

        Public Function Cells(row As Integer, column As Integer) As Cell
            Dim r As IRow = If(Sheet.GetRow(row - 1), Sheet.CreateRow(row - 1))
            Return New Cell With {.Book = Book, .Cell = If(r.GetCell(column - 1), r.CreateCell(column - 1))}
        End Function

        ''' <summary>A range given by an address such as "A18"; only its row is used.</summary>
        Public Function Range(address As String) As Range
            Return New Range With {.Sheet = Sheet, .Row = CInt(Text.RegularExpressions.Regex.Match(address, "\d+").Value) - 1}
        End Function
    End Class

    Public Class Range
        Friend Sheet As ISheet
        Friend Row As Integer

        Public ReadOnly Property EntireRow As Range
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Inserts a row here, moving this row and those below it down; the new row takes the format of the row below it.</summary>
        Public Sub Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing)
            ' Shift and CopyOrigin are ignored. Excel by default takes the new row's format from
            ' the row above, while this stub takes it from the row that held this address before
            ' the shift.
            If Row <= Sheet.LastRowNum Then Sheet.ShiftRows(Row, Sheet.LastRowNum, 1, True, False)
            Dim below As IRow = Sheet.GetRow(Row + 1)
            Dim added As IRow = Sheet.CreateRow(Row)
            If below IsNot Nothing Then
                For Each c As ICell In below.Cells
                    added.CreateCell(c.ColumnIndex).CellStyle = c.CellStyle
                Next
            End If
        End Sub
    End Class

    Public Class Cell
        Friend Book As Workbook
        Friend Cell As ICell

        Public Property Value As Object
            Get
                Select Case Cell.CellType
                    Case CellType.Numeric
                        If DateUtil.IsCellDateFormatted(Cell) Then Return Cell.DateCellValue
                        Return Cell.NumericCellValue
                    Case CellType.String
                        Return Cell.StringCellValue
                    Case CellType.Boolean
                        Return Cell.BooleanCellValue
                    ' Formula cells give Nothing here, whereas Excel returns the formula's
                    ' calculated value.
                    Case Else
                        Return Nothing
                End Select
            End Get
            Set(v As Object)
                If v Is Nothing OrElse IsDBNull(v) Then
                    Cell.SetCellType(CellType.Blank)
                ElseIf TypeOf v Is Date Then
                    If Book.DateStyle Is Nothing Then
                        Book.DateStyle = Book.Book.CreateCellStyle()
                        Book.DateStyle.DataFormat = Book.Book.CreateDataFormat().GetFormat("dd.mm.yyyy")
                    End If
                    Cell.SetCellValue(CDate(v))
                    Cell.CellStyle = Book.DateStyle
                ElseIf TypeOf v Is Boolean Then
                    Cell.SetCellValue(CBool(v))
                ElseIf TypeOf v Is String Then
                    Cell.SetCellValue(CStr(v))
                ElseIf IsNumeric(v) Then
                    Cell.SetCellValue(CDbl(v))
                Else
                    Cell.SetCellValue(v.ToString())
                End If
            End Set
        End Property

        Public Sub [Select]()
        End Sub

        Public ReadOnly Property Font As CellFont
            Get
                Return New CellFont With {.Book = Book, .Cell = Cell}
            End Get
        End Property
    End Class

    Public Class CellFont
        Friend Book As Workbook
        Friend Cell As ICell

        Public WriteOnly Property Bold As Boolean
            Set(v As Boolean)
                ' A fresh default font replaces the cell's font, so its name, size and other
                ' settings are lost, whereas Excel changes only the weight. Bold is also
                ' write-only here, unlike in Excel.
                Dim font As IFont = Book.Book.CreateFont()
                font.IsBold = v
                Dim style As ICellStyle = Book.Book.CreateCellStyle()
                style.CloneStyleFrom(Cell.CellStyle)
                style.SetFont(font)
                Cell.CellStyle = style
            End Set
        End Property
    End Class

End Namespace
