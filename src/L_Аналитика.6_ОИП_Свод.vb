' Builds the summary 6-ОИП Excel workbook for the subject in Параметры.codeSub, and for one
' forestry unless codeLes is "*", from OleDb queries against the database named in Параметры. The
' code checks the templates first, then opens the connection, builds the forestry header text and
' output name, and stops early if no contracts match. Only then does it start Excel through
' late-bound COM. For each template and each right-of-use sheet, three queries fill matching rows
' and a totals row, and the workbook is saved under the dated folder. Параметры.myWB and myWS hold
' the workbook and sheet in use, and L_Выполнение_ПБ shows the current step.
Imports System.Data.OleDb
Imports System.IO
Partial Module L_Аналитика
    ''' <summary>
    ''' Fills one workbook from each template in nameFiles, one sheet per entry of prMod, and saves
    ''' it to the dated output folder. It stops with a message if a template is missing or the
    ''' selection has no contracts.
    ''' </summary>
    Public Sub L_6_ОИП_Свод()
        ' The Using block disposes the connection on every exit path, including the early Exit Sub
        ' branches that skip conn.Close.
        Using conn As New System.Data.OleDb.OleDbConnection(String.Format(Параметры.strConnBD, Параметры.strBD))
            Try
                Dim codeSub As String = Параметры.codeSub
                Dim codeLes As String = Параметры.codeLes

                Dim SearchString As String = ""
                Dim sR As OleDbCommand
                Dim dR As OleDbDataReader
                Dim nsh As Integer = 13
                Dim nStr As Integer = 4
                Dim nStr1 As Integer = 0
                Dim sExcelFile As String
                Dim nameFiles As New List(Of String)
                Dim prMod As New List(Of String)
                Dim st As New List(Of Integer)
                Dim iRow, iCol As Integer

                Dim myPath As String = Directory.GetCurrentDirectory()
                Dim myExcel As Object
                Dim SubName As String = frmГлавная.cmbox_Субъект.Text
                Dim RepName As String = ""
                ' Month and day are not zero-padded, so the folder reads year_month_day with one-
                ' or two-digit parts.
                Dim FolderName As String = myPath + "\Выходные_документы\" + CStr(Year(Now)) + "_" + CStr(Month(Now)) + "_" + CStr(Microsoft.VisualBasic.DateAndTime.Day(Now))
                sExcelFile = myPath + "\Шаблоны\Сведения о договорах_субъект.xlsx"
                ' Dir returns an empty string when no file matches, so the template is checked
                ' before any database work.
                If Dir(sExcelFile) = "" Then
                    MsgBox("В текущей директории не найден файл шаблона Сведения о договорах_субъект.xlsx")
                    conn.Close()
                    Exit Sub
                End If
                ' The three lists work by position: prMod(i) is the sheet name, st(i) is its first
                ' data row (13 for Аренда, 5 for ПБП and БП), and i + 1 is the right-of-use code
                ' queried for that sheet.
                nameFiles.Add("Сведения о договорах_субъект")
                prMod.Add("Аренда")
                prMod.Add("ПБП")
                prMod.Add("БП")
                st.Add(13)
                st.Add(5)
                st.Add(5)

                ' Checks every template in nameFiles before the connection is opened, so a missing
                ' file never leaves a half-built report.
                For iFile As Integer = 0 To nameFiles.Count - 1
                    sExcelFile = myPath + "\Шаблоны\" + nameFiles(iFile) + ".xlsx"
                    If Dir(sExcelFile) = "" Then
                        MsgBox("В текущей директории не найден файл шаблона " + nameFiles(iFile) + ".xlsx")
                        Exit Sub
                    End If
                Next

                ' Every query takes only the contracts of the subject and, unless codeLes is "*",
                ' of the forestry, as the count of contracts below does.
                Dim Отбор As String = "((Договоры.КодСубъектаРФ)=?)" & If(codeLes = "*", "", " AND ((Договоры.КодЛесничества)=?)")
                ' Both UNION parts return КодСтроки plus six values for sheet columns 4 to 9. The
                ' timber part yields a row with code 10 for use '01000', with 0 as its last value.
                ' The non-timber part groups by Val of the first three code characters, so '02000'
                ' becomes 20, in line with '01000' giving 10. {0} is the right-of-use code, and
                ' each part carries its own Отбор placeholders.
                Dim SearchString1 As String = "SELECT L_6_ОИП_Свод.КодСтроки, L_6_ОИП_Свод.КолДоговоров, L_6_ОИП_Свод.[Sum-SqrAll], L_6_ОИП_Свод.[Sum-ПлощадьФакИспольз], L_6_ОИП_Свод.[Sum-ВсегоУстВсего], L_6_ОИП_Свод.[Sum-ВсегоФактВсего], L_6_ОИП_Свод.ВсегоФактВсегоНедрев " & _
" FROM (SELECT 10 AS КодСтроки, Count(Договоры.НомерДоговора) AS [КолДоговоров], Sum(Договоры.SqrAll) AS [Sum-SqrAll], Sum(ОбъемыЗаготовкиДревесины.ПлощадьФакИспольз) AS [Sum-ПлощадьФакИспольз], Sum(ОбъемыЗаготовкиДревесины.ВсегоУстВсего) AS [Sum-ВсегоУстВсего], Sum(ОбъемыЗаготовкиДревесины.ВсегоФактВсего) AS [Sum-ВсегоФактВсего], 0 AS ВсегоФактВсегоНедрев, Договоры.КодВидПраваПользования " & _
" FROM Договоры INNER JOIN ОбъемыЗаготовкиДревесины ON (Договоры.ДатаДоговора = ОбъемыЗаготовкиДревесины.ДатаДоговора) AND (Договоры.НомерДоговора = ОбъемыЗаготовкиДревесины.НомерДоговора) AND (Договоры.КодЛесничества = ОбъемыЗаготовкиДревесины.КодЛесничества) AND (Договоры.КодСубъектаРФ = ОбъемыЗаготовкиДревесины.КодСубъектаРФ) WHERE " & Отбор & _
            " GROUP BY ОбъемыЗаготовкиДревесины.КодВидИcпользованияЛесов, 10, 0, Договоры.КодВидПраваПользования " & _
            "HAVING(((ОбъемыЗаготовкиДревесины.КодВидИcпользованияЛесов) = '01000')) " & _
            "UNION SELECT Val(Left([КодВидИcпользованияЛесов],3)) AS КодСтроки, Count(ОбъемыЗаготовкиНеДревесины.НомерДоговора) AS [Count-НомерДоговора], Sum(ОбъемыЗаготовкиНеДревесины.ПлощадьУстан) AS [Sum-SqrAll], Sum(ОбъемыЗаготовкиНеДревесины.ПлощадьФакИспольз) AS [Sum-ПлощадьФакИспольз], Sum(ОбъемыЗаготовкиНеДревесины.ОбъёмУстанЕжегод) AS [Sum-ОбъёмУстанЕжегод], Sum(ОбъемыЗаготовкиНеДревесины.ФактЗаготовлено) AS [Sum-ФактЗаготовлено], Sum(ОбъемыЗаготовкиНеДревесины.ФактЗаготовленоДревесины) AS [Sum-ФактЗаготовленоДревесины], Договоры.КодВидПраваПользования " & _
            "FROM Договоры INNER JOIN ОбъемыЗаготовкиНеДревесины ON (Договоры.ДатаДоговора = ОбъемыЗаготовкиНеДревесины.ДатаДоговора) AND (Договоры.НомерДоговора = ОбъемыЗаготовкиНеДревесины.НомерДоговора) AND (Договоры.КодЛесничества = ОбъемыЗаготовкиНеДревесины.КодЛесничества) AND (Договоры.КодСубъектаРФ = ОбъемыЗаготовкиНеДревесины.КодСубъектаРФ) WHERE " & Отбор & _
            " GROUP BY Val(Left([КодВидИcпользованияЛесов],3)), Договоры.КодВидПраваПользования) as L_6_ОИП_Свод WHERE (((L_6_ОИП_Свод.КодВидПраваПользования)='{0}'));"

                ' Total wood harvested under non-timber uses for one right-of-use code; it goes to
                ' column 9 of the totals row.
                Dim SearchString2 As String = "SELECT Sum(ОбъемыЗаготовкиНеДревесины.ФактЗаготовленоДревесины) AS [Sum-ФактЗаготовленоДревесины] " & _
 " FROM Договоры INNER JOIN ОбъемыЗаготовкиНеДревесины ON (Договоры.ДатаДоговора = ОбъемыЗаготовкиНеДревесины.ДатаДоговора) AND (Договоры.НомерДоговора = ОбъемыЗаготовкиНеДревесины.НомерДоговора) AND (Договоры.КодЛесничества = ОбъемыЗаготовкиНеДревесины.КодЛесничества) AND (Договоры.КодСубъектаРФ = ОбъемыЗаготовкиНеДревесины.КодСубъектаРФ) WHERE (((Договоры.КодВидПраваПользования)='{0}') AND " & Отбор & ");"

                ' Contract count and area come straight from Договоры with no join, so each
                ' contract row is counted once however many volume rows it has.
                Dim SearchString3 As String = "SELECT Count(Договоры.НомерДоговора) AS [Count-НомерДоговора], Sum(Договоры.SqrAll) AS [Sum-SqrAll] " & _
" FROM Договоры " & _
" WHERE (((Договоры.КодВидПраваПользования)='{0}') AND " & Отбор & ");"

                ' The connection opens only after every template check has passed.
                conn.Open()

                If codeLes <> "*" Then
                    ' The forestry names come from the join with с_Вход rather than from codeLes.
                    ' Each row appends " <name> лесничество", so RepName starts with a space.
                    SearchString = "SELECT Словарь_Лесничеств.НаименованиеЛесничества " & _
                                    " FROM Словарь_Лесничеств INNER JOIN с_Вход ON (Словарь_Лесничеств.КодЛесничества = с_Вход.КодЛесничества) AND (Словарь_Лесничеств.КодСубъектаРФ = с_Вход.КодСубъектаРФ);"
                    sR = New OleDbCommand(SearchString, conn)
                    dR = sR.ExecuteReader()
                    While dR.Read()
                        RepName = RepName & " " & dR(0) & " лесничество"
                    End While
                    dR.Close()
                End If
                Dim MyFileName As String
                If codeLes = "*" Then
                    MyFileName = FolderName & "\Форма 6-ОИП_Свод_" & SubName & "_" & Параметры.codeSub & ".xlsx"
                Else
                    MyFileName = FolderName & "\Форма 6-ОИП_Свод_" & SubName & "_" & Параметры.codeSub & "_" & codeLes & ".xlsx"
                End If
                ' An old report with the same name is removed early; it is removed again just
                ' before saving.
                If Dir(MyFileName) <> "" Then
                    Kill(MyFileName)
                End If
                If codeLes = "*" Then
                    SearchString = "SELECT Договоры.КодСубъектаРФ, Договоры.КодЛесничества, Договоры.НомерДоговора, Договоры.ДатаДоговора, Словарь_СубъектовРФ.НаименованиеСубъектаРФ " & _
                                    " FROM Договоры INNER JOIN Словарь_СубъектовРФ ON Договоры.КодСубъектаРФ = Словарь_СубъектовРФ.КодСубъектаРФ " & _
                                    " WHERE (((Договоры.КодСубъектаРФ)=?));"
                Else
                    SearchString = "SELECT Договоры.КодСубъектаРФ, Договоры.КодЛесничества, Договоры.НомерДоговора, Договоры.ДатаДоговора, Словарь_СубъектовРФ.НаименованиеСубъектаРФ " & _
                                    " FROM Договоры INNER JOIN Словарь_СубъектовРФ ON Договоры.КодСубъектаРФ = Словарь_СубъектовРФ.КодСубъектаРФ " & _
                                    " WHERE (((Договоры.КодСубъектаРФ)=?) and ((Договоры.КодЛесничества)=?));"
                End If

                ' Only the number of rows this query returns is used. It decides whether there is
                ' anything to report.
                sR = New OleDbCommand(SearchString, conn)
                ' OleDb "?" parameters bind by position, so they must be added in the order the
                ' placeholders appear. If(x, "") turns a Nothing code into an empty string.
                sR.Parameters.AddWithValue("?", If(Параметры.codeSub, ""))
                If codeLes <> "*" Then
                    sR.Parameters.AddWithValue("?", If(codeLes, ""))
                End If
                dR = sR.ExecuteReader()
                nStr1 = 0
                While dR.Read()
                    nStr1 = nStr1 + 1
                End While
                dR.Close()

                ' With no matching contracts the sub ends here, before Excel is started.
                If nStr1 = 0 Then
                    MsgBox("Нет данных!!!")
                    Exit Sub
                End If

                Dim FName As String = CStr(Year(Now)) & "_" & CStr(Month(Now)) & "_" & CStr(Microsoft.VisualBasic.DateAndTime.Day(Now))

                ' Excel is driven late-bound through Object, so member names such as Workbooks,
                ' cells and SaveAs are resolved only at run time.
                myExcel = CreateObject("Excel.Application")

                For iFile As Integer = 0 To nameFiles.Count - 1
                    sExcelFile = myPath + "\Шаблоны\" + nameFiles(iFile) + ".xlsx"

                    Параметры.myWB = myExcel.Workbooks.Open(filename:=sExcelFile)
                    ' icol1 indexes both prMod and st. The sheet and its start row stay paired
                    ' with right-of-use code icol1 + 1.
                    For icol1 = 0 To prMod.Count - 1
                        nsh = 13
                        nStr = 4
                        Параметры.myWS = myExcel.ActiveWorkbook.Sheets(prMod(icol1))
                        Параметры.myWS.select()

                        L_Выполнение_ПБ.Show()
                        L_Выполнение_ПБ.LabelFile.Text = "Заполнение файла " + nameFiles(iFile)
                        ' The subject name and forestry header go only on the first sheet, Аренда.
                        If icol1 = 0 Then
                            Параметры.myWS.cells(9, 3).value = SubName
                            Параметры.myWS.cells(5, 1).value = RepName
                        End If
                        ' For example, the ПБП sheet (icol1 = 1) queries right-of-use code '2'.
                        SearchString = String.Format(SearchString1, icol1 + 1)
                        sR = New OleDbCommand(SearchString, conn)
                        ' Both parts of the UNION take the subject and forestry.
                        For Each part In {1, 2}
                            ' Per UNION part: codeSub first, then codeLes. That gives two
                            ' parameters in total for "*" and four otherwise.
                            sR.Parameters.AddWithValue("?", If(Параметры.codeSub, ""))
                            If codeLes <> "*" Then sR.Parameters.AddWithValue("?", If(codeLes, ""))
                        Next
                        dR = sR.ExecuteReader()
                        While dR.Read()
                            iRow = 0
                            Do
                                ' For each result row, the 43 sheet rows from st(icol1) down are
                                ' scanned for a column-3 value equal to КодСтроки. On Аренда that
                                ' is rows 13 to 55.
                                If dR(0) = Параметры.myWS.cells(st(icol1) + iRow, 3).value Then
                                    iCol = 0
                                    Do
                                        ' iCol 0 to 5 maps dR(1) to dR(6) onto columns 4 to 9. A
                                        ' cell already holding "х" keeps its marker.
                                        If Параметры.myWS.cells(st(icol1) + iRow, 4 + iCol).value <> "х" Then
                                            Параметры.myWS.cells(st(icol1) + iRow, 4 + iCol).value = dR(iCol + 1)
                                        End If
                                        iCol += 1
                                    Loop Until iCol > 5
                                End If
                                iRow += 1
                            Loop Until iRow > 42
                        End While
                        dR.Close()

                        ' The totals row is st(icol1) + 42, the last row the scan reaches (row 55
                        ' on Аренда, 47 on ПБП and БП).
                        SearchString = String.Format(SearchString2, icol1 + 1)
                        sR = New OleDbCommand(SearchString, conn)
                        sR.Parameters.AddWithValue("?", If(Параметры.codeSub, ""))
                        If codeLes <> "*" Then sR.Parameters.AddWithValue("?", If(codeLes, ""))
                        dR = sR.ExecuteReader()
                        While dR.Read()
                            Параметры.myWS.cells(st(icol1) + 42, 9).value = dR(0)
                        End While
                        dR.Close()

                        ' This runs after the row scan, so the contract count and area overwrite
                        ' columns 4 and 5 of the totals row whatever the scan put there.
                        SearchString = String.Format(SearchString3, icol1 + 1)
                        sR = New OleDbCommand(SearchString, conn)
                        sR.Parameters.AddWithValue("?", If(Параметры.codeSub, ""))
                        If codeLes <> "*" Then sR.Parameters.AddWithValue("?", If(codeLes, ""))
                        dR = sR.ExecuteReader()
                        While dR.Read()
                            Параметры.myWS.cells(st(icol1) + 42, 4).value = dR(0)
                            Параметры.myWS.cells(st(icol1) + 42, 5).value = dR(1)
                        End While
                        dR.Close()

                        Параметры.myWS.cells(1, 1).select()
                        Параметры.myWS = Nothing
                    Next

                    ' Selecting the first sheet makes the saved workbook open on Аренда.
                    myExcel.ActiveWorkbook.Sheets(prMod(0)).select()

                    L_Выполнение_ПБ.LabelFile.Text = "Сохранение файла Форма 6-ОИП_Свод_" & SubName & "_" & Параметры.codeSub & ".xlsx"

                    ' Deleting an existing file right before SaveAs avoids Excel's overwrite
                    ' prompt.
                    If Dir(MyFileName) <> "" Then
                        Kill(MyFileName)
                    End If
                    myExcel.ActiveWorkbook.SaveAs(MyFileName)
                    ' close(False) discards pending changes, so the template file on disk is left
                    ' as it was.
                    myExcel.ActiveWorkbook.close(False)
                    Параметры.myWB = Nothing

                Next
                ' Excel quits once every template has been saved.
                myExcel.quit()
                myExcel = Nothing
                conn.Close()

                L_Выполнение_ПБ.Close()

                MsgBox("Отчёт по договору сохранён в папку " + FolderName)

            Catch ex As Exception
                ' Err.Number is set from the caught exception. 55 is the Visual Basic "file
                ' already open" error, and for it Excel is left running.
                If Err.Number = 55 Then
                    MsgBox("Файл с именем Отчёт_по_договору.xlsx открыт. Закройте файл и повторите операцию.")
                Else
                    MsgBox(CStr(Err.Number) + ": " + ex.Message)
                    L_program.KillKillEXCEL()
                End If
                ' Closing here as well as at the end of the Try leaves the connection closed on
                ' both paths before Using disposes it.
                conn.Close()
                L_Выполнение_ПБ.Close()
            End Try

        End Using
    End Sub

End Module
