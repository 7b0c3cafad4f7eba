Imports System.Data.OleDb

''' <summary>
''' What the Excel reports share: the current query and reader, writing a query's result into a
''' sheet, and the output folders.
''' </summary>
Module L_program
    Public mySQL As String = ""
    Public rdr As OleDbDataReader

    ''' <summary>
    ''' Writes each row and field of the query's result into the sheet, the first field of the first
    ''' row at (row, col), each next field one column right and each next row one row down. Nulls
    ''' leave their cells as they are.
    ''' </summary>
    Public Sub CFRXLOut(ByVal ws As Object, ByVal sql As String, ByVal row As Integer, ByVal col As Integer)
        Using conn As New OleDbConnection(String.Format(strConnBD, strBD))
            conn.Open()
            Dim reader As OleDbDataReader = New OleDbCommand(sql, conn).ExecuteReader()
            Dim i As Integer = 0
            While reader.Read()
                For j As Integer = 0 To reader.FieldCount - 1
                    If Not reader.IsDBNull(j) Then ws.cells(row + i, col + j).value = reader(j)
                Next
                i += 1
            End While
            reader.Close()
        End Using
    End Sub

    ''' <summary>The text in «» quotes.</summary>
    Public Function Кавычки(ByVal text As String) As String
        Return "«" & text & "»"
    End Function

    ''' <summary>Makes the cells of the row from firstColumn to lastColumn bold.</summary>
    Public Sub СтрокаЖирно(ByVal ws As Object, ByVal row As Integer, ByVal firstColumn As Integer, ByVal lastColumn As Integer)
        For col As Integer = firstColumn To lastColumn
            ws.cells(row, col).Font.Bold = True
        Next
    End Sub

    ''' <summary>Ends the Excel processes that a failed report left behind.</summary>
    Public Sub KillKillEXCEL()
        For Each p In Process.GetProcessesByName("EXCEL")
            p.Kill()
        Next
    End Sub

    ''' <summary>Makes Выходные_документы and its folder for today (year_month_day) under the current directory.</summary>
    Public Sub L_СозданиеПапки_ПодПапки()
        IO.Directory.CreateDirectory(IO.Directory.GetCurrentDirectory() & "\Выходные_документы\" & Year(Now) & "_" & Month(Now) & "_" & Microsoft.VisualBasic.DateAndTime.Day(Now))
    End Sub
End Module
