' Builds section 2 of the auction report as an Excel workbook: it opens a template, fills it with
' lot data read over OleDb and saves it under a dated output folder. The single procedure reads
' its selection from shared state set elsewhere (codeSub, codePeriod, codeYear, codeLes and the
' main form's combo boxes) and works through the shared myWB, myWS, mySQL and rdr. Order matters:
' the matching lots are counted first so the template can be widened with blank rows, then the
' totals and detail rows are written, and only then are the detail rows numbered. Excel is driven
' by late binding, so every sheet call is resolved at run time.
Imports System.Data.OleDb

Module L_Аналитика
    '-------------------------------Вывод результатов запросов в лист Excel -------------
    Sub L_Отчёт_Раздел_2_аукционы()
        ' The connection string comes from formatting strConnBD with strBD, and the Using block
        ' disposes the connection even on the early Exit Sub and the Catch path.
        Using cnn = New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
            Try
                cnn.Open()
                Dim iRow, iStrTab, j, k, bStrTab As Integer
                Dim app As Object
                Dim iCountRows As Integer
                Dim ny As String = ""
                Dim myHISTORYDIR As String
                Dim myDopPath_ПоАукционамПлощадьОбъёмЕловые As String
                Dim myFullTemplatesPath_ПоАукционамПлощадьОбъёмЕловые As String
                Dim NewPath_ПоАукционамПлощадьОбъёмЕловые As String
                Dim whatArraySUMM As String = ""
                Dim cmd As OleDbCommand

                iStrTab = 0
                iRow = 2

                k = 0
                bStrTab = 0


                Dim myCurrentDir = System.IO.Directory.GetCurrentDirectory
                ' The folder name is year_month_day of today with no zero padding, so every run on
                ' the same day writes into the same folder.
                myHISTORYDIR = myCurrentDir & "\Выходные_документы\" & Year(Now) & "_" & Month(Now) & "_" & Microsoft.VisualBasic.Day(Now)
                myDopPath_ПоАукционамПлощадьОбъёмЕловые = ""

                myFullTemplatesPath_ПоАукционамПлощадьОбъёмЕловые = myCurrentDir & "\Шаблоны\13-ОIP_2_шаблон_аукционы.xls"

                ' For subject code 47 both the totals and detail queries below return one extra
                ' column (Объём_заготовки_еловых), so this template and those two queries must be
                ' changed together.
                If codeSub = "47" Then
                    myFullTemplatesPath_ПоАукционамПлощадьОбъёмЕловые = myCurrentDir & "\Шаблоны\13-ОIP_2_шаблон_аукционы_Магадан.xls"
                End If


                ' Dir returns an empty string when the path does not exist; the message names the
                ' default template even when the code-47 variant is the one checked.
                If Dir(myFullTemplatesPath_ПоАукционамПлощадьОбъёмЕловые) = "" Then
                    MsgBox("В текущей директории не найден файл шаблона 13-ОIP_2_шаблон_аукционы.xls")
                    cnn.Close()
                    Exit Sub
                End If

                ' Called before the output path is built and long before SaveAs writes into the
                ' dated folder.
                Call L_СозданиеПапки_ПодПапки()

                NewPath_ПоАукционамПлощадьОбъёмЕловые = ""
                ' The name carries the whole selection, e.g. period 2, subject 47, forestry 00
                ' gives ...\13-ОИП_Раздел_2_аук_2_<year>_47_00.xls, so each selection gets its own
                ' file.
                NewPath_ПоАукционамПлощадьОбъёмЕловые = myHISTORYDIR & "\13-ОИП_Раздел_2_аук_" & codePeriod & "_" & codeYear & "_" & codeSub & "_" & codeLes & ".xls"

                ' An earlier file of the same name is deleted first so that SaveAs at the end can
                ' write to that path.
                If Dir(NewPath_ПоАукционамПлощадьОбъёмЕловые) <> "" Then
                    Kill(NewPath_ПоАукционамПлощадьОбъёмЕловые)
                End If


                ' The progress form is closed both after a successful save and in the Catch block.
                L_Выполнение_ПБ.Show()
                L_Выполнение_ПБ.LabelFile.Text = "Заполнение отчёта по аукционам... "
                L_Выполнение_ПБ.Refresh()

                'Создаем объект Excel
                app = CreateObject("Excel.Application")
                ' The template is opened directly, but the result is written with SaveAs under the
                ' new path and then closed without saving, so the template file itself is not
                ' overwritten.
                myWB = app.Workbooks.Open(filename:=myFullTemplatesPath_ПоАукционамПлощадьОбъёмЕловые)
                ' Detail rows start at row 16; the totals are written at row 15 and the period
                ' caption at row 5, column 5.
                iStrTab = 16
                iRow = 2
                myWS = app.ActiveWorkbook.Sheets("13-ОИП_раздел 2")
                myWS.select()

                'заполняем датой отчета
                mySQL = "SELECT Сп_ПериодОтчёта.Наименование " & _
                          " FROM Сп_ПериодОтчёта " & _
                          " WHERE (((Сп_ПериодОтчёта.КодПериодаОтчёта)=?));"
                cmd = New OleDbCommand(mySQL, cnn)
                cmd.Parameters.AddWithValue("?", codePeriod)
                ' The single ? parameter is bound by position to codePeriod; if several rows
                ' match, the last one read sets the caption, and if none match E5 keeps the
                ' template text.
                rdr = cmd.ExecuteReader()
                While rdr.Read()
                    myWS.cells(5, 5).value = "за " & rdr(0) & " " & codeYear & " года"
                End While
                rdr.Close()

                ' The two branches differ only in the caption at row 7 and in the extra
                ' КодЛесничестваАук filter; the queries and cell positions are otherwise
                ' identical.
                If codeLes = "00" Then 'если не выбрано конкретное лесничество, то идёт отчёт по всем лесничествам
                    ny = Кавычки(frmГлавная.cmbox_Субъект.Text)
                    myWS.cells(7, 1).value = frmГлавная.cmbox_Субъект.Text
                    ' Period code 1 adds a filter on Лоты.Период; any other period code takes all
                    ' lots of the year and subject. Lots with Лот_Номер 0 are excluded in every
                    ' case.
                    If codePeriod = "1" Then
                        whatArraySUMM = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "') " & _
                            " AND  ((Лоты.Период) = '" & codePeriod & "') and ((Лоты.Лот_Номер)<>0)) "
                    Else
                        whatArraySUMM = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "') and ((Лоты.Лот_Номер)<>0)) "
                    End If

                    mySQL = " SELECT Лоты.*  FROM Лоты " & whatArraySUMM
                    cmd = New OleDbCommand(mySQL, cnn)
                    rdr = cmd.ExecuteReader()
                    iCountRows = 0
                    ' The rows are counted by reading them all, because the data reader gives no
                    ' row count up front; the filter is the same one the detail query uses.
                    While rdr.Read()
                        iCountRows = iCountRows + 1
                    End While
                    rdr.Close()

                    ' The template has one detail row (16), so N lots need N−1 more: e.g. 5 lots
                    ' insert 4 rows at row 17, giving rows 16–20. With 0 or 1 lot nothing is
                    ' inserted. Shift -4121 is Excel's shift-down constant and CopyOrigin 1 takes
                    ' formatting from below.
                    If iCountRows > 1 Then
                        For j = 1 To iCountRows - 1
                            myWS.Range("A17").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
                        Next j
                    End If

                    If codeSub = "47" Then
                        ' The '' AS В1 and '' AS В2 columns hold empty strings that sit between
                        ' the sums in the column order handed to CFRXLOut.
                        mySQL = "SELECT Sum(Лоты.Договор_Количество) AS [Sum-Договор_Количество], '' AS В1, Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], " & _
                                "Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) as D5, Sum(Лоты.КолвоЕлок) AS [Sum-КолвоЕлок], " & _
                                "Sum(Лоты.Объём_заготовки_еловых) AS [Sum-КолвоОбъемЕлок], '' AS В2, Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], " & _
                                "Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот] " & _
                                " FROM Лоты " & whatArraySUMM
                    Else
                        mySQL = "SELECT Sum(Лоты.Договор_Количество) AS [Sum-Договор_Количество], '' AS В1, Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], " & _
                                "Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) as D5, Sum(Лоты.КолвоЕлок) AS [Sum-КолвоЕлок], '' AS В2, " & _
                                "Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], " & _
                                "Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот] " & _
                                " FROM Лоты " & whatArraySUMM

                    End If

                    ' CFRXLOut receives the sheet, the totals query and row 15, column 4 as its
                    ' starting cell.
                    CFRXLOut(myWS, mySQL, 15, 4)

                    If codeSub = "47" Then
                        ' IIf writes 'не заключен' for lots whose Договор_Количество is 0; the
                        ' ORDER BY on auction date, forestry, auction number and lot number fixes
                        ' the row order that the numbering loop below follows.
                        mySQL = "SELECT Лоты.Аукцион_Дата, Лоты.ДоговорДата, IIf([Договор_Количество]=0,'не заключен','') AS Выражение1, " & _
                                    "Сл_ПризнакЗаготовкиДревесины.Наименование, Лоты.Площадь_га, Лоты.Объём, Лоты.Объём_дровяной, Лоты.КолвоЕлок, Лоты.Объём_заготовки_еловых, Лоты.Срок, Лоты.Цена_начальная_лот, " & _
                                    "Лоты.Цена_нач_ставка_лот, Лоты.Цена_аукциона_лот " & _
                                    "FROM Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака " & _
                                    whatArraySUMM & " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
                    Else
                        mySQL = "SELECT Лоты.Аукцион_Дата, Лоты.ДоговорДата, IIf([Договор_Количество]=0,'не заключен','') AS Выражение1, " & _
                                    "Сл_ПризнакЗаготовкиДревесины.Наименование, Лоты.Площадь_га, Лоты.Объём, Лоты.Объём_дровяной, Лоты.КолвоЕлок, Лоты.Срок, Лоты.Цена_начальная_лот, " & _
                                    "Лоты.Цена_нач_ставка_лот, Лоты.Цена_аукциона_лот " & _
                                    "FROM Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака " & _
                                    whatArraySUMM & " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
                    End If
                    CFRXLOut(myWS, mySQL, iStrTab, 2)

                    j = 0
                    ' Numbering walks down from row 16 while column B holds a date (Аукцион_Дата
                    ' is the first detail column, placed at column 2) and writes 1, 2, 3… into
                    ' column A; after 3 dated rows it writes 1–3 and stops at row 19.
                    While IsDate(myWS.cells(16 + j, 2).value)
                        j = j + 1
                        myWS.cells(16 + j - 1, 1).value = j
                    End While
                Else '---------------если выбрано конкретное лесничество--------------
                    ' The caption for one forestry joins the subject and forestry combo box texts
                    ' with " лесничество" and passes the result through Кавычки before writing it
                    ' to A7.
                    ny = Кавычки(frmГлавная.cmbox_Субъект.Text & " " & frmГлавная.cmbox_Лесничество.Text & " лесничество")
                    myWS.cells(7, 1).value = ny
                    If codePeriod = "1" Then
                        ' Same filters as the all-forestry branch plus КодЛесничестваАук equal to
                        ' codeLes.
                        whatArraySUMM = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "') " & _
                            " AND  ((Лоты.Период) = '" & codePeriod & "') and ((Лоты.Лот_Номер)<>0) AND ((Лоты.КодЛесничестваАук)='" & codeLes & "')) "
                    Else
                        whatArraySUMM = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "') and ((Лоты.Лот_Номер)<>0) AND ((Лоты.КодЛесничестваАук)='" & codeLes & "')) "
                    End If

                    mySQL = " SELECT Лоты.*  FROM Лоты " & whatArraySUMM
                    cmd = New OleDbCommand(mySQL, cnn)
                    rdr = cmd.ExecuteReader()
                    iCountRows = 0
                    While rdr.Read()
                        iCountRows = iCountRows + 1
                    End While
                    rdr.Close()

                    If iCountRows > 1 Then
                        For j = 1 To iCountRows - 1
                            myWS.Range("A17").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
                        Next j
                    End If

                    If codeSub = "47" Then
                        mySQL = "SELECT Sum(Лоты.Договор_Количество) AS [Sum-Договор_Количество], '' AS В1, Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], " & _
                                "Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) as D5, Sum(Лоты.КолвоЕлок) AS [Sum-КолвоЕлок], " & _
                                "Sum(Лоты.Объём_заготовки_еловых) AS [Sum-КолвоОбъемЕлок], '' AS В2, Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], " & _
                                "Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот] " & _
                                " FROM Лоты " & whatArraySUMM
                    Else
                        mySQL = "SELECT Sum(Лоты.Договор_Количество) AS [Sum-Договор_Количество], '' AS В1, Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], " & _
                                "Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) as D5, Sum(Лоты.КолвоЕлок) AS [Sum-КолвоЕлок], '' AS В2, " & _
                                "Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], " & _
                                "Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот] " & _
                                " FROM Лоты " & whatArraySUMM
                    End If

                    CFRXLOut(myWS, mySQL, 15, 4)

                    If codeSub = "47" Then
                        mySQL = "SELECT Лоты.Аукцион_Дата, Лоты.ДоговорДата, IIf([Договор_Количество]=0,'не заключен','') AS Выражение1, " & _
                                    "Сл_ПризнакЗаготовкиДревесины.Наименование, Лоты.Площадь_га, Лоты.Объём, Лоты.Объём_дровяной, Лоты.КолвоЕлок, Лоты.Объём_заготовки_еловых, Лоты.Срок, Лоты.Цена_начальная_лот, " & _
                                    "Лоты.Цена_нач_ставка_лот, Лоты.Цена_аукциона_лот " & _
                                    "FROM Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака " & _
                                    whatArraySUMM & " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
                    Else

                        mySQL = "SELECT Лоты.Аукцион_Дата, Лоты.ДоговорДата, IIf([Договор_Количество]=0,'не заключен','') AS Выражение1, " & _
                                    "Сл_ПризнакЗаготовкиДревесины.Наименование, Лоты.Площадь_га, Лоты.Объём, Лоты.Объём_дровяной, Лоты.КолвоЕлок, Лоты.Срок, Лоты.Цена_начальная_лот, " & _
                                    "Лоты.Цена_нач_ставка_лот, Лоты.Цена_аукциона_лот " & _
                                    "FROM Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака " & _
                                    whatArraySUMM & " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
                    End If
                    CFRXLOut(myWS, mySQL, iStrTab, 2)

                    j = 0
                    While IsDate(myWS.cells(16 + j, 2).value)
                        j = j + 1
                        myWS.cells(16 + j - 1, 1).value = j
                    End While

                End If

                ' A1 is selected so that the saved workbook opens at the top of the sheet.
                myWS.cells(1, 1).select()

                ' SaveAs writes the filled workbook to the dated path; close(False) then skips a
                ' second save, and the sheet and workbook references are cleared before Excel is
                ' quit.
                app.ActiveWorkbook.SaveAs(NewPath_ПоАукционамПлощадьОбъёмЕловые)
                app.ActiveWorkbook.close(False)
                myWS = Nothing
                myWB = Nothing
                app.quit()
                app = Nothing
                cnn.Close()
                L_Выполнение_ПБ.Close()

            Catch ex As Exception
                ' Err.Number 55 is treated as the report file already being open and only a
                ' message is shown; any other error shows its number and text and calls
                ' KillKillEXCEL. Both paths then close the connection and the progress form.
                If Err.Number = 55 Then
                    MsgBox("Файл отчёта был открыт ранее. Закройте файл и повторите операцию.")
                Else
                    MsgBox(Err.Number & ": " & ex.Message)
                    Call KillKillEXCEL()
                End If
                cnn.Close()
                L_Выполнение_ПБ.Close()
            End Try
        End Using
    End Sub
End Module
