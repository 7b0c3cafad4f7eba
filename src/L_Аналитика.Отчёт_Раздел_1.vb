' Fills section 1 of a report from an Excel template: it reads lots and their usage records
' through OleDb and writes them into a copy saved in an output folder named by the current date.
' It relies on codePeriod, codeYear, codeSub and codeLes being set beforehand, and on rdr, myWS,
' myWB and mySQL, which are not declared in this method. The two branches differ only in whether
' lots are also filtered by the auction forestry code codeLes; "00" selects the whole subject.
' Each branch works in two passes. The first counts the rows needed so the template row can be
' repeated, and the second writes them, so both passes must select the same rows in the same
' order.
Partial Module L_Аналитика

    Public Sub L_Отчёт_Раздел_1()

        ' The Using block disposes the connection on every exit, including Exit Sub and the Catch
        ' path.
        Using myConnection As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))

            Try
                myConnection.Open()

                Dim numeroRow As Integer = 0
                Dim numeroCol As Integer = 2
                ' codeRow ends up holding the sheet rows the report needs: one per lot plus one
                ' per lot and usage record pair from the joined query.
                Dim codeRow As Integer = 0
                Dim codeCol As Integer = 0
                Dim i As Integer
                Dim j As Integer
                Dim myPath As String = System.IO.Directory.GetCurrentDirectory()
                Dim myExcel As Object
                Dim Shablon As String = ""
                Dim RabKniga As String = ""
                Dim npp As String = ""
                ' The output folder name joins today's year, month and day with underscores,
                ' without zero padding, under Выходные_документы in the current directory.
                Dim fileXLS As String = myPath & "\Выходные_документы\" & Year(Now) & "_" & Month(Now) & "_" & Microsoft.VisualBasic.DateAndTime.Day(Now)
                Dim myCommand As OleDb.OleDbCommand
                Dim d As Date
                Dim myReader As OleDb.OleDbDataReader

                'Проверяем наличие файла шаблона
                Shablon = myPath & "\Шаблоны\13-OIP_1_шаблон.xls"

                ' Dir returns no file name when the template is absent, and the method then stops
                ' before Excel starts or the progress window opens, so only the connection has to
                ' be closed.
                If Dir(Shablon) = "" Then
                    MsgBox("В текущей директории не найден файл шаблона 13-OIP_1_шаблон.xls")
                    myConnection.Close()
                    Exit Sub
                End If

                'Задаём имя рабочей книги - вывод программы
                L_СозданиеПапки_ПодПапки()

                ' The file name combines the period, year, subject and forestry codes, so each
                ' selection has its own workbook and a rerun for the same selection replaces the
                ' earlier one.
                RabKniga = fileXLS & "\13-ОИП_Раздел_1_" & codePeriod & "_" & codeYear & "_" & codeSub & "_" & codeLes & ".xls"

                'Проверяем наличие файла с таким же названием и удаляем его
                If Dir(RabKniga) <> "" Then
                    ' Deleting the old file first lets SaveAs below reuse the name; if the old
                    ' file cannot be removed, the error goes to the Catch block.
                    Kill(RabKniga)
                End If

                ' The progress window is shown before Excel starts and is closed on both the
                ' success path and the error path.
                L_Выполнение_ПБ.Show()
                L_Выполнение_ПБ.LabelFile.Text = "Заполнение отчёта... "
                L_Выполнение_ПБ.Refresh()

                'Открываем приложение Excel
                myExcel = CreateObject("Excel.Application")
                ' The template itself is opened, but it stays unchanged on disk because the result
                ' is written with SaveAs under RabKniga and the workbook is then closed without
                ' saving.
                myWB = myExcel.Workbooks.Open(filename:=Shablon)

                'Открываем лист с именем "13-ОИП_раздел 1" (название листа в файле шаблона), на этом листе собираем отчёт
                numeroRow = 17
                ' Row 17 is the template data row: inserted rows are placed at its position, and
                ' writing starts here.
                numeroCol = 2

                ' Every later call to CFRXLOut and СтрокаЖирно receives this sheet, so the sheet
                ' name must match the template exactly, or Sheets raises an error that the Catch
                ' block handles.
                myWS = myExcel.ActiveWorkbook.Sheets("13-ОИП_раздел 1")
                myWS.select()

                'Вывод периода времени
                mySQL = "SELECT Сп_ПериодОтчёта.Наименование " & _
                        " FROM Сп_ПериодОтчёта " & _
                        " WHERE (((Сп_ПериодОтчёта.КодПериодаОтчёта)=?));"

                ' OleDb binds ? markers by position, so parameters must be added in the order they
                ' appear in the SQL; the names given to them are not used for matching.
                myCommand = New System.Data.OleDb.OleDbCommand(mySQL, myConnection)
                myCommand.Parameters.AddWithValue("@codePeriod", codePeriod)

                rdr = myCommand.ExecuteReader()

                ' If several periods match, the last one read fills cell E7; if none match, E7
                ' keeps the template text.
                While rdr.Read
                    myWS.cells(7, 5).value = "за " & rdr(0) & " " & codeYear & " года"
                End While

                rdr.Close()

                'Если выбираем лесничество субъекта
                If codeLes = "00" Then

                    npp = Кавычки(frmГлавная.cmbox_Субъект.Text)
                    myWS.cells(10, 1).value = frmГлавная.cmbox_Субъект.Text

                    ' First counting pass: each lot of the year and subject adds one row for its
                    ' own line.
                    mySQL = "SELECT Лоты.Год, Лоты.КодСубъектаРФ, Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер, Лоты.КодЛесничества " &
                            " FROM Лоты " &
                            " WHERE(((Лоты.Год) = ?) And ((Лоты.КодСубъектаРФ) = ?)) " &
                            " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"

                    myCommand = New OleDb.OleDbCommand(mySQL, myConnection)
                    myCommand.Parameters.AddWithValue("@codeYear", codeYear)
                    myCommand.Parameters.AddWithValue("@codeSub", codeSub)
                    rdr = myCommand.ExecuteReader()

                    codeRow = 0
                    While rdr.Read
                        codeRow = codeRow + 1
                    End While

                    rdr.Close()

                    'Вставляем строки в index
                    mySQL = "SELECT Сп_ВидИспользования.Вид3, Лоты.Площадь_га, ВидыИспользования.УстЕжОбъём, Сп_ВидИспользования.ЕдИзм, ВидыИспользования.Цена_нач_ставка_ед, ВидыИспользования.Цена_начальная_ед, ВидыИспользования.Цена_аукциона_ед " &
                            " FROM Сп_ВидИспользования INNER JOIN (Лоты INNER JOIN ВидыИспользования ON (Лоты.Лот_Номер = ВидыИспользования.Лот_Номер) AND (Лоты.КодЛесничества = ВидыИспользования.КодЛесничества) AND (Лоты.Аукцион_Номер = ВидыИспользования.Аукцион_Номер) AND (Лоты.Аукцион_Дата = ВидыИспользования.Аукцион_Дата) AND (Лоты.КодСубъектаРФ = ВидыИспользования.КодСубъектаРФ)  AND (Лоты.Год = ВидыИспользования.Год)) ON Сп_ВидИспользования.КодВидИсп = ВидыИспользования.КодВидИсп " &
                            " WHERE (((ВидыИспользования.Год)=?) AND ((ВидыИспользования.КодСубъектаРФ)=?)) ORDER BY ВидыИспользования.Аукцион_Дата, ВидыИспользования.Лот_Номер;"

                    'Формируем SQL запрос
                    myCommand = New OleDb.OleDbCommand(mySQL, myConnection)
                    myCommand.Parameters.AddWithValue("@codeYear", codeYear)
                    myCommand.Parameters.AddWithValue("@codeSub", codeSub)
                    rdr = myCommand.ExecuteReader()

                    ' Second counting pass: each usage record joined to its lot adds one row,
                    ' matching the usage lines written under each lot later.
                    While rdr.Read
                        codeRow = codeRow + 1
                    End While

                    rdr.Close()

                    If codeRow > 1 Then
                        For i = 1 To codeRow - 1
                            ' Shift -4121 is xlShiftDown, and CopyOrigin 1 takes formatting from
                            ' the row below, so each new row copies the template row at 17. With
                            ' codeRow rows to fill, codeRow - 1 rows are inserted and the template
                            ' row makes up the last one. For example, 3 lots with 5 usage rows
                            ' gives codeRow 8 and 7 insertions. When codeRow is 1 or less, nothing
                            ' is inserted.
                            myWS.Range("A17").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
                        Next
                    End If

                    'Формируем SQL запрос, для определения информации
                    mySQL = "SELECT Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер, Лоты.Договор_Организация, 'За лот' AS В1, Лоты.Площадь_га, '' AS В2, 'га' AS В3, Лоты.Цена_нач_ставка_ед, Лоты.Цена_начальная_ед, Лоты.Цена_аукциона_ед " &
                            " FROM Лоты " &
                            " WHERE(((Лоты.Год) = ?) And ((Лоты.КодСубъектаРФ) = ?)) " &
                            " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"

                    myCommand = New OleDb.OleDbCommand(mySQL, myConnection)
                    myCommand.Parameters.AddWithValue("@codeYear", codeYear)
                    myCommand.Parameters.AddWithValue("@codeSub", codeSub)
                    rdr = myCommand.ExecuteReader()

                    ' i numbers auction dates, not lots, because it grows only when the date
                    ' changes. d starts at a date that differs from any real auction, so the first
                    ' row always opens a group.
                    i = 0
                    d = #1/1/1900#
                    While rdr.Read
                        'Формирование заголовка
                        If d <> rdr(0) Then
                            ' Example: lots on days A, A and B get 1, nothing and 2 in column A,
                            ' since the second lot has the same date as the first.
                            i = i + 1

                            myWS.cells(numeroRow, 1).value = i
                            d = rdr(0)

                            ' Dates are written as #month/day/year#, built from their parts, so
                            ' the literal does not depend on the system's date format.
                            mySQL = "SELECT Лоты.Аукцион_Дата, Лоты.Лот_Номер, Лоты.Договор_Организация, 'За лот' AS В1, Лоты.Площадь_га, '' AS В2, 'га' AS В3, Лоты.Цена_нач_ставка_ед, Лоты.Цена_начальная_ед, Лоты.Цена_аукциона_ед " &
                                    " FROM Лоты " &
                                    " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "') And ((Лоты.КодЛесничестваАук) = '" & rdr(1) & "') And ((Лоты.Аукцион_Номер) = '" & rdr(2) & "') And ((Лоты.Лот_Номер) = " & rdr(3) & ") And ((Лоты.Аукцион_Дата) = #" & Month(rdr(0)) & "/" & Microsoft.VisualBasic.DateAndTime.Day(rdr(0)) & "/" & Year(rdr(0)) & "#)) "

                            ' The first lot of a date is written from column 2, with the auction
                            ' date as its first field. Later lots with the same date use the query
                            ' without the date and start at column 3, so the date appears once per
                            ' group.
                            CFRXLOut(myWS, mySQL, numeroRow, 2)
                        Else
                            mySQL = "SELECT Лоты.Лот_Номер, Лоты.Договор_Организация, 'За лот' AS В1, Лоты.Площадь_га, '' AS В2, 'га' AS В3, Лоты.Цена_нач_ставка_ед, Лоты.Цена_начальная_ед, Лоты.Цена_аукциона_ед " &
                                    " FROM Лоты " &
                                    " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "') And ((Лоты.КодЛесничестваАук) = '" & rdr(1) & "') And ((Лоты.Аукцион_Номер) = '" & rdr(2) & "') And ((Лоты.Лот_Номер) = " & rdr(3) & ") And ((Лоты.Аукцион_Дата) = #" & Month(rdr(0)) & "/" & Microsoft.VisualBasic.DateAndTime.Day(rdr(0)) & "/" & Year(rdr(0)) & "#)) "

                            CFRXLOut(myWS, mySQL, numeroRow, 3)
                        End If

                        СтрокаЖирно(myWS, numeroRow, 1, 11)

                        ' numeroRow moves past the lot line, which was just passed to СтрокаЖирно
                        ' with columns 1 and 11.
                        numeroRow = numeroRow + 1

                        ' The usage query is limited to the current lot by the auction forestry
                        ' code, auction number, lot number and date taken from the outer reader,
                        ' and it is ordered by usage code.
                        mySQL = "SELECT Сп_ВидИспользования.Вид3, ВидыИспользования.Площадь_га, ВидыИспользования.УстЕжОбъём, Сп_ВидИспользования.ЕдИзм, ВидыИспользования.Цена_нач_ставка_ед, ВидыИспользования.Цена_начальная_ед, ВидыИспользования.Цена_аукциона_ед " &
                                " FROM Сп_ВидИспользования INNER JOIN ВидыИспользования ON Сп_ВидИспользования.КодВидИсп = ВидыИспользования.КодВидИсп " &
                                " WHERE (((ВидыИспользования.Год)='" & codeYear & "') AND ((ВидыИспользования.КодСубъектаРФ)='" & codeSub & "') " &
                                " And ((ВидыИспользования.КодЛесничестваАук) = '" & rdr(1) & "') And ((ВидыИспользования.Аукцион_Номер) = '" & rdr(2) & "') And ((ВидыИспользования.Лот_Номер) = " & rdr(3) & ") And ((ВидыИспользования.Аукцион_Дата) = #" & Month(rdr(0)) & "/" & Microsoft.VisualBasic.DateAndTime.Day(rdr(0)) & "/" & Year(rdr(0)) & "#))" &
                                " ORDER BY Сп_ВидИспользования.КодВидИсп;"

                        myCommand = New OleDb.OleDbCommand(mySQL, myConnection)
                        myReader = myCommand.ExecuteReader()

                        ' The reader here only counts rows. CFRXLOut is then given the same SQL
                        ' text from column 5, so j matches the usage rows written and numeroRow
                        ' can skip past them.
                        j = 0
                        While myReader.Read
                            j = j + 1
                        End While
                        myReader.Close()

                        ' When a lot has no usage records, CFRXLOut is skipped and numeroRow stays
                        ' on the next lot's line.
                        If j <> 0 Then CFRXLOut(myWS, mySQL, numeroRow, 5)

                        ' Example: a lot with 3 usage records written at row 20 puts its usage
                        ' rows at 21 to 23, and the next lot starts at row 24.
                        numeroRow = numeroRow + j
                    End While

                    rdr.Close()

                Else 'Если выбираем конкретное лесничество

                    ' In this branch the caption in A10 is built from the subject and forestry
                    ' names and passed through Кавычки first.
                    npp = Кавычки(frmГлавная.cmbox_Субъект.Text & " " & frmГлавная.cmbox_Лесничество.Text & " лесничество")
                    myWS.cells(10, 1).value = npp

                    ' This counts the same way as the subject branch, narrowed by a third ? for
                    ' the auction forestry code; the parameters below follow the ? order of year,
                    ' subject and forestry.
                    mySQL = "SELECT Лоты.Год, Лоты.КодСубъектаРФ, Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер, Лоты.КодЛесничества " &
                            " FROM Лоты " &
                            " WHERE(((Лоты.Год) = ?) And ((Лоты.КодСубъектаРФ) = ?) And ((Лоты.КодЛесничестваАук) = ?)) " &
                            " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"

                    myCommand = New OleDb.OleDbCommand(mySQL, myConnection)
                    myCommand.Parameters.AddWithValue("@codeYear", codeYear)
                    myCommand.Parameters.AddWithValue("@codeSub", codeSub)
                    myCommand.Parameters.AddWithValue("@codeLes", codeLes)
                    rdr = myCommand.ExecuteReader()

                    codeRow = 0
                    While rdr.Read
                        codeRow = codeRow + 1
                    End While

                    rdr.Close()

                    'Вставляем строки в index
                    mySQL = "SELECT Сп_ВидИспользования.Вид3, Лоты.Площадь_га, ВидыИспользования.УстЕжОбъём, Сп_ВидИспользования.ЕдИзм, ВидыИспользования.Цена_нач_ставка_ед, ВидыИспользования.Цена_начальная_ед, ВидыИспользования.Цена_аукциона_ед " &
                            " FROM Сп_ВидИспользования INNER JOIN (Лоты INNER JOIN ВидыИспользования ON (Лоты.Лот_Номер = ВидыИспользования.Лот_Номер) AND (Лоты.КодЛесничества = ВидыИспользования.КодЛесничества) AND (Лоты.Аукцион_Номер = ВидыИспользования.Аукцион_Номер) AND (Лоты.Аукцион_Дата = ВидыИспользования.Аукцион_Дата) AND (Лоты.КодСубъектаРФ = ВидыИспользования.КодСубъектаРФ)  AND (Лоты.Год = ВидыИспользования.Год)) ON Сп_ВидИспользования.КодВидИсп = ВидыИспользования.КодВидИсп " &
                            " WHERE (((ВидыИспользования.Год)=?) AND ((ВидыИспользования.КодСубъектаРФ)=?) And ((Лоты.КодЛесничестваАук) = ?)) ORDER BY ВидыИспользования.Аукцион_Дата, ВидыИспользования.Лот_Номер;"

                    'Формируем SQL запрос
                    myCommand = New OleDb.OleDbCommand(mySQL, myConnection)
                    myCommand.Parameters.AddWithValue("@codeYear", codeYear)
                    myCommand.Parameters.AddWithValue("@codeSub", codeSub)
                    myCommand.Parameters.AddWithValue("@codeLes", codeLes)
                    rdr = myCommand.ExecuteReader()

                    ' The usage records of the selected forestry's lots are added to the count, as
                    ' in the subject branch.
                    While rdr.Read
                        codeRow = codeRow + 1
                    End While

                    rdr.Close()

                    ' The insertion rule is the same as in the subject branch: codeRow - 1 copies
                    ' of the template row are inserted.
                    If codeRow > 1 Then
                        For i = 1 To codeRow - 1
                            myWS.Range("A17").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
                        Next
                    End If

                    'Формируем SQL запрос, для определения информации
                    mySQL = "SELECT Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер, Лоты.Договор_Организация, 'За лот' AS В1, Лоты.Площадь_га, '' AS В2, 'га' AS В3, Лоты.Цена_нач_ставка_ед, Лоты.Цена_начальная_ед, Лоты.Цена_аукциона_ед " &
                            " FROM Лоты " &
                            " WHERE(((Лоты.Год) = ?) And ((Лоты.КодСубъектаРФ) = ?) And ((Лоты.КодЛесничестваАук) = ?)) " &
                            " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"

                    myCommand = New OleDb.OleDbCommand(mySQL, myConnection)
                    myCommand.Parameters.AddWithValue("@codeYear", codeYear)
                    myCommand.Parameters.AddWithValue("@codeSub", codeSub)
                    myCommand.Parameters.AddWithValue("@codeLes", codeLes)
                    rdr = myCommand.ExecuteReader()

                    ' Grouping by auction date and numbering in column A work as in the subject
                    ' branch.
                    i = 0
                    d = #1/1/1900#
                    While rdr.Read
                        'Формирование заголовка
                        If d <> rdr(0) Then
                            i = i + 1

                            myWS.cells(numeroRow, 1).value = i
                            d = rdr(0)

                            mySQL = "SELECT Лоты.Аукцион_Дата, Лоты.Лот_Номер, Лоты.Договор_Организация, 'За лот' AS В1, Лоты.Площадь_га, '' AS В2, 'га' AS В3, Лоты.Цена_нач_ставка_ед, Лоты.Цена_начальная_ед, Лоты.Цена_аукциона_ед " &
                                    " FROM Лоты " &
                                    " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "') And ((Лоты.КодЛесничестваАук) = '" & rdr(1) & "') And ((Лоты.Аукцион_Номер) = '" & rdr(2) & "') And ((Лоты.Лот_Номер) = " & rdr(3) & ") And ((Лоты.Аукцион_Дата) = #" & Month(rdr(0)) & "/" & Microsoft.VisualBasic.DateAndTime.Day(rdr(0)) & "/" & Year(rdr(0)) & "#)) "
                            CFRXLOut(myWS, mySQL, numeroRow, 2)
                        Else
                            ' The forestry filter uses codeLes instead of the reader's column; the
                            ' outer query already limits lots to codeLes, so both give the same
                            ' value.
                            mySQL = "SELECT Лоты.Лот_Номер, Лоты.Договор_Организация, 'За лот' AS В1, Лоты.Площадь_га, '' AS В2, 'га' AS В3, Лоты.Цена_нач_ставка_ед, Лоты.Цена_начальная_ед, Лоты.Цена_аукциона_ед " &
                                    " FROM Лоты " &
                                    " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "') And ((Лоты.КодЛесничестваАук) = '" & codeLes & "') And ((Лоты.Аукцион_Номер) = '" & rdr(2) & "') And ((Лоты.Лот_Номер) = " & rdr(3) & ") And ((Лоты.Аукцион_Дата) = #" & Month(rdr(0)) & "/" & Microsoft.VisualBasic.DateAndTime.Day(rdr(0)) & "/" & Year(rdr(0)) & "#)) "
                            CFRXLOut(myWS, mySQL, numeroRow, 3)
                        End If

                        СтрокаЖирно(myWS, numeroRow, 1, 11)

                        numeroRow = numeroRow + 1

                        ' The per-lot usage query uses codeLes for the forestry filter for the
                        ' same reason and must select the rows that CFRXLOut receives below.
                        mySQL = "SELECT Сп_ВидИспользования.Вид3, ВидыИспользования.Площадь_га, ВидыИспользования.УстЕжОбъём, Сп_ВидИспользования.ЕдИзм, ВидыИспользования.Цена_нач_ставка_ед, ВидыИспользования.Цена_начальная_ед, ВидыИспользования.Цена_аукциона_ед " &
                                " FROM Сп_ВидИспользования INNER JOIN ВидыИспользования ON Сп_ВидИспользования.КодВидИсп = ВидыИспользования.КодВидИсп " &
                                " WHERE (((ВидыИспользования.Год)='" & codeYear & "') AND ((ВидыИспользования.КодСубъектаРФ)='" & codeSub & "') " &
                                " And ((ВидыИспользования.КодЛесничестваАук) = '" & codeLes & "') And ((ВидыИспользования.Аукцион_Номер) = '" & rdr(2) & "') And ((ВидыИспользования.Лот_Номер) = " & rdr(3) & ") And ((ВидыИспользования.Аукцион_Дата) = #" & Month(rdr(0)) & "/" & Microsoft.VisualBasic.DateAndTime.Day(rdr(0)) & "/" & Year(rdr(0)) & "#))" &
                                " ORDER BY Сп_ВидИспользования.КодВидИсп;"

                        myCommand = New OleDb.OleDbCommand(mySQL, myConnection)
                        myReader = myCommand.ExecuteReader()

                        j = 0
                        While myReader.Read
                            j = j + 1
                        End While
                        myReader.Close()

                        If j <> 0 Then CFRXLOut(myWS, mySQL, numeroRow, 5)

                        numeroRow = numeroRow + j
                    End While

                    rdr.Close()

                End If

                'Выделяем ячейку А1, Сохраняем книгу как трудовая 
                myWS.cells(1, 1).select()
                ' SaveAs writes the filled workbook under RabKniga, so the later close without
                ' saving loses nothing.
                myExcel.ActiveWorkbook.SaveAs(RabKniga)

                'Закрываем
                myExcel.ActiveWorkbook.close(False)
                ' The sheet and workbook references are dropped before Quit, so this method holds
                ' no workbook objects when Excel is told to close.
                myWS = Nothing
                myWB = Nothing
                myExcel.quit()
                myExcel = Nothing

                myConnection.Close()

                'Закрываем окно ПБ
                L_Выполнение_ПБ.Close()

                ' The path is shown only after Excel has quit and the progress window has closed.
                MsgBox("Файл сохранён " & RabKniga)

            Catch ex As Exception
                ' Err.Number reflects the caught exception, and code 55 is reported to the user as
                ' the report file being open.
                If Err.Number = 55 Then
                    MsgBox("Файл отчёта был открыт ранее. Закройте файл и повторите операцию.")
                Else
                    ' Any other error shows its number and message, and KillKillEXCEL is called
                    ' before the connection and progress window are closed.
                    MsgBox(Err.Number & ": " & ex.Message)
                    KillKillEXCEL()
                End If

                'Закрываем соединение
                myConnection.Close()

                'Закрываем окно ПБ
                L_Выполнение_ПБ.Close()
            End Try
        End Using
    End Sub


End Module
