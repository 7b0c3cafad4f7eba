' Builds an Excel report of summed lot figures (contract count, area, volumes and payments) for
' either one whole region or one forestry, read from an OLE DB database and written into a copy of
' a template workbook. The single procedure checks for the template, prepares a dated output
' folder and file name, and opens the template through late-bound Excel automation. It then
' chooses one of two query shapes depending on whether the forestry code is "00". Each query is
' first read through to count its rows so the sheet can be grown, and the same SQL text is then
' handed to CFRXLOut with a target row and column. The filled sheet is numbered, saved under the
' output name and Excel is shut down, while errors are reported and the connection and progress
' form are closed.
#Region "Imports"

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.IO.Directory
Imports System.IO.StreamReader
Imports System.IO.StreamWriter

#End Region 'Imports


Partial Module L_Аналитика


#Region "Отчёт ОИП_2 пункт 2.2"
    '===1====ОтчётИТОГ_Раздел_2_2_лесн==========
    Sub L_Отчёт_Раздел_2_2_лесн()

        ' The Using block disposes the connection on every exit path, including the early Exit Sub
        ' when the template is missing, in addition to the explicit Close calls.
        Using cn1 As New OleDbConnection(String.Format(Параметры.strConnBD, Параметры.strBD))
            Try
                cn1.Open()
                '=============
                Dim num_r As Integer = 0
                Dim cou_rows As Integer = 0
                Dim num_col_pp As Integer = 2
                Dim num_col As Integer = 0
                Dim num_row As Integer = 0
                Dim zap_Конец As Integer
                Dim curr_Path As String = GetCurrentDirectory() ' получение текущей директории 
                Dim myXL As Object
                Dim str_selSubAll As String = ""
                Dim myOutFILE As String = ""
                Dim koment1 As String = ""
                ' The folder name is built from year, month and day without zero padding, so month
                ' 3 and day 5 give a name ending "_3_5".
                Dim fullPatchToFile As String = curr_Path & "\" & "Выходные_документы\" & YEAR(Now) & "_" & Month(Now) & "_" & Microsoft.VisualBasic.DateAndTime.Day(Now)
                Dim cmd_One As OleDbCommand
                Dim str_where_lesOrSub As String = ""
                Dim strWhere_Query_NoPO_2014 As String = " and ((Лоты.Лот_Номер)<>0)"
                Dim strWhere_Query_NoPO_2015 As String = " and ((Лоты.Лот_Номер)=0)"
                Dim strFILE As String = curr_Path & "\" & "Шаблоны\" & "13-ОIP_3_шаблон.xls"
                ' Dir returns an empty string when the file does not exist, so the procedure stops
                ' before Excel is started or anything is written.
                If Dir(strFILE) = "" Then
                    MsgBox("В текущей директории не найден файл шаблона 13-ОIP_3_шаблон.xls")
                    cn1.Close()
                    Exit Sub
                End If
                'Создание папки и подпапки для выходного отчёта при их отсутсвии
                L_СозданиеПапки_ПодПапки()
                ' The file name combines period, year, subject and forestry codes, so each
                ' selection gets its own file, while repeating the same selection on the same day
                ' reuses the name.
                myOutFILE = fullPatchToFile & "\" & "13-ОИП_Таблица_3_" & Параметры.codePeriod & "_" & Параметры.codeYear & "_" & Параметры.codeSub & "_" & Параметры.codeLes & ".xls"

                If Dir(myOutFILE) <> "" Then
                    ' Any earlier report with the same name is deleted before the new one is
                    ' saved.
                    Kill(myOutFILE)
                End If

                L_Выполнение_ПБ.Show()
                L_Выполнение_ПБ.LabelFile.Text = "Заполнение сводного отчёта... "
                L_Выполнение_ПБ.Refresh()

                ' Excel is late bound, so every member call on myXL and the sheet objects is
                ' resolved only at run time.
                myXL = CreateObject("Excel.Application") 'Создание не видимого приложения Excel
                Параметры.myWB = myXL.Workbooks.Open(filename:=strFILE)
                'запись в ячейки
                num_row = 16
                num_col_pp = 2
                Параметры.myWS = myXL.ActiveWorkbook.Sheets("13-ОИП_таблица 3")
                Параметры.myWS.select()

                mySQL = "SELECT Сп_ПериодОтчёта.Наименование  FROM Сп_ПериодОтчёта  WHERE (((Сп_ПериодОтчёта.КодПериодаОтчёта)=?));"
                cmd_One = New OleDbCommand(mySQL, cn1)
                ' OLE DB binds "?" placeholders by position, not by name; a Nothing period code is
                ' sent as an empty string.
                cmd_One.Parameters.AddWithValue("@КодПериодаОтчёта", If(Параметры.codePeriod, ""))
                rdr = cmd_One.ExecuteReader
                ' Each returned row overwrites cell C7, so if several rows match, the last one
                ' remains; if none match, the template text stays.
                Do While rdr.Read
                    Параметры.myWS.cells(7, 3).value = ("за " & rdr(0) & " " & Параметры.codeYear & " года") 'строка со временным интервалом в периодах отчёта
                Loop
                rdr.Close()
                '-----------------------------------------------------------
                'Определение области выборки
                '------------------------------------------------------------
                If Параметры.codeLes = "00" Then

                    'Запись в отчёт название субъекта

                    koment1 = Кавычки(frmГлавная.cmbox_Субъект.Text)
                    Параметры.myWS.cells(9, 1).value = (frmГлавная.cmbox_Субъект.Text)

                    Параметры.myWS.cells(13, 1).value = ("№ п/п")

                    ' Period "1" limits the sum to that single period, while any other code sums
                    ' every period of the year for the subject.
                    If Параметры.codePeriod = "1" Then
                        str_where_lesOrSub = " WHERE(((Лоты.Год) = '" & Параметры.codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & Параметры.codeSub & "')  AND  ((Лоты.Период) = '" & Параметры.codePeriod & "')) and ((Лоты.Лот_Номер)=0)"
                    Else
                        str_where_lesOrSub = " WHERE(((Лоты.Год) = '" & Параметры.codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & Параметры.codeSub & "')) and ((Лоты.Лот_Номер)=0)" 'только входной и выходной отчёт, но не итоговые периоды
                    End If

                    ' The appended strWhere_Query_NoPO_2015 repeats the Лот_Номер = 0 condition
                    ' already in the WHERE text, so the filter is unchanged.
                    mySQL = "SELECT Словарь_Лесничеств.НаименованиеЛесничества, Sum(Лоты.Договор_Количество) AS [Sum-Договор_Количество], Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], Sum(Лоты.Объём+Лоты.Объём_дровяной) AS Выражение1, Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], Sum(Лоты.Плата_договор) AS [Sum-Плата_договор], Sum(Лоты.Плата_ставка) AS [Sum-Плата_ставка] FROM Лоты INNER JOIN Словарь_Лесничеств ON (Лоты.КодСубъектаРФ = Словарь_Лесничеств.КодСубъектаРФ) AND (Лоты.КодЛесничестваАук = Словарь_Лесничеств.КодЛесничества)" & str_where_lesOrSub & strWhere_Query_NoPO_2015 & "GROUP BY Словарь_Лесничеств.НаименованиеЛесничества ORDER BY Словарь_Лесничеств.НаименованиеЛесничества;"
                    cmd_One = New OleDbCommand(mySQL, cn1)
                    rdr = cmd_One.ExecuteReader

                    'Определяем количество итоговых записей в контекстном запросе
                    cou_rows = 0
                    ' The reader gives no row count in advance, so it is read to the end, and it
                    ' must be closed before the next command runs on the same connection.
                    Do While rdr.Read
                        cou_rows = cou_rows + 1
                    Loop
                    rdr.Close()
                    zap_Конец = cou_rows

                    ' The template already holds two data rows, so only the surplus is inserted: 5
                    ' forestries give 3 rows inserted at row 18, and the detail block fills rows
                    ' 17 to 21. Two or fewer rows insert nothing.
                    If zap_Конец > 2 Then 'вставка строк при многстрочном разделе отчёта
                        For num_r = 1 To zap_Конец - 2
                            myWS.Range("A18").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
                        Next
                    End If

                    ' The detail rows start at row 17, column B, which leaves column A free for
                    ' the numbering loop below.
                    CFRXLOut(myWS, mySQL, num_row + 1, 2)

                    'всего
                    mySQL = "SELECT  Sum(Лоты.Договор_Количество) AS [Sum-Договор_Количество], Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], Sum(Лоты.Объём)+Sum(Лоты.Объём_дровяной) AS [Sum-Объём_всего], Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], Sum(Лоты.Плата_договор) AS [Sum-Плата_договор], Sum(Лоты.Плата_ставка) AS [Sum-Плата_ставка]  FROM Лоты " & str_where_lesOrSub & strWhere_Query_NoPO_2015
                    ' This totals query has no join and no grouping, so it returns a single row,
                    ' placed in row 16 from column C so that its sums line up under the same
                    ' columns as the per-forestry sums.
                    CFRXLOut(myWS, mySQL, 16, 3)

                Else

                    'Запись в отчёт название субъекта

                    koment1 = Кавычки(frmГлавная.cmbox_Субъект.Text & " " & frmГлавная.cmbox_Лесничество.Text & " лесничество")
                    Параметры.myWS.cells(9, 1).value = (koment1)

                    ' The forestry code is added to the filter here, and the Лот_Номер = 0
                    ' condition comes only from strWhere_Query_NoPO_2015.
                    If Параметры.codePeriod = "1" Then
                        str_where_lesOrSub = " WHERE(((Лоты.Год) = '" & Параметры.codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & Параметры.codeSub & "')  AND ((Лоты.КодЛесничестваАук)='" & Параметры.codeLes & "') and ((Лоты.Период) = '" & Параметры.codePeriod & "')) "
                    Else
                        str_where_lesOrSub = " WHERE(((Лоты.Год) = '" & Параметры.codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & Параметры.codeSub & "')  AND ((Лоты.КодЛесничестваАук)='" & Параметры.codeLes & "')) "
                    End If

                    cou_rows = 0

                    ' Lists one row per record rather than grouped totals. As in the region
                    ' branch, each record beyond the two template rows gets a row inserted.
                    mySQL = "select  Лоты.Период, Словарь_Лесничеств.НаименованиеЛесничества, Лоты.Договор_Количество, Лоты.Площадь_га, Лоты.Объём+Лоты.Объём_дровяной AS Выражение1, Лоты.Объём, Лоты.Объём_дровяной, Лоты.Плата_договор, Лоты.Плата_ставка  FROM Лоты INNER JOIN Словарь_Лесничеств ON (Лоты.КодЛесничестваАук = Словарь_Лесничеств.КодЛесничества) AND (Лоты.КодСубъектаРФ = Словарь_Лесничеств.КодСубъектаРФ)" & str_where_lesOrSub & strWhere_Query_NoPO_2015 & " ORDER BY Лоты.Период;"
                    cmd_One = New OleDbCommand(mySQL, cn1)
                    rdr = cmd_One.ExecuteReader
                    Do While rdr.Read
                        cou_rows = cou_rows + 1
                    Loop
                    rdr.Close()
                    If cou_rows > 2 Then
                        For num_r = 1 To cou_rows - 2
                            myWS.Range("A18").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
                        Next
                    End If
                    ' Records are listed one per row rather than grouped, and they start in column
                    ' A because the first selected field is Период.
                    CFRXLOut(myWS, mySQL, 17, 1)

                End If
                myWS.cells(17, 1).select()
                'Нумерация записей
                num_r = 0
                ' Numbering stops at the first row whose column A already has a value or whose
                ' column B is empty: with names in B17 to B19 and A empty, A17 to A19 receive 1, 2
                ' and 3.
                Do While myWS.cells(17 + num_r, 1).value = "" And myWS.cells(17 + num_r, 2).value <> ""
                    myWS.cells(17 + num_r, 1).value = num_r + 1
                    num_r = num_r + 1
                Loop
                myWS.cells(1, 1).select()

                'Отправка в xls
                myXL.ActiveWorkbook.SaveAs(myOutFILE)
                ' The workbook was just stored by SaveAs, so it is closed without saving again.
                myXL.ActiveWorkbook.close(False)
                myWS = Nothing
                myWB = Nothing
                ' References are dropped and Excel is told to quit, so that no hidden Excel
                ' instance is left running.
                myXL.quit()
                myXL = Nothing
                cn1.Close()
                L_Выполнение_ПБ.Close()
                MsgBox("Файл сохранён " & myOutFILE)

            Catch expError As Exception
                ' Error 55 is reported as the report file being open elsewhere, and any other
                ' error is shown with its number before KillKillEXCEL runs.
                If Err.Number = 55 Then
                    MsgBox("Файл отчёта был открыт ранее. Закройте файл и повторите операцию.")
                Else
                    MsgBox(Err.Number & ": " & expError.Message)
                    KillKillEXCEL()
                End If
                ' The success path's cleanup is skipped when an exception occurs, so the
                ' connection and progress form are closed here instead.
                cn1.Close()
                L_Выполнение_ПБ.Close()
            End Try
        End Using
    End Sub


#End Region 'Отчёт ОИП_2 пункт 2.2

End Module
