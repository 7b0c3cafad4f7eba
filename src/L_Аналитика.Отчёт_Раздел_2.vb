' Builds section 2 of the 13-ОИП report as an Excel workbook from the Лоты table and saves it in a
' dated output folder. The template is opened through Excel automation, and the report heading
' gets the period name. The lots are then filtered by year, subject and, unless codeLes is "00",
' by forestry, and the filter is appended to each query. Rows are inserted first so that the total
' row, the own-needs row and the sorted per-lot rows fit from row 17 down. The lot rows are then
' numbered and the workbook is saved.
Imports System.Data.OleDb
Partial Module L_Аналитика
	Public Sub L_Отчёт_Раздел_2()
		Using cnn As New OleDbConnection(String.Format(strConnBD, strBD))
			Try
				cnn.Open()

				Dim nn As Integer = 0
				Dim numWS As Integer = 2
				Dim ow As Integer = 0
				Dim i1 As Integer = 0
				Dim i2 As Integer
				Dim myCMD As OleDbCommand

				Dim zz As String = System.IO.Directory.GetCurrentDirectory

				Dim myXL
				Dim nfdTemplS As String = ""
				Dim nfnExit As String = ""
				Dim nsubj As String = ""
				' The folder name is built from today's year, month and day without zero padding.
				' For example, 5 March 2024 gives "2024_3_5".
				Dim tmpDir As String = zz & "\Выходные_документы\" & Year(Now()) & "_" & Month(Now()) & "_" & Microsoft.VisualBasic.DateAndTime.Day(Now())

				Dim tmpZap As String = ""
				Dim tmpWhere As String = " and ((Лоты.Лот_Номер)<>0)"
				Dim tmpWhere0 As String = " and ((Лоты.Лот_Номер)=0)"

				nfdTemplS = zz & "\Шаблоны\13-ОIP_2_шаблон.xls"
				' The template must exist before anything is created or deleted, so a missing
				' template ends the procedure with nothing changed.
				If Dir(nfdTemplS) = "" Then
					MsgBox("В текущей директории не найден файл шаблона 13-ОIP_2_шаблон.xls")
					cnn.Close()
					Return
				End If
				Call L_СозданиеПапки_ПодПапки()

				nfnExit = tmpDir & "\13-ОИП_Раздел_2_" & codePeriod & "_" & codeYear & "_" & codeSub & "_" & codeLes & ".xls"
				' Deleting an earlier report of the same name lets SaveAs run without an overwrite
				' prompt. If that file is still open, the error lands in the Catch, where error 55
				' is handled.
				If Dir(nfnExit) <> "" Then Kill(nfnExit)

				L_Выполнение_ПБ.Show()
				L_Выполнение_ПБ.LabelFile.Text = "Заполнение сводного отчёта... "
				L_Выполнение_ПБ.Refresh()

				myXL = CreateObject("Excel.Application")
				myWB = myXL.Workbooks.Open(filename:=nfdTemplS)
				nn = 17
				numWS = 2
				myWS = myXL.ActiveWorkbook.Sheets("13-ОИП_раздел 2")
				myWS.select()
				mySQL = "SELECT Сп_ПериодОтчёта.Наименование  FROM Сп_ПериодОтчёта  WHERE (((Сп_ПериодОтчёта.КодПериодаОтчёта)='" & codePeriod & "'));"

				myCMD = New OleDbCommand(mySQL, cnn)
				rdr = myCMD.ExecuteReader
				Do While rdr.Read
					' Only the last matching period row is kept in cell F8, because each read
					' overwrites it. If no row matches, the cell keeps the template text.
					myWS.cells(8, 6).value = "за " & rdr.Item(0) & " " & codeYear & " года"
				Loop
				rdr.Close()


				' "00" means the whole subject: the filter has no forestry condition, and A10 gets
				' the subject name unquoted.
				If codeLes = "00" Then
					nsubj = Кавычки(frmГлавная.cmbox_Субъект.Text)
					myWS.cells(10, 1).value = frmГлавная.cmbox_Субъект.Text
					' A Период filter is added only for period "1". Any other period takes every
					' lot of the year.
					If codePeriod = "1" Then
						tmpZap = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "')  AND  ((Лоты.Период) = '" & codePeriod & "')) "

					Else
						tmpZap = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "')) "
					End If

					mySQL = " SELECT Лоты.*  FROM Лоты " & tmpZap & tmpWhere

					myCMD = New OleDbCommand(mySQL, cnn)
					rdr = myCMD.ExecuteReader
					i2 = 0
					Do While rdr.Read()
						i2 = i2 + 1
					Loop
					rdr.Close()
					' The count covers only auction lots (Лот_Номер <> 0), and 2 is added. The
					' loop then inserts i2 - 1 rows, which is count + 1, so zero lots still
					' inserts one row. For example, 3 lots gives i2 = 5 and inserts 4 rows at row
					' 17. The value -4121 is Excel's shift-down constant.
					i2 = i2 + 2
					If i2 > 1 Then
						For i1 = 1 To i2 - 1
							Call myWS.Range("A17").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
						Next
					End If

					' The total row uses only tmpZap, so it sums auction lots and own-needs rows
					' together. The third column counts contracts only where Лот_Номер = 0, and it
					' is written at row 17.
					mySQL = "SELECT 'Всего' AS В1, " &
										"'' AS В2, " &
										"Sum(IIf([Лот_Номер]=0,[Договор_Количество],0)) AS В3, " &
										"Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], " &
										"Sum(Лоты.Объём) AS [Sum-Объём], " &
										"Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], " &
										"'' AS В4, " &
										"Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], " &
										"Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], " &
										"Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот], " &
										"Sum(Лоты.Плата_договор) AS [Sum-Плата_договор], " &
										"Sum(Лоты.Плата_ставка) AS [Sum-Плата_ставка]  " &
										"FROM Лоты " & tmpZap
					CFRXLOut(myWS, mySQL, nn, 2)
					nn = nn + 1
					' The own-needs row (Лот_Номер = 0) goes to row 18. Price columns are blank
					' here, so the payment sums stay in the same columns as in the total row.
					mySQL = "SELECT 'Собст.нужды' AS В1, " &
										"'' AS В2, " &
										"Sum(Лоты.Договор_Количество) AS [Sum-Договор_Количество], " &
										"Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], " &
										"Sum(Лоты.Объём) AS [Sum-Объём], " &
										"Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], " &
										"'' AS В3, " &
										"'' AS В4, " &
										"'' AS В5, " &
										"'' AS В6, " &
										"Sum(Лоты.Плата_договор) AS [Sum-Плата_договор], " &
										"Sum(Лоты.Плата_ставка) AS [Sum-Плата_ставка]  " &
										"FROM Лоты " & tmpZap & tmpWhere0
					CFRXLOut(myWS, mySQL, nn, 2)
					nn = nn + 1
					' Per-lot rows start at row 19, and their sort order sets the order of the
					' numbering that follows.
					mySQL = "SELECT Лоты.Аукцион_Дата, " &
									"Лоты.ДоговорДата, " &
									"'' AS В1, " &
									"Лоты.Площадь_га, " &
									"Лоты.Объём, " &
									"Лоты.Объём_дровяной, " &
									"Лоты.Срок, " &
									"Лоты.Цена_начальная_лот, " &
									"Лоты.Цена_нач_ставка_лот, " &
									"Лоты.Цена_аукциона_лот " &
									" FROM Лоты " &
									tmpZap & tmpWhere &
									" ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
					CFRXLOut(myWS, mySQL, nn, 2)
					' Column A is numbered 1, 2, 3… down from row 19 while column B holds a date.
					' A lot with no auction date therefore stops the numbering at that row.
					i1 = 0
					Do While IsDate(myWS.cells(19 + i1, 2).value())
						i1 = i1 + 1
						myWS.cells(19 + i1 - 1, 1).value = i1
					Loop
				Else
					' This branch narrows every query to one forestry through КодЛесничестваАук.
					' A10 gets the quoted subject and forestry name, but the queries and row
					' layout match the "00" branch.
					nsubj = Кавычки(frmГлавная.cmbox_Субъект.Text & " " & frmГлавная.cmbox_Лесничество.Text & " лесничество")
					myWS.cells(10, 1).value = nsubj
					If codePeriod = "1" Then
						tmpZap = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "')  AND ((Лоты.КодЛесничестваАук)='" & codeLes & "') and ((Лоты.Период) = '" & codePeriod & "')) "

					Else
						tmpZap = " WHERE(((Лоты.Год) = '" & codeYear & "') And ((Лоты.КодСубъектаРФ) = '" & codeSub & "')  AND ((Лоты.КодЛесничестваАук)='" & codeLes & "')) "
					End If

					mySQL = " SELECT Лоты.*  FROM Лоты " & tmpZap & tmpWhere

					myCMD = New OleDbCommand(mySQL, cnn)
					rdr = myCMD.ExecuteReader
					i2 = 0
					Do While rdr.Read()
						i2 = i2 + 1
					Loop
					rdr.Close()
					i2 = i2 + 2
					If i2 > 1 Then
						For i1 = 1 To i2 - 1
							Call myWS.Range("A17").EntireRow.Insert(Shift:=-4121, CopyOrigin:=1)
						Next
					End If

					mySQL = "SELECT 'Всего' AS В1, " &
										"'' AS В2, " &
										"Sum(IIf([Лот_Номер]=0,[Договор_Количество],0)) AS В3, " &
										"Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], " &
										"Sum(Лоты.Объём) AS [Sum-Объём], " &
										"Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], " &
										"'' AS В4, " &
										"Sum(Лоты.Цена_начальная_лот) AS [Sum-Цена_начальная_лот], " &
										"Sum(Лоты.Цена_нач_ставка_лот) AS [Sum-Цена_нач_ставка_лот], " &
										"Sum(Лоты.Цена_аукциона_лот) AS [Sum-Цена_аукциона_лот], " &
										"Sum(Лоты.Плата_договор) AS [Sum-Плата_договор], " &
										"Sum(Лоты.Плата_ставка) AS [Sum-Плата_ставка]  " &
										"FROM Лоты " & tmpZap
					CFRXLOut(myWS, mySQL, nn, 2)
					nn = nn + 1
					mySQL = "SELECT 'Собст.нужды' AS В1, " &
										"'' AS В2, " &
										"Sum(Лоты.Договор_Количество) AS [Sum-Договор_Количество], " &
										"Sum(Лоты.Площадь_га) AS [Sum-Площадь_га], " &
										"Sum(Лоты.Объём) AS [Sum-Объём], " &
										"Sum(Лоты.Объём_дровяной) AS [Sum-Объём_дровяной], " &
										"'' AS В3, " &
										"'' AS В4, " &
										"'' AS В5, " &
										"'' AS В6, " &
										"Sum(Лоты.Плата_договор) AS [Sum-Плата_договор], " &
										"Sum(Лоты.Плата_ставка) AS [Sum-Плата_ставка]  " &
										"FROM Лоты " & tmpZap & tmpWhere0
					CFRXLOut(myWS, mySQL, nn, 2)
					nn = nn + 1
					mySQL = "SELECT Лоты.Аукцион_Дата, " &
									"Лоты.ДоговорДата, " &
									"'' AS В1, " &
									"Лоты.Площадь_га, " &
									"Лоты.Объём, " &
									"Лоты.Объём_дровяной, " &
									"Лоты.Срок, " &
									"Лоты.Цена_начальная_лот, " &
									"Лоты.Цена_нач_ставка_лот, " &
									"Лоты.Цена_аукциона_лот " &
									" FROM Лоты " &
									tmpZap & tmpWhere &
									" ORDER BY Лоты.Аукцион_Дата, Лоты.КодЛесничестваАук, Лоты.Аукцион_Номер, Лоты.Лот_Номер;"
					CFRXLOut(myWS, mySQL, nn, 2)
					i1 = 0
					Do While IsDate(myWS.cells(19 + i1, 2).value())
						i1 = i1 + 1
						myWS.cells(19 + i1 - 1, 1).value = i1
					Loop
				End If

				' Selecting A1 before saving sets the cell the saved workbook opens on.
				myWS.cells(1, 1).select()

				myXL.ActiveWorkbook.SaveAs(nfnExit)
				' The workbook was just written by SaveAs, so it is closed with False to avoid a
				' second save prompt before Excel quits.
				myXL.ActiveWorkbook.close(False)
				myWS = Nothing
				myWB = Nothing

				myXL.quit()
				myXL = Nothing

				cnn.Close()
				L_Выполнение_ПБ.Close()

				MsgBox("Файл сохранён " & nfnExit)

			Catch ex As Exception
				' Error 55 is the runtime's "file already open" error, which here means the report
				' file was in use.
				If Err.Number = 55 Then
					MsgBox("Файл отчёта был открыт ранее. Закройте файл и повторите операцию.")
				Else
					MsgBox(Err.Number & ": " & ex.Message)
					Call KillKillEXCEL()
				End If
				' The Catch closes the connection and the progress form itself, because the Try's
				' own closing steps are skipped after an error.
				cnn.Close()
				L_Выполнение_ПБ.Close()
			End Try
		End Using
	End Sub

End Module
