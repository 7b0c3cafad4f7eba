' Builds the section 2.2 report as an Excel workbook by opening a template, writing a period
' caption and a subject or forestry name into the header, and placing summed lot figures from the
' Лоты table at row 16. The lots are filtered by year, subject, and optionally forestry and
' period. The result is saved under a folder named for today. The code reads shared state set
' elsewhere (codePeriod, codeYear, codeSub, codeLes, strConnBD, strBD), and the module-level myWB,
' myWS, mySQL and rdr must already exist. Excel is driven through late-bound COM, and the progress
' form stays open until the end or until the error handler runs.
Partial Module L_Аналитика

    Sub L_Отчёт_Раздел_2_2()
        Using cn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
            Try
                cn.Open()
                Dim rowCount As Integer = 0
                Dim rowTitle As Integer = 2
                Dim n_strt As Integer = 0
                Dim TFiles As Integer = 0
                Dim N As Integer
                Dim currentDir As String = System.IO.Directory.GetCurrentDirectory()
                Dim CMyObjExcel
                Dim strOUT As String = ""
                Dim strOUT_NAME As String = ""
                Dim NameLPU As String = ""
                ' The folder name joins the year, month and day without zero padding, so running
                ' again on the same day writes into the same folder.
                Dim strOUT_folder As String = currentDir + "\Выходные_документы\" + CStr(Year(DateAndTime.Now)) + "_" + CStr(Month(DateAndTime.Now)) + "_" + CStr(Microsoft.VisualBasic.DateAndTime.Day(DateAndTime.Now))
                Dim cmd As Data.OleDb.OleDbCommand
                Dim strSQLstr As String = ""
                Dim sSQL_WHERE_ADD_N As String = " and ((Лоты.Лот_Номер)<>0)"
                Dim sSQL_WHERE_ADD_H As String = " and ((Лоты.Лот_Номер)=0)"
                Dim Fname As String = currentDir + "\Шаблоны\13-ОIP_2_2_шаблон.xls"
                ' Dir returns an empty string when nothing matches, so the routine leaves before
                ' Excel is started.
                If Dir(Fname, FileAttribute.Normal) = "" Then
                    MsgBox("В текущей директории не найден файл шаблона 13-ОIP_2_2_шаблон.xls")
                    cn.Close()
                    Exit Sub
                End If
                L_СозданиеПапки_ПодПапки()
                ' The name includes the period, year, subject and forestry codes, so each
                ' selection gets its own file and a rerun replaces it.
                strOUT_NAME = strOUT_folder + "\13-ОИП_Раздел_2_2_" + codePeriod + "_" + codeYear + "_" + codeSub + "_" + codeLes + ".xls"
                ' An existing report is deleted first so that SaveAs later does not meet a file
                ' already at that path.
                If Dir(strOUT_NAME, FileAttribute.Normal) <> "" Then
                    Kill(strOUT_NAME)
                End If
                L_Выполнение_ПБ.Show()
                L_Выполнение_ПБ.LabelFile.Text = "Заполнение сводного отчёта... "
                L_Выполнение_ПБ.Refresh()
                CMyObjExcel = CreateObject("Excel.Application")
                myWB = CMyObjExcel.Workbooks.Open(filename:=Fname)
                ' Row 16 is the first data row of the template sheet, and it is passed on as the
                ' output row below.
                rowCount = 16
                rowTitle = 2
                myWS = CMyObjExcel.ActiveWorkbook.Sheets("13-ОИП_раздел 2")
                myWS.select()
                ' The period name comes through a parameterised query keyed by codePeriod.
                mySQL = "SELECT Сп_ПериодОтчёта.Наименование " & _
                        " FROM Сп_ПериодОтчёта " & _
                        " WHERE (((Сп_ПериодОтчёта.КодПериодаОтчёта)=?));"
                cmd = New OleDb.OleDbCommand(mySQL, cn)
                cmd.Parameters.AddWithValue("?", codePeriod)
                rdr = cmd.ExecuteReader()
                ' If several rows match, the last one wins; if none match, cell C8 keeps its
                ' template text.
                While rdr.Read
                    myWS.cells(8, 3).value = "за " & rdr.Item(0) & " " & codeYear & " года"
                End While
                rdr.Close()
                ' A forestry code of "00" means subject-wide totals, so no forestry filter is
                ' added.
                If codeLes = "00" Then
                    NameLPU = Кавычки(frmГлавная.cmbox_Субъект.Text)
                    myWS.cells(10, 1).value = frmГлавная.cmbox_Субъект.Text
                    ' Only period "1" restricts the lots by Период; any other period sums all of
                    ' the year's lots.
                    If codePeriod = "1" Then
                        strSQLstr = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "') " & _
                                                        " AND  ((Лоты.Период) = '" & codePeriod & "')) and ((Лоты.Лот_Номер)=0)"
                    Else
                        strSQLstr = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "')) and ((Лоты.Лот_Номер)=0)"
                    End If
                    ' The total volume is the sum of both volume sums; in Access SQL it comes out
                    ' Null when either sum is Null.
                    mySQL = "SELECT Sum(Лоты.Договор_Количество) AS [Sum-Договор_Количество], Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], Sum(Лоты.Объём)+Sum(Лоты.Объём_дровяной) AS [Sum-Объём_всего], Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], Sum(Лоты.Плата_договор) AS [Sum-Плата_договор], Sum(Лоты.Плата_ставка) AS [Sum-Плата_ставка] " & _
                            " FROM Лоты " & _
                            strSQLstr & sSQL_WHERE_ADD_H
                    ' The aggregate query, row 16 and column 2 are handed to CFRXLOut.
                    Call CFRXLOut(myWS, mySQL, rowCount, 2)
                Else
                    NameLPU = Кавычки(frmГлавная.cmbox_Субъект.Text & " " & frmГлавная.cmbox_Лесничество.Text & " лесничество")
                    myWS.cells(10, 1).value = NameLPU
                    If codePeriod = "1" Then
                        ' The forestry code is added to the filter here; the Лот_Номер=0 condition
                        ' comes only from sSQL_WHERE_ADD_H.
                        strSQLstr = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "') " & _
                                                         " AND ((Лоты.КодЛесничестваАук)='" & codeLes & "') and ((Лоты.Период) = '" & codePeriod & "')) "
                    Else
                        strSQLstr = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "')  AND ((Лоты.КодЛесничестваАук)='" & codeLes & "')) "
                    End If

                    N = 0
                    '------------ выводим данные лесопользования --------
                    mySQL = "SELECT Sum(Лоты.Договор_Количество) AS [Sum-Договор_Количество], Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], Sum(Лоты.Объём)+Sum(Лоты.Объём_дровяной) AS [Sum-Объём_всего], Sum(Лоты.Объём) AS [Sum-Объём], Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], Sum(Лоты.Плата_договор) AS [Sum-Плата_договор], Sum(Лоты.Плата_ставка) AS [Sum-Плата_ставка] " & _
                            " FROM Лоты " & _
                            strSQLstr & sSQL_WHERE_ADD_H
                    Call CFRXLOut(myWS, mySQL, rowCount, 2)
                End If
                ' Selecting A1 before saving makes the saved file open at the top of the sheet.
                myWS.cells(1, 1).select()
                CMyObjExcel.ActiveWorkbook.SaveAs(strOUT_NAME)
                ' The workbook was just saved under a new name, so it closes without a prompt and
                ' the template stays unchanged.
                CMyObjExcel.ActiveWorkbook.close(False)
                myWS = Nothing
                myWB = Nothing
                ' Excel is quit only after the workbook and sheet references are cleared.
                CMyObjExcel.quit()
                CMyObjExcel = Nothing
                cn.Close()
                L_Выполнение_ПБ.Close()
                MsgBox("Файл сохранён " & strOUT_NAME)
            Catch ex As Exception
                ' The VB runtime sets Err from the caught exception; error 55 is the
                ' file-already-open case and is reported without calling KillKillEXCEL.
                If Err.Number = 55 Then
                    MsgBox("Файл отчёта был открыт ранее. Закройте файл и повторите операцию.")
                Else
                    MsgBox(CStr(Err.Number) & ": " & ex.Message)
                    Call KillKillEXCEL()
                End If
                ' Both error paths close the connection and the progress form.
                cn.Close()
                L_Выполнение_ПБ.Close()
            End Try
        End Using
    End Sub

End Module
