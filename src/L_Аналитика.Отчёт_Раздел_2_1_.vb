' Builds section 2.1 of the 13-ОИП report, covering auction lots, as an Excel workbook filled from
' the Лоты table. It works in a fixed order: it checks that the template exists, deletes any
' previous report for the same codes, and opens the template through Excel automation. It then
' writes the period title and counts the matching lots so that enough table rows exist before
' CFRXLOut fills the totals and the per-lot rows. Finally it numbers the rows and saves under a
' date-named folder. The filter comes from the shared codes codePeriod, codeYear, codeSub and
' codeLes, where codeLes "00" selects the whole subject. Subject "47" gets its own template and
' queries with an extra spruce-harvest column. myWB, myWS, mySQL and rdr are not declared in this
' procedure, so their state lives outside it.
Partial Module L_Аналитика

    Sub L_Отчёт_Раздел_2_1_()
        ' The Using block disposes the connection on every exit path, including the early Exit Sub
        ' when the template is missing.
        Using cn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
            Try
                cn.Open()
                ' i is reused: first it counts the lots returned by the query, then it becomes the
                ' running row number written into column A.
                Dim i, j As Integer ' i - счетчик наименований
                Dim numcols As Integer = 0 'количество колонок
                Dim rowIns As Integer = 2 'строка для вставки
                Dim sCurDir As String = System.IO.Directory.GetCurrentDirectory()
                Dim myXL As Object
                Dim myStr As String = "" 'текущая строка отчёта
                Dim myStrОФ As String = "" 'наименование
                Dim mySubЛес As String = "" 'отображаемое фио леса
                ' Month and day are not zero-padded, so March 7th gives a folder ending in "_3_7";
                ' the report file name is appended to this path later.
                Dim myPath As String = sCurDir + "\Выходные_документы\" + _
                          Year(Now()).ToString + "_" + _
                          Month(Now()).ToString + "_" + _
                          Microsoft.VisualBasic.DateAndTime.Day(Now()).ToString

                Dim cmd As OleDb.OleDbCommand
                Dim myWhere As String = ""
                Dim strFileShabl As String = sCurDir + "\Шаблоны\13-ОIP_2_1_шаблон.xls"
                ' The subject "47" template has one more column, for Объём_заготовки_еловых, and
                ' the "47" queries below add that column in the matching position.
                If codeSub = "47" Then strFileShabl = sCurDir + "\Шаблоны\13-ОIP_2_1_шаблон_Магадан.xls"

                Dim strFileOtch As String
                ' Dir$ returns an empty string when the file does not exist, so the report stops
                ' before Excel is started.
                If Dir$(strFileShabl) = "" Then
                    MsgBox("В текущей директории не найден файл шаблона 13-ОIP_2_1_шаблон.xls")
                    cn.Close() : Exit Sub
                End If

                L_program.L_СозданиеПапки_ПодПапки()

                ' The file name carries period, year, subject and forestry codes, so each
                ' selection gets its own file within the day's folder.
                strFileOtch = myPath + "\13-ОИП_Раздел_2_1_" + _
                                        codePeriod + "_" + codeYear + "_" + _
                                        codeSub + "_" + codeLes + ".xls"
                ' A report with the same name is deleted first, so that SaveAs at the end writes
                ' to a free path.
                If Dir$(strFileOtch) <> "" Then Kill(strFileOtch)

                ' The progress form is closed both after saving and in the Catch block.
                L_Выполнение_ПБ.Show()
                L_Выполнение_ПБ.LabelFile.Text = "Заполнение отчёта по аукционам... "
                L_Выполнение_ПБ.Refresh()

                'Начало Обработка_XL  -----------------------------------

                myXL = CreateObject("Excel.Application") 'создание объекта Excel

                ' myWB is assigned here but never read in this procedure; all later work goes
                ' through ActiveWorkbook and myWS.
                myWB = myXL.Workbooks.Open(filename:=strFileShabl)


                ' numcols is passed to CFRXLOut for the detail rows, while the totals call passes
                ' a literal 14.
                numcols = 15
                rowIns = 2

                ' 1. Установка книги об отчете 13-ОIP 
                myWS = myXL.ActiveWorkbook.Sheets("13-ОИП_раздел 2")
                ' Selecting the sheet makes it active before any cells or rows are changed.
                myWS.select()

                ' 2.1 Заполнение таблицы
                ' 2.1.1  Заголовки колонок 
                mySQL = "SELECT Сп_ПериодОтчёта.Наименование " & _
                        " FROM Сп_ПериодОтчёта " & _
                        " WHERE (((Сп_ПериодОтчёта.КодПериодаОтчёта)='" & _
                        Replace(codePeriod, "'", "''") & "'));"
                cmd = New OleDb.OleDbCommand(mySQL, cn)
                rdr = cmd.ExecuteReader

                ' If several rows match, the last one wins; if none match, cell A5 keeps its
                ' template text.
                While rdr.Read
                    myWS.cells(5, 1).value = "за " & rdr(0) & " " & codeYear & " года"
                End While
                rdr.Close()

                ' 2.2. Заполнение отчёта
                ' 2.2.1 Подготовка отчёта
                ' 2.2.2 По периоду и subname
                If codeLes = "00" Then
                    ' In this branch, cell A7 receives the raw subject name, not the quoted string
                    ' held in myStrОФ.
                    myStrОФ = Кавычки(frmГлавная.cmbox_Субъект.Text)
                    myWS.cells(7, 1).value = frmГлавная.cmbox_Субъект.Text
                    ' Period code "1" restricts lots to that period; any other period code selects
                    ' every lot of the year for the subject. Lots with Лот_Номер 0 are always
                    ' excluded.
                    If codePeriod = "1" Then
                        myWhere = " WHERE(((Лоты.Год) = '" & Replace(codeYear, "'", "''") & "') And ((Лоты.КодСубъектаРФ) = '" & Replace(codeSub, "'", "''") & _
                            "')  AND  ((Лоты.Период) = '" & Replace(codePeriod, "'", "''") & "') and ((Лоты.Лот_Номер)<>0)) "
                    Else
                        myWhere = " WHERE(((Лоты.Год) = '" & Replace(codeYear, "'", "''") & "') And ((Лоты.КодСубъектаРФ) = '" & Replace(codeSub, "'", "''") & _
                            "') and ((Лоты.Лот_Номер)<>0)) "
                    End If
                    mySQL = " SELECT Лоты.*  FROM Сп_Особенности INNER JOIN (Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака) ON Сп_Особенности.КодОсобенностей = Лоты.КодОсобенностей " & myWhere

                    cmd = New OleDb.OleDbCommand(mySQL, cn)
                    rdr = cmd.ExecuteReader()
                    i = 0
                    ' This count must equal the number of rows the detail query returns, since it
                    ' sets how many template rows are inserted, so it uses the same inner joins.
                    While rdr.Read
                        i = i + 1
                    End While
                    rdr.Close()

                    ' With rows inserted at row 16, the template's single data row at 15 grows to
                    ' i rows. For example, 3 lots insert 2 rows, giving rows 15 to 17 before the
                    ' totals. Shift -4121 is xlShiftDown, and CopyOrigin 1 takes the formatting
                    ' from the row below. For 0 or 1 lots, no rows are inserted.
                    If i > 1 Then ' вставка строк
                        For j = 1 To i - 1
                            myWS.Range("A16").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
                        Next
                    End If

                    If codeSub = "47" Then
                        ' The 'X' literals fill columns that have no meaningful total, so the
                        ' totals line up with the detail columns. СредняяМинПлата is the total
                        ' start rate per 1000 units of total volume: 500 over 2000 gives 250.
                        ' СредняяПлата divides all auction prices by the volume of lots whose
                        ' КодОсобенностей is not '01'.
                        mySQL = "SELECT Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], Sum([Объём]+[Объём_дровяной]) AS Всего, Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], Sum(Лоты.КолвоЕлок) AS [Sum-КолвоЕлок], Sum(Лоты.Объём_заготовки_еловых) AS [Sum-Объём_заготовки_еловых], 'X' AS d1, Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], 'X' AS Коэф_, 'X' AS Коэф_1, 'X' AS Коэф_2, 'X' AS Коэф_3, 'X' AS Коэф_4, Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот], Round(Sum([Цена_нач_ставка_лот])/Sum([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round(Sum([Цена_аукциона_лот])*1000/Sum(IIf([КодОсобенностей]<>'01',([Объём]+[Объём_дровяной]),0)),3) AS СредняяПлата FROM Лоты " & myWhere
                    Else
                        mySQL = "SELECT Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], Sum([Объём]+[Объём_дровяной]) AS Всего, Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], Sum(Лоты.КолвоЕлок) AS [Sum-КолвоЕлок], 'X' AS d1, Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], 'X' AS Коэф_, 'X' AS Коэф_1, 'X' AS Коэф_2, 'X' AS Коэф_3, 'X' AS Коэф_4, Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот], Round(Sum([Цена_нач_ставка_лот])/Sum([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round(Sum([Цена_аукциона_лот])*1000/Sum(IIf([КодОсобенностей]<>'01',([Объём]+[Объём_дровяной]),0)),3) AS СредняяПлата FROM Лоты " & myWhere
                    End If
                    ' The totals read Лоты directly, without the two joins used by the count and
                    ' detail queries.
                    CFRXLOut(myWS, mySQL, 14, 11)

                    If codeSub = "47" Then
                        ' Коэф_ combines the four coefficients as 1 plus the sum of (k − 1) over
                        ' the nonzero ones. For example, 1.2, 1.1, 0 and 0 give 2.3 − 2 + 1 = 1.3,
                        ' and all zeros give 1. The per-lot averages use the same ×1000 scaling as
                        ' the totals. The ORDER BY fixes the row order that the numbering loop
                        ' below follows.
                        mySQL = "Select Лоты.Аукцион_Дата, IIf([Повторно]<>0,'да','') AS Повтор, Лоты.КолЗаявителей, Лоты.ДоговорДата, Лоты.Договор_ОПФ, Лоты.Договор_Организация, Лоты.Договор_ИНН, Сп_Особенности.НаименованиеОсобенностей, Сл_ПризнакЗаготовкиДревесины.Наименование, Лоты.Площадь_га, [Объём]+[Объём_дровяной] AS Всего, Лоты.Объём, Лоты.Объём_дровяной, Лоты.КолвоЕлок, Лоты.Объём_заготовки_еловых, Лоты.Срок, Лоты.Цена_нач_ставка_лот, [Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]-IIf([Коэф_1]=0,0,1)-IIf([Коэф_2]=0,0,1)-IIf([Коэф_3]=0,0,1)-IIf([Коэф_4]=0,0,1)+1 AS Коэф_, Лоты.Коэф_1, Лоты.Коэф_2, Лоты.Коэф_3, Лоты.Коэф_4, Лоты.Цена_начальная_лот, Лоты.Цена_аукциона_лот, Round([Цена_нач_ставка_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round([Цена_аукциона_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяПлата  FROM Сп_Особенности INNER JOIN (Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака) ON Сп_Особенности.КодОсобенностей = Лоты.КодОсобенностей " & myWhere & " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
                    Else
                        mySQL = "Select Лоты.Аукцион_Дата, IIf([Повторно]<>0,'да','') AS Повтор, Лоты.КолЗаявителей, Лоты.ДоговорДата, Лоты.Договор_ОПФ, Лоты.Договор_Организация, Лоты.Договор_ИНН, Сп_Особенности.НаименованиеОсобенностей, Сл_ПризнакЗаготовкиДревесины.Наименование, Лоты.Площадь_га, [Объём]+[Объём_дровяной] AS Всего, Лоты.Объём, Лоты.Объём_дровяной, Лоты.КолвоЕлок, Лоты.Срок, Лоты.Цена_нач_ставка_лот, [Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]-IIf([Коэф_1]=0,0,1)-IIf([Коэф_2]=0,0,1)-IIf([Коэф_3]=0,0,1)-IIf([Коэф_4]=0,0,1)+1 AS Коэф_, Лоты.Коэф_1, Лоты.Коэф_2, Лоты.Коэф_3, Лоты.Коэф_4, Лоты.Цена_начальная_лот, Лоты.Цена_аукциона_лот, Round([Цена_нач_ставка_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round([Цена_аукциона_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяПлата  FROM Сп_Особенности INNER JOIN (Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака) ON Сп_Особенности.КодОсобенностей = Лоты.КодОсобенностей " & myWhere & " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
                    End If
                    CFRXLOut(myWS, mySQL, numcols, 2)

                    i = 0
                    ' Numbering walks down from row 15 while column B holds a date and writes 1,
                    ' 2, 3… into column A. It stops at the first cell that is not a date, so a lot
                    ' with no auction date ends the numbering there.
                    While IsDate(myWS.cells(15 + i, 2).value) = True
                        i = i + 1
                        myWS.cells(15 + i - 1, 1).value = i
                    End While

                Else
                    ' The forestry branch quotes the combined subject and forestry title and
                    ' writes that quoted text into A7.
                    myStrОФ = Кавычки(frmГлавная.cmbox_Субъект.Text + " " + frmГлавная.cmbox_Лесничество.Text + " лесничество")
                    myWS.cells(7, 1).value = myStrОФ
                    If codePeriod = "1" Then
                        ' This adds a КодЛесничестваАук filter to the subject-level conditions.
                        ' Both the row count and the detail query use this same myWhere, so the
                        ' inserted rows still match the rows filled.
                        myWhere = " WHERE(((Лоты.Год) = '" & Replace(codeYear, "'", "''") & _
                            "') And ((Лоты.КодСубъектаРФ) = '" & Replace(codeSub, "'", "''") & _
                            "')  AND  ((Лоты.Период) = '" & Replace(codePeriod, "'", "''") & _
                            "') and ((Лоты.Лот_Номер)<>0) AND ((Лоты.КодЛесничестваАук)='" & Replace(codeLes, "'", "''") & _
                            "')) "
                    Else
                        myWhere = " WHERE(((Лоты.Год) = '" & Replace(codeYear, "'", "''") & "') And ((Лоты.КодСубъектаРФ) = '" & Replace(codeSub, "'", "''") & _
                            "') and ((Лоты.Лот_Номер)<>0) AND ((Лоты.КодЛесничестваАук)='" & Replace(codeLes, "'", "''") & _
                            "')) "
                    End If

                    ' As in the subject branch, this count must use the same joins as the detail
                    ' query below.
                    mySQL = " SELECT Лоты.*  FROM Сп_Особенности INNER JOIN (Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака) ON Сп_Особенности.КодОсобенностей = Лоты.КодОсобенностей " & myWhere
                    cmd = New OleDb.OleDbCommand(mySQL, cn)
                    rdr = cmd.ExecuteReader()
                    i = 0
                    While rdr.Read
                        i = i + 1
                    End While
                    rdr.Close()

                    ' The same row-growing rule applies here: i − 1 copies are inserted at row 16.
                    If i > 1 Then ' вставка строк
                        For j = 1 To i - 1
                            myWS.Range("A16").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
                        Next
                    End If

                    If codeSub = "47" Then
                        mySQL = "SELECT Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], Sum([Объём]+[Объём_дровяной]) AS Всего, Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], Sum(Лоты.КолвоЕлок) AS [Sum-КолвоЕлок], Sum(Лоты.Объём_заготовки_еловых) AS [Sum-Объём_заготовки_еловых], 'X' AS d1, Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], 'X' AS Коэф_, 'X' AS Коэф_1, 'X' AS Коэф_2, 'X' AS Коэф_3, 'X' AS Коэф_4, Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот], Round(Sum([Цена_нач_ставка_лот])/Sum([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round(Sum([Цена_аукциона_лот])*1000/Sum(IIf([КодОсобенностей]<>'01',([Объём]+[Объём_дровяной]),0)),3) AS СредняяПлата FROM Лоты " & myWhere
                    Else
                        mySQL = "SELECT Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], Sum([Объём]+[Объём_дровяной]) AS Всего, Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], Sum(Лоты.КолвоЕлок) AS [Sum-КолвоЕлок], 'X' AS d1, Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], 'X' AS Коэф_, 'X' AS Коэф_1, 'X' AS Коэф_2, 'X' AS Коэф_3, 'X' AS Коэф_4, Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот], Round(Sum([Цена_нач_ставка_лот])/Sum([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round(Sum([Цена_аукциона_лот])*1000/Sum(IIf([КодОсобенностей]<>'01',([Объём]+[Объём_дровяной]),0)),3) AS СредняяПлата FROM Лоты " & myWhere
                    End If
                    ' The totals use the forestry filter too, but still read Лоты without the
                    ' joins.
                    CFRXLOut(myWS, mySQL, 14, 11)

                    If codeSub = "47" Then
                        mySQL = "Select Лоты.Аукцион_Дата, IIf([Повторно]<>0,'да','') AS Повтор, Лоты.КолЗаявителей, Лоты.ДоговорДата, Лоты.Договор_ОПФ, Лоты.Договор_Организация, Лоты.Договор_ИНН, Сп_Особенности.НаименованиеОсобенностей, Сл_ПризнакЗаготовкиДревесины.Наименование, Лоты.Площадь_га, [Объём]+[Объём_дровяной] AS Всего, Лоты.Объём, Лоты.Объём_дровяной, Лоты.КолвоЕлок, Лоты.Объём_заготовки_еловых, Лоты.Срок, Лоты.Цена_нач_ставка_лот, [Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]-IIf([Коэф_1]=0,0,1)-IIf([Коэф_2]=0,0,1)-IIf([Коэф_3]=0,0,1)-IIf([Коэф_4]=0,0,1)+1 AS Коэф_, Лоты.Коэф_1, Лоты.Коэф_2, Лоты.Коэф_3, Лоты.Коэф_4, Лоты.Цена_начальная_лот, Лоты.Цена_аукциона_лот, Round([Цена_нач_ставка_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round([Цена_аукциона_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяПлата  FROM Сп_Особенности INNER JOIN (Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака) ON Сп_Особенности.КодОсобенностей = Лоты.КодОсобенностей " & myWhere & " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
                    Else
                        mySQL = "Select Лоты.Аукцион_Дата, IIf([Повторно]<>0,'да','') AS Повтор, Лоты.КолЗаявителей, Лоты.ДоговорДата, Лоты.Договор_ОПФ, Лоты.Договор_Организация, Лоты.Договор_ИНН, Сп_Особенности.НаименованиеОсобенностей, Сл_ПризнакЗаготовкиДревесины.Наименование, Лоты.Площадь_га, [Объём]+[Объём_дровяной] AS Всего, Лоты.Объём, Лоты.Объём_дровяной, Лоты.КолвоЕлок, Лоты.Срок, Лоты.Цена_нач_ставка_лот, [Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]-IIf([Коэф_1]=0,0,1)-IIf([Коэф_2]=0,0,1)-IIf([Коэф_3]=0,0,1)-IIf([Коэф_4]=0,0,1)+1 AS Коэф_, Лоты.Коэф_1, Лоты.Коэф_2, Лоты.Коэф_3, Лоты.Коэф_4, Лоты.Цена_начальная_лот, Лоты.Цена_аукциона_лот, Round([Цена_нач_ставка_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяМинПлата, Round([Цена_аукциона_лот]/([Объём]+[Объём_дровяной])*1000,3) AS СредняяПлата  FROM Сп_Особенности INNER JOIN (Сл_ПризнакЗаготовкиДревесины INNER JOIN Лоты ON Сл_ПризнакЗаготовкиДревесины.Код = Лоты.КодПризнака) ON Сп_Особенности.КодОсобенностей = Лоты.КодОсобенностей " & myWhere & " ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
                    End If
                    ' The detail rows land in the rows prepared above, in auction date, forestry,
                    ' auction and lot order.
                    CFRXLOut(myWS, mySQL, numcols, 2)

                    i = 0
                    ' The numbering rule is the same as in the subject branch.
                    While IsDate(myWS.cells(15 + i, 2).value) = True
                        i = i + 1
                        myWS.cells(15 + i - 1, 1).value = i
                    End While

                End If

                ' сохранение файла
                myWS.cells(1, 1).select()
                ' The workbook is saved under the report name, then closed without saving, so the
                ' template file on disk stays unchanged.
                myXL.ActiveWorkbook.SaveAs(strFileOtch)
                myXL.ActiveWorkbook.close(False)
                ' Quitting Excel and releasing the references ends the automation session for the
                ' successful path.
                myWS = Nothing : myWB = Nothing : myXL.quit() : myXL = Nothing

                cn.Close()
                L_Выполнение_ПБ.Close()

            Catch ex As Exception
                ' Error 55 gets a message saying the report file was already open. Any other error
                ' shows its number and text, and only in that case is KillKillEXCEL called.
                If Err.Number = 55 Then
                    MsgBox("Файл отчёта был открыт ранее. Закройте файл и повторите операцию.")
                Else
                    MsgBox(CStr(Err.Number) & ": " & ex.Message)
                    KillKillEXCEL()
                End If
                ' The connection and progress form are closed here as well, because the
                ' success-path closes were skipped when the exception was raised.
                cn.Close()
                L_Выполнение_ПБ.Close()
            End Try
        End Using
    End Sub

End Module
