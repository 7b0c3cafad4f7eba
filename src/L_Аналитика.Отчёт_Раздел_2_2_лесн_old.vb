' Builds the forest-auction section 2.2 report as an Excel file from the Лоты table, either
' summarised by forestry for a whole subject (codeLes "00") or as detail rows for one forestry.
' The Excel template is opened through late-bound automation, and the shared myWB, myWS and rdr
' fields are set here and cleared before Excel quits. Each query result is first counted so that
' template rows can be inserted. Only then is the same SQL handed to CFRXLOut with a start row and
' column. Rows are then numbered, and the workbook is saved under a name built from the global
' codes.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Runtime.InteropServices


Partial Module L_Аналитика


    Public Sub L_Отчёт_Раздел_2_2_лесн_old()
        Using myConnection As New OleDbConnection(String.Format(strConnBD, strBD))
            Try
                myConnection.Open()

                Dim i As Integer = 0
                Dim j As Integer = 0
                Dim k As Integer = 2
                Dim n As Integer = 0
                Dim m1 As Integer = 0
                Dim iStr As Integer
                Dim s As String = Directory.GetCurrentDirectory
                Dim obj
                Dim pathFile As String = ""
                Dim pathFileNew As String = ""
                Dim Исполнитель As String = ""
                ' Month and day are not zero-padded, so a day in month 3, day 5 gives a folder
                ' ending in "_3_5".
                Dim outputDir As String = s & "\Выходные_документы\" & Year(Now) & "_" & Month(Now) & "_" & Microsoft.VisualBasic.DateAndTime.Day(Now)
                Dim myCom As OleDbCommand
                Dim nn As String = ""


                Dim dl As String = " and ((Лоты.Лот_Номер)<>0)"
                Dim dl0 As String = " and ((Лоты.Лот_Номер)=0)"

                pathFile = s & "\Шаблоны\13-ОIP_2_2_шаблон.xls"
                ' The connection is closed before leaving because the rest of the procedure needs
                ' the template to exist.
                If Dir(pathFile) = "" Then
                    MsgBox("В текущей директории не найден файл шаблона 13-ОIP_2_2_шаблон.xls")
                    myConnection.Close()
                    Exit Sub
                End If

                Call L_СозданиеПапки_ПодПапки()

                ' The output name repeats period, year, subject and forestry codes, so each
                ' combination gets its own file in the day's folder.
                pathFileNew = outputDir & "\13-ОИП_Раздел_2_2_" & codePeriod & "_" & codeYear & "_" & codeSub & "_" & codeLes & ".xls"

                ' Kill raises error 55 when the old report is still open elsewhere, which the
                ' Catch block reports as a separate message.
                If Dir(pathFileNew) <> "" Then Kill(pathFileNew)


                'Отобразить форму хода вывода
                L_Выполнение_ПБ.Show()
                L_Выполнение_ПБ.LabelFile.Text = "Заполнение сводного отчёта... "
                L_Выполнение_ПБ.Refresh()

                'Создаем экзкмпляр приложения
                obj = CreateObject("Excel.Application")
                ' The template itself is opened and later saved under pathFileNew with SaveAs, so
                ' the template file on disk stays unchanged.
                myWB = obj.Workbooks.Open(filename:=pathFile)
                ' Row 16 is the totals row, and i + 1 (row 17) is where per-forestry data starts
                ' in the summary branch.
                i = 16
                k = 2
                myWS = obj.ActiveWorkbook.Sheets("13-ОИП_раздел 2")
                myWS.select()


                'Дата конкретного выходного документа
                mySQL = "SELECT Сп_ПериодОтчёта.Наименование  FROM Сп_ПериодОтчёта  WHERE (((Сп_ПериодОтчёта.КодПериодаОтчёта)=?));"
                myCom = New OleDbCommand(mySQL, myConnection)
                ' A Nothing period is sent as an empty string rather than a null parameter.
                myCom.Parameters.AddWithValue("@КодПериодаОтчёта", If(codePeriod, ""))
                rdr = myCom.ExecuteReader
                ' If several rows match, the last one wins; if none match, cell C8 keeps the
                ' template text.
                Do While rdr.Read
                    myWS.cells(8, 3).value = "за " & rdr(0) & " " & codeYear & " года"
                Loop
                rdr.Close()

                ' Code "00" means no single forestry was chosen, so the report aggregates the
                ' whole subject grouped by forestry.
                If codeLes = "00" Then
                    Исполнитель = Кавычки(frmГлавная.cmbox_Субъект.Text)
                    myWS.cells(10, 1).value = frmГлавная.cmbox_Субъект.Text
                    myWS.cells(13, 1).value = "№ п/п"


                    ' Only period "1" filters on Лоты.Период; for any other period the query takes
                    ' all periods of the year for the subject.
                    If (codePeriod = "1") Then
                        nn = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "')  AND  ((Лоты.Период) = '" & codePeriod & "')) and ((Лоты.Лот_Номер)=0)"
                    Else
                        nn = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "')) and ((Лоты.Лот_Номер)=0)"
                    End If
                    'Коды субъектов и лесничеств
                    mySQL = "SELECT Словарь_Лесничеств.НаименованиеЛесничества, " &
                       "Sum(Лоты.Договор_Количество) AS [Sum-Договор_Количество], " &
                       "Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], " &
                       "Sum(Лоты.Объём+Лоты.Объём_дровяной) AS Выражение1, " &
                       "Sum(Лоты.Объём) AS [Sum-Объём], " &
                       "Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], " &
                       "Sum(Лоты.Плата_договор) AS [Sum-Плата_договор], " &
                       "Sum(Лоты.Плата_ставка) AS [Sum-Плата_ставка] " &
                        "FROM Лоты INNER JOIN Словарь_Лесничеств ON (Лоты.КодСубъектаРФ = Словарь_Лесничеств.КодСубъектаРФ) " &
                         "AND (Лоты.КодЛесничестваАук = Словарь_Лесничеств.КодЛесничества)" & nn & dl0 & "GROUP BY Словарь_Лесничеств.НаименованиеЛесничества " &
                        "ORDER BY Словарь_Лесничеств.НаименованиеЛесничества;"
                    myCom = New OleDbCommand(mySQL, myConnection)
                    rdr = myCom.ExecuteReader
                    iStr = 0
                    ' The reader is only used to count the result rows, because the sheet must be
                    ' expanded before data is written.
                    Do While rdr.Read
                        iStr = iStr + 1
                    Loop
                    rdr.Close()

                    ' The template already has room for two data rows, so only the extra rows are
                    ' inserted at row 18; with 5 forestries, 5 - 2 = 3 rows are inserted. -4121 is
                    ' Excel's shift-down constant.
                    If iStr > 2 Then
                        For j = 1 To iStr - 2
                            myWS.Range("A18").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
                        Next
                    End If


                    'Суммируем итоги по субъекту
                    CFRXLOut(myWS, mySQL, i + 1, 2)
                    'Суммируем итоги по лесу
                    mySQL = "SELECT  " &
                        "Sum(Лоты.Договор_Количество) AS [Sum-Договор_Количество], " &
                        "Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], " &
                        "Sum(Лоты.Объём)+Sum(Лоты.Объём_дровяной) AS [Sum-Объём_всего], " &
                        "Sum(Лоты.Объём) AS [Sum-Объём], " &
                        "Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], " &
                        "Sum(Лоты.Плата_договор) AS [Sum-Плата_договор], " &
                        "Sum(Лоты.Плата_ставка) AS [Sum-Плата_ставка] " &
                         " FROM Лоты " & nn & dl0
                    ' Totals come from a separate ungrouped query over the same filters and are
                    ' written to row 16 starting at column 3.
                    CFRXLOut(myWS, mySQL, 16, 3)

                Else

                    Исполнитель = Кавычки(frmГлавная.cmbox_Субъект.Text & " " & frmГлавная.cmbox_Лесничество.Text & " лесничество")

                    ' For a single forestry the heading shows subject and forestry together, the
                    ' same quoted text used for the performer.
                    myWS.cells(10, 1).value = Исполнитель


                    If (codePeriod = "1") Then
                        ' The filter adds the forestry code to year and subject, and the period
                        ' condition again applies only to period "1".
                        nn = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "')  AND ((Лоты.КодЛесничестваАук)='" & codeLes & "') and ((Лоты.Период) = '" & codePeriod & "')) "
                    Else
                        nn = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "')  AND ((Лоты.КодЛесничестваАук)='" & codeLes & "')) "
                    End If
                    iStr = 0
                    ' Rows are not grouped here: each lot is a separate row, ordered by period.
                    ' Column 1 receives the period because output starts at column 1.
                    mySQL = "select  Лоты.Период, Словарь_Лесничеств.НаименованиеЛесничества, Лоты.Договор_Количество, Лоты.Площадь_га, " &
                                     "Лоты.Объём+Лоты.Объём_дровяной AS Выражение1, Лоты.Объём, Лоты.Объём_дровяной, " &
                                     "Лоты.Плата_договор, Лоты.Плата_ставка " &
                                    " FROM Лоты INNER JOIN Словарь_Лесничеств ON (Лоты.КодЛесничестваАук = Словарь_Лесничеств.КодЛесничества) AND (Лоты.КодСубъектаРФ = Словарь_Лесничеств.КодСубъектаРФ)" & nn & dl0 &
                                  " ORDER BY Лоты.Период;"
                    myCom = New OleDbCommand(mySQL, myConnection)
                    rdr = myCom.ExecuteReader
                    Do While rdr.Read
                        iStr = iStr + 1
                    Loop
                    rdr.Close()
                    ' The same two-row allowance as in the summary branch applies when expanding
                    ' the sheet for detail rows.
                    If iStr > 2 Then
                        For j = 1 To iStr - 2
                            myWS.Range("A18").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
                        Next
                    End If

                    CFRXLOut(myWS, mySQL, 17, 1)
                End If

                myWS.cells(17, 1).select()
                j = 0
                ' Numbering starts at row 17 and stops at the first row whose column A is already
                ' filled or whose column B is empty. For example, names in B17..B19 with blank A
                ' cells get 1, 2, 3.
                Do While myWS.cells(17 + j, 1).value = "" And myWS.cells(17 + j, 2).value <> ""
                    myWS.cells(17 + j, 1).value = j + 1
                    j = j + 1
                Loop

                myWS.cells(1, 1).select()
                ' Selecting A1 first makes the saved file open at the top of the sheet.
                obj.ActiveWorkbook.SaveAs(pathFileNew)

                ' False closes without a save prompt, since SaveAs has already written the file.
                obj.ActiveWorkbook.close(False)
                myWS = Nothing
                myWB = Nothing

                ' The shared worksheet and workbook references are released before quitting so
                ' Excel is not left referenced by this module.
                obj.quit
                obj = Nothing

                'Закрыть соединение с БД
                myConnection.Close()

                'Закрыть форму хода выполнения ПБ
                L_Выполнение_ПБ.Close()
                MsgBox("Файл сохранён " & pathFileNew)


#Disable Warning BC42016 ' В преобразовании из Object в String есть вероятность потери данных.
            Catch ex As Exception
                ' Error 55 is the runtime "file already open" code, raised when Kill hits a report
                ' still open in another program.
                If Err.Number = 55 Then
                    MsgBox("Файл отчёта был открыт ранее. Закройте файл и повторите операцию.")
                Else
                    MsgBox(Err.Number & ": " & ex.Message)
                    ' KillKillEXCEL is called only for other errors; after error 55 the Excel
                    ' instance is not touched by this handler.
                    KillKillEXCEL()
                End If

#Enable Warning BC42016 ' В преобразовании из Object в String есть вероятность потери данных.
                ' The connection and progress form are closed on every error path, matching the
                ' normal exit.
                myConnection.Close()
                L_Выполнение_ПБ.Close()
            End Try
        End Using
    End Sub

End Module
