' Builds the auction-lot table of report 13-ОИП (table 2) as an Excel file by filling a copy of a
' spreadsheet template with data read over OLE DB. The one procedure takes its selection from the
' shared values codePeriod, codeYear, codeSub and codeLes and from the main form's combo boxes,
' and it uses the shared mySQL and rdr along with Параметры.myWB and Параметры.myWS for the open
' workbook and sheet. It writes the period heading first. For the whole subject (codeLes "00") or
' for a single forestry, it counts the lots, inserts template rows, writes totals into row 16 and
' lot rows from row 17 through CFRXLOut, and then numbers the rows. Last, it saves under a new
' name, closes Excel and the progress form, and reports any error in a message box.
Imports System.Data.Oledb

Partial Module L_Аналитика
    Public Sub L_Отчёт_Раздел_2_1()
        Using CnT As New OleDbConnection(String.Format(strConnBD, strBD))
            ' Подключаемся к базе данных
            Try
                CnT.Open()
                ' lCol stays 0, so the column arguments passed to CFRXLOut below work out to 11
                ' for the totals and 2 for the lots.
                Dim lCol As Integer = 0
                Dim lRow As Integer = 2
                Dim n As Integer
                Dim RowTable As Integer
                Dim nc As Integer
                Dim ia_row As Integer = 0
                Dim iA2_row As Integer = 0
                Dim f As Object
                Dim myNewDirPath As String = System.IO.Directory.GetCurrentDirectory()
                Dim FileShablon, FileNew, FileSaveNew As String
                '//EXCEL
                FileSaveNew = ""
                FileNew = ""
                FileShablon = ""
                Dim textSub As String
                textSub = ""
                '//Задаем имя новой папки
                FileSaveNew = myNewDirPath & "\Выходные_документы\" & Year(Now) & "_" & Month(Now) & "_" & Microsoft.VisualBasic.DateAndTime.Day(Now)
                FileShablon = myNewDirPath & "\Шаблоны\13-ОIP_2_шаблон.xls"
                ' For codeSub "47" a separate template is used, and the totals and lot queries
                ' below then select the extra column Объём_заготовки_еловых to match it.
                If codeSub = "47" Then FileShablon = myNewDirPath & "\Шаблоны\13-ОIP_2_шаблон_Магадан.xls"
                'Проверим наличие файла "13-ОIP_2_шаблон.xls" в текущей директории
                If Dir(FileShablon) = "" Then
                    MsgBox("В текущей директории не найден файл шаблона 13-ОIP_2_шаблон.xls")
                    CnT.Close()
                    ' When the template is missing, the procedure returns before Excel is started
                    ' and before the progress form is shown, so there is nothing to clean up
                    ' except the connection.
                    Exit Sub
                End If
                '//Проверяем наличие папки. Если ее нет, то программа создаст новую папку.
                L_program.L_СозданиеПапки_ПодПапки()
                '//Задаем имя файла отчета
                FileNew = FileSaveNew & "\13-ОИП_Таблица_2_" & codePeriod & "_" & codeYear & "_" & codeSub & "_" & codeLes & ".xls"
                '//Проверяем наличие выходного файла
                If Dir(FileNew) <> "" Then
                    ' An earlier report with the same name is deleted before the build starts, so
                    ' the SaveAs at the end writes to a path that no longer holds a file.
                    Kill(FileNew)
                End If
                ' The progress form is closed on both the success path and the error path at the
                ' end of the procedure.
                L_Выполнение_ПБ.Show()
                L_Выполнение_ПБ.LabelFile.Text = "Заполнение отчёта по аукционам... "
                L_Выполнение_ПБ.Refresh()
                '//Открываем выходной файл шаблона отчета
                f = CreateObject("Excel.Application")
                Параметры.myWB = f.Workbooks.Open(filename:=FileShablon)
                '//Устанавливаем начальные значения
                RowTable = 17 ' Номер строки таблицы (шапка+1)
                lRow = 2
                '//Выбираем страницу
                Параметры.myWS = f.ActiveWorkbook.Sheets("13-ОИП_таблица 2")
                Параметры.myWS.select
                'ПЕРИОД
                mySQL = "SELECT Сп_ПериодОтчёта.Наименование " & _
                            " FROM Сп_ПериодОтчёта " & _
                            " WHERE (((Сп_ПериодОтчёта.КодПериодаОтчёта)='" & Replace(codePeriod, "'", "''") & "'));"
    
                ' Each value spliced into the SQL passes through Replace, which doubles any single
                ' quote so that a quote inside the value cannot close the literal early. The
                ' period heading is written once for each matching row, so with several rows the
                ' last one wins, and with no match the template's cell 6,1 is left unchanged.
                Dim CmT As New OleDbCommand(mySQL, CnT)
                rdr = CmT.ExecuteReader()
                Do While rdr.Read
                    Параметры.myWS.cells(6, 1).value = "за " & rdr(0) & " " & codeYear & " года"
                Loop
                rdr.Close()

                'Определяем количество лесничеств начало
                Dim strLES As String
                strLES = ""
                ' Both branches follow the same steps. They differ only in strPriv, which in the
                ' other branch adds a КодЛесничестваАук = codeLes condition, and in the heading
                ' text written to cell 8,1.
                If codeLes = "00" Then
                    ' выбираем названия субъекта РФ
                    textSub = Кавычки(frmГлавная.cmbox_Субъект.Text)
                    Параметры.myWS.cells(8, 1).value = frmГлавная.cmbox_Субъект.Text
                    Dim strPriv As String = ""
                    ' The period condition is added only when codePeriod is "1". For any other
                    ' value, such as "2", strPriv filters by year, subject and a nonzero Лот_Номер
                    ' and does not look at Лоты.Период.
                    If codePeriod = "1" Then
                        strPriv = " WHERE(((Лоты.Год) = '" & Replace(codeYear, "'", "''") & "') And ((Лоты.КодСубъектаРФ) = '" & Replace(codeSub, "'", "''") & "')  AND " & _
                              " ((Лоты.Период) = '" & Replace(codePeriod, "'", "''") & "') and ((Лоты.Лот_Номер)<>0)) "
                    Else
                        strPriv = " WHERE(((Лоты.Год) = '" & Replace(codeYear, "'", "''") & "') And ((Лоты.КодСубъектаРФ) = '" & Replace(codeSub, "'", "''") & "') " & _
                                "and ((Лоты.Лот_Номер)<>0)) "
                    End If

                    ' Выбираем лоты для вставки строк в отчёт в количестве равном количеству лотов минус 1 (шаблон содержит одну строчку)
                    mySQL = " SELECT Лоты.*  FROM Сп_Особенности INNER JOIN (Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака) ON Сп_Особенности.КодОсобенностей = Лоты.КодОсобенностей " & _
                    strPriv
                    CmT = New OleDbCommand(mySQL, CnT)
                    rdr = CmT.ExecuteReader()
                    ' The template holds one data row, and nc - 1 rows are inserted so every lot
                    ' gets a row. This count inner-joins Сп_Особенности and
                    ' Сл_ПризнакЗаготовкиДревесины as the lot query does, so it counts the lots
                    ' that query lists. Both must use the same strPriv.
                    nc = 0
                    Do While rdr.Read
                        nc = nc + 1
                    Loop
                    rdr.Close()
                    If nc > 1 Then
                        ' Each insert shifts the template lot row and the rows below it down
                        ' (-4121 is xlShiftDown), and the new row takes that lot row's format. With
                        ' nc of 0 or 1, nothing is inserted.
                        For n = 1 To nc - 1
                            Параметры.myWS.Range("A17").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
                        Next
                    End If

                    'ИТОГ
                    If codeSub = "47" Then
                        ' Totals go to row RowTable - 1 = 16 from column 11. The lot rows start at
                        ' column 2, and Площадь_га is the tenth field of the lot query, so it also
                        ' lands in column 11. The 'X' literals sit under Срок and the five
                        ' coefficient columns so that each later sum stays under its lot column.
                        ' СредняяМинПлата divides by the total volume. СредняяПлата leaves out
                        ' lots whose КодОсобенностей is '01' from the divisor: with one lot of
                        ' volume 100 coded '01' and another of volume 50, the auction price sum is
                        ' divided by 50, times 1000.
                        mySQL = "SELECT Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], Sum([Объём]+[Объём_дровяной]) AS Всего, Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], Sum(Лоты.КолвоЕлок) AS [Sum-КолвоЕлок], Sum(Лоты.Объём_заготовки_еловых) AS [Sum-Объём_заготовки_еловых], " & _
                            "'X' AS d1, Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], 'X' AS Коэф_, 'X' AS Коэф_1, 'X' AS Коэф_2, 'X' AS Коэф_3, 'X' AS Коэф_4, Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот], " & _
                            "Round(Sum([Цена_нач_ставка_лот])/Sum([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round(Sum([Цена_аукциона_лот])*1000/Sum(IIf([КодОсобенностей]<>'01',([Объём]+[Объём_дровяной]),0)),3) AS СредняяПлата " & _
                            "FROM Лоты " & _
                            strPriv
                    Else
                        mySQL = "SELECT Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], Sum([Объём]+[Объём_дровяной]) AS Всего, Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], Sum(Лоты.КолвоЕлок) AS [Sum-КолвоЕлок], " & _
                            "'X' AS d1, Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], 'X' AS Коэф_, 'X' AS Коэф_1, 'X' AS Коэф_2, 'X' AS Коэф_3, 'X' AS Коэф_4, Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот], " & _
                            "Round(Sum([Цена_нач_ставка_лот])/Sum([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round(Sum([Цена_аукциона_лот])*1000/Sum(IIf([КодОсобенностей]<>'01',([Объём]+[Объём_дровяной]),0)),3) AS СредняяПлата " & _
                            "FROM Лоты " & _
                            strPriv
                    End If
                    ' Row 16 lies above the insert point A17, so the row inserts made earlier do
                    ' not move it.
                    CFRXLOut(Параметры.myWS, mySQL, RowTable - 1, lCol + 11)

                    'ЛОТЫ
                    If codeSub = "47" Then
                        ' Коэф_ adds the four coefficients, subtracts 1 for each nonzero one and
                        ' then adds 1. For Коэф_1 = 1.2, Коэф_2 = 1.1 and the other two at 0, it
                        ' gives 2.3 - 2 + 1 = 1.3. The per-lot averages divide by that lot's own
                        ' total volume, times 1000. The ORDER BY fixes the row order, and the
                        ' numbering loop follows that order.
                        mySQL = "Select Лоты.Аукцион_Дата, IIf([Повторно]<>0,'да','') AS Повтор, Лоты.КолЗаявителей, Лоты.ДоговорДата, Лоты.Договор_ОПФ, Лоты.Договор_Организация, Лоты.Договор_ИНН, Сп_Особенности.НаименованиеОсобенностей, Сл_ПризнакЗаготовкиДревесины.Наименование, Лоты.Площадь_га, [Объём]+[Объём_дровяной] AS Всего, Лоты.Объём, Лоты.Объём_дровяной, Лоты.КолвоЕлок, Лоты.Объём_заготовки_еловых, Лоты.Срок, Лоты.Цена_нач_ставка_лот, IIf([Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]=0,0,[Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]-IIf([Коэф_1]=0,0,1)-IIf([Коэф_2]=0,0,1)-IIf([Коэф_3]=0,0,1)-IIf([Коэф_4]=0,0,1)+1) AS Коэф_, Лоты.Коэф_1, Лоты.Коэф_2, Лоты.Коэф_3, Лоты.Коэф_4, Лоты.Цена_начальная_лот, Лоты.Цена_аукциона_лот, Round([Цена_нач_ставка_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round([Цена_аукциона_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяПлата " & _
                 " FROM Сп_Особенности INNER JOIN (Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака) ON Сп_Особенности.КодОсобенностей = Лоты.КодОсобенностей " & strPriv & " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"

                    Else
                        mySQL = "Select Лоты.Аукцион_Дата, IIf([Повторно]<>0,'да','') AS Повтор, Лоты.КолЗаявителей, Лоты.ДоговорДата, Лоты.Договор_ОПФ, Лоты.Договор_Организация, Лоты.Договор_ИНН, Сп_Особенности.НаименованиеОсобенностей, Сл_ПризнакЗаготовкиДревесины.Наименование, Лоты.Площадь_га, [Объём]+[Объём_дровяной] AS Всего, Лоты.Объём, Лоты.Объём_дровяной, Лоты.КолвоЕлок, Лоты.Срок, Лоты.Цена_нач_ставка_лот, IIf([Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]=0,0,[Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]-IIf([Коэф_1]=0,0,1)-IIf([Коэф_2]=0,0,1)-IIf([Коэф_3]=0,0,1)-IIf([Коэф_4]=0,0,1)+1) AS Коэф_, Лоты.Коэф_1, Лоты.Коэф_2, Лоты.Коэф_3, Лоты.Коэф_4, Лоты.Цена_начальная_лот, Лоты.Цена_аукциона_лот, Round([Цена_нач_ставка_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round([Цена_аукциона_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяПлата " & _
                 " FROM Сп_Особенности INNER JOIN (Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака) ON Сп_Особенности.КодОсобенностей = Лоты.КодОсобенностей " & strPriv & " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
                    End If

                    ' The lot rows start at row RowTable, column 2. Аукцион_Дата is the first
                    ' selected field, and column 2 is the column the numbering loop tests for a
                    ' date.
                    CFRXLOut(Параметры.myWS, mySQL, RowTable, lCol + 2)
                    '//Вставляем нумерацию
                    n = 0
                    ' Numbering continues while column 2 holds a date and stops at the first cell
                    ' that is not one. A lot with an empty Аукцион_Дата therefore ends the
                    ' numbering early. The number goes into the tested row.
                    Do While IsDate(Параметры.myWS.cells(RowTable + n, 2).value)
                        Параметры.myWS.cells(RowTable + n, 1).value = n + 1
                        ' This adds 1 to n. The loop then tests the next row down and stops at the
                        ' first row whose column 2 does not hold a date.
                        n += +1
                    Loop
                Else
                    ' выбираем названия субъекта РФ
                    textSub = Кавычки(frmГлавная.cmbox_Субъект.Text & " " & frmГлавная.cmbox_Лесничество.Text & " лесничество")
                    Параметры.myWS.cells(8, 1).value = textSub
                    ' This filter is the same as the subject-wide one, with one extra condition
                    ' that limits the lots to the forestry chosen by codeLes.
                    Dim strPriv As String = ""
                    If codePeriod = "1" Then
                        strPriv = " WHERE(((Лоты.Год) = '" & Replace(codeYear, "'", "''") & "') And ((Лоты.КодСубъектаРФ) = '" & Replace(codeSub, "'", "''") & "')  AND " & _
                                          " ((Лоты.Период) = '" & Replace(codePeriod, "'", "''") & "') and ((Лоты.Лот_Номер)<>0) AND ((Лоты.КодЛесничестваАук)='" & Replace(codeLes, "'", "''") & "')) "
                    Else
                        strPriv = " WHERE(((Лоты.Год) = '" & Replace(codeYear, "'", "''") & "') And ((Лоты.КодСубъектаРФ) = '" & Replace(codeSub, "'", "''") & "') " & _
                                "and ((Лоты.Лот_Номер)<>0) AND ((Лоты.КодЛесничестваАук)='" & Replace(codeLes, "'", "''") & "')) "
                    End If
                    ' Выбираем лоты для вставки строк в отчёт в количестве равном количеству лотов минус 1 (шаблон содержит одну строчку)
                    mySQL = " SELECT Лоты.*  FROM Сп_Особенности INNER JOIN (Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака) ON Сп_Особенности.КодОсобенностей = Лоты.КодОсобенностей " & _
                    strPriv
                    ' The count uses the same joins and the same strPriv as the lot query below,
                    ' so the number of inserted rows matches the number of lots that query writes.
                    CmT = New OleDbCommand(mySQL, CnT)
                    rdr = CmT.ExecuteReader()
                    nc = 0
                    Do While rdr.Read
                        nc = nc + 1
                    Loop
                    rdr.Close()
                    If nc > 1 Then
                        For n = 1 To nc - 1
                            Параметры.myWS.Range("A17").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
                        Next
                    End If
                    'ИТОГ
                    If codeSub = "47" Then
                        ' The totals queries here are identical to the subject-wide ones and rely
                        ' on the same column layout from column 11 of row 16. Only strPriv
                        ' differs.
                        mySQL = "SELECT Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], Sum([Объём]+[Объём_дровяной]) AS Всего, Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], Sum(Лоты.КолвоЕлок) AS [Sum-КолвоЕлок], Sum(Лоты.Объём_заготовки_еловых) AS [Sum-Объём_заготовки_еловых], " & _
                            "'X' AS d1, Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], 'X' AS Коэф_, 'X' AS Коэф_1, 'X' AS Коэф_2, 'X' AS Коэф_3, 'X' AS Коэф_4, Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот], " & _
                            "Round(Sum([Цена_нач_ставка_лот])/Sum([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round(Sum([Цена_аукциона_лот])*1000/Sum(IIf([КодОсобенностей]<>'01',([Объём]+[Объём_дровяной]),0)),3) AS СредняяПлата " & _
                            "FROM Лоты " & _
                            strPriv
                    Else
                        mySQL = "SELECT Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], Sum([Объём]+[Объём_дровяной]) AS Всего, Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], Sum(Лоты.КолвоЕлок) AS [Sum-КолвоЕлок], " & _
                            "'X' AS d1, Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], 'X' AS Коэф_, 'X' AS Коэф_1, 'X' AS Коэф_2, 'X' AS Коэф_3, 'X' AS Коэф_4, Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот], " & _
                            "Round(Sum([Цена_нач_ставка_лот])/Sum([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round(Sum([Цена_аукциона_лот])*1000/Sum(IIf([КодОсобенностей]<>'01',([Объём]+[Объём_дровяной]),0)),3) AS СредняяПлата " & _
                            "FROM Лоты " & _
                            strPriv
                    End If
                    ' Written to row 16 at column 11, as in the subject-wide branch.
                    CFRXLOut(Параметры.myWS, mySQL, RowTable - 1, lCol + 11)
                    'ЛОТЫ
                    If codeSub = "47" Then
                        ' As in the region-wide query, four zero coefficients give a Коэф_ of 0,
                        ' and СредняяМинПлата divides Цена_нач_ставка_лот by the total volume,
                        ' times 1000.
                        mySQL = "Select Лоты.Аукцион_Дата, IIf([Повторно]<>0,'да','') AS Повтор, Лоты.КолЗаявителей, Лоты.ДоговорДата, Лоты.Договор_ОПФ, Лоты.Договор_Организация, Лоты.Договор_ИНН, Сп_Особенности.НаименованиеОсобенностей, Сл_ПризнакЗаготовкиДревесины.Наименование, Лоты.Площадь_га, [Объём]+[Объём_дровяной] AS Всего, Лоты.Объём, Лоты.Объём_дровяной, Лоты.КолвоЕлок, Лоты.Объём_заготовки_еловых, Лоты.Срок, Лоты.Цена_нач_ставка_лот, IIf([Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]=0,0,[Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]-IIf([Коэф_1]=0,0,1)-IIf([Коэф_2]=0,0,1)-IIf([Коэф_3]=0,0,1)-IIf([Коэф_4]=0,0,1)+1) AS Коэф_, Лоты.Коэф_1, Лоты.Коэф_2, Лоты.Коэф_3, Лоты.Коэф_4, Лоты.Цена_начальная_лот, Лоты.Цена_аукциона_лот, Round([Цена_нач_ставка_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round([Цена_аукциона_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяПлата " & _
                 " FROM Сп_Особенности INNER JOIN (Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака) ON Сп_Особенности.КодОсобенностей = Лоты.КодОсобенностей " & strPriv & " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
                    Else
                        mySQL = "Select Лоты.Аукцион_Дата, IIf([Повторно]<>0,'да','') AS Повтор, Лоты.КолЗаявителей, Лоты.ДоговорДата, Лоты.Договор_ОПФ, Лоты.Договор_Организация, Лоты.Договор_ИНН, Сп_Особенности.НаименованиеОсобенностей, Сл_ПризнакЗаготовкиДревесины.Наименование, Лоты.Площадь_га, [Объём]+[Объём_дровяной] AS Всего, Лоты.Объём, Лоты.Объём_дровяной, Лоты.КолвоЕлок, Лоты.Срок, Лоты.Цена_нач_ставка_лот, IIf([Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]=0,0,[Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]-IIf([Коэф_1]=0,0,1)-IIf([Коэф_2]=0,0,1)-IIf([Коэф_3]=0,0,1)-IIf([Коэф_4]=0,0,1)+1) AS Коэф_, Лоты.Коэф_1, Лоты.Коэф_2, Лоты.Коэф_3, Лоты.Коэф_4, Лоты.Цена_начальная_лот, Лоты.Цена_аукциона_лот, Round([Цена_нач_ставка_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round([Цена_аукциона_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяПлата " & _
                 " FROM Сп_Особенности INNER JOIN (Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака) ON Сп_Особенности.КодОсобенностей = Лоты.КодОсобенностей " & strPriv & " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
                    End If
                    ' Written from row 17 at column 2. The numbering loop below then reads column
                    ' 2 of those rows.
                    CFRXLOut(Параметры.myWS, mySQL, RowTable, lCol + 2)
                    '//Вставляем нумерацию
                    n = 0
                    ' Numbering works the same way as in the subject-wide branch: numbers start at
                    ' 1 in column 1 and stop at the first row without a date in column 2.
                    Do While IsDate(Параметры.myWS.cells(RowTable + n, 2).value)
                        Параметры.myWS.cells(RowTable + n, 1).value = n + 1
                        n += +1
                    Loop
                End If
                Параметры.myWS.cells(1, 1).Select()
                ' SaveAs writes the filled workbook to FileNew, so the template file opened at the
                ' start is never overwritten. Closing with False then closes the workbook without
                ' saving it again.
                f.ActiveWorkbook.SaveAs(FileNew)
                f.ActiveWorkbook.close(False)
                Параметры.myWS = Nothing
                Параметры.myWB = Nothing
                f.quit
                ' The sheet and workbook references in Параметры are cleared before Excel quits,
                ' so no stale objects stay in that shared state after the report is built.
                f = Nothing

                ' Закрыть базу данных
                CnT.Close()
                L_Выполнение_ПБ.Close() 'Закрыть Форму
            Catch ex As Exception
                ' Error 55 gets only the message to close the report file. Any other error shows
                ' its number and text, and in that case alone KillKillEXCEL is called. Either way,
                ' the connection and the progress form are closed afterwards.
                If Err.Number = 55 Then 'Файл открыт
                    MsgBox("Файл отчёта был открыт ранее. Закройте файл и повторите операцию.")
                Else
                    MsgBox(Err.Number & ": " & ex.Message)
                    Call KillKillEXCEL()
                End If
                CnT.Close() ' Закрыть базу данных
                L_Выполнение_ПБ.Close() 'Закрыть Форму
            End Try
        End Using
    End Sub
End Module
