Imports System.IO
Imports System.IO.Compression

Public Class ExchangeTests
    ''' <summary>
    ''' Adds auction 12 of forestry '01', held on 25.03.2019, with lot 1 of forestry '01'. The
    ''' feature code and the applicant count vary per call. The values bind in order to the ? marks
    ''' through Rows.
    ''' </summary>
    Private Shared Sub AddAuctionWithLot(codeSub As String, features As String, applicants As Integer)
        Rows("INSERT INTO Аукционы VALUES ('2019', '2', ?, '01', '2019-03-25 00:00:00', '12', '1')", codeSub)
        Rows("INSERT INTO Лоты (Год, Период, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер, КодЛесничества, Лот_Номер, КодПризнака, Объём, Цена_нач_ставка_лот, Цена_начальная_лот, Цена_аукциона_лот, КодОсобенностей, КолЗаявителей) " &
             "VALUES ('2019', '2', ?, '01', '2019-03-25 00:00:00', '12', '01', 1, '1', 100, 1, 1, 1.2, ?, ?)", codeSub, features, applicants)
    End Sub

    ''' <summary>A combined auction's lot, in a forestry that has no auction of its own in the file.</summary>
    Private Shared Sub AddCombinedAuctionLot(codeSub As String, price As Double)
        ' The price becomes the lot's Цена_аукциона_лот. The auction and the lot share subject,
        ' year, period, date and number, so a later import can match them.
        Rows("INSERT INTO Аукционы VALUES ('2019', '2', ?, '00', '2019-04-10 00:00:00', '5', '2')", codeSub)
        Rows("INSERT INTO Лоты (Год, Период, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер, КодЛесничества, Лот_Номер, КодПризнака, Объём, Цена_нач_ставка_лот, Цена_начальная_лот, Цена_аукциона_лот, КодОсобенностей, КолЗаявителей) " &
             "VALUES ('2019', '2', ?, '00', '2019-04-10 00:00:00', '5', '02', 2, '1', 100, 1, 1, ?, '02', 2)", codeSub, price)
    End Sub

    <Fact>
    Public Sub ControlReportsNoAuctionsErrorsAndNoErrors()
        RunUi(Sub()
                  ' Configured starts from an empty base, so the first control run can only report
                  ' that there are no auctions.
                  Dim main = Configured("47", "00")
                  main.btn_Контроль.PerformClick()
                  Assert.Contains("В базе нет аукционов для контроля", Messages.Last())
                  ' Feature '01' with 2 applicants is what the report flags as error 005 below.
                  AddAuctionWithLot("47", "01", 2)
                  ' The old report is removed first, so the text read next must come from this
                  ' click.
                  File.Delete(Параметры.file_ОшибокКонтроля)
                  main.btn_Контроль.PerformClick()
                  ' The report is written in code page 1251, so it has to be read back with the
                  ' same encoding.
                  Dim report = File.ReadAllText(Параметры.file_ОшибокКонтроля, Text.Encoding.GetEncoding(1251))
                  Assert.Contains("Бокситогорское лесничество", report)
                  Assert.Contains("Аукцион 12   25.03.2019", report)
                  Assert.Contains("005: Договор не заключён, а заявители указаны", report)
                  Assert.Contains("Комментарий: В лоте № 1", report)
                  Rows("UPDATE Лоты SET КодОсобенностей='02', ДоговорДата='2019-04-01 00:00:00'")
                  main.btn_Контроль.PerformClick()
                  Assert.Contains("Нет ошибок.", Messages.Last())
                  ' The two messages are the no-auctions and no-errors texts, so the run that
                  ' wrote the error report added no message box.
                  Assert.Equal(2, Messages.Count)
              End Sub)
    End Sub

    <Fact>
    Public Sub TransferFilesAreExportedAndImportedIntoAnotherBase()
        RunUi(Sub()
                  Dim archive = Path.Combine(Application.StartupPath, "АрхивыДляПересылки")
                  Dim upload = Path.Combine(Application.StartupPath, "Загрузка")
                  ' Both folders are emptied so that the archive and the unzipped files checked
                  ' later come only from this test.
                  For Each folder In {archive, upload}
                      For Each fl In Directory.GetFiles(folder)
                          File.Delete(fl)
                      Next
                  Next

                  ' with no data the export writes the explanatory note
                  Dim main = Configured("29", "00")
                  ' With no auctions in the base, the export writes the explanatory note instead
                  ' of a transfer archive.
                  main.btn_Экспорт.PerformClick()
                  Assert.Contains("Архангельская область сообщает, что за 2019 год аукционы", File.ReadAllText(Параметры.fileEmptyData, Text.Encoding.GetEncoding(1251)))

                  ' transfer files of two subjects, unzipped into Загрузка
                  For Each codeSub In {"29", "47"}
                      ' Each pass starts from a fresh base, so each subject's archive holds only
                      ' its own auction and combined lot.
                      main = Configured(codeSub, "00")
                      AddAuctionWithLot(codeSub, "02", 2)
                      AddCombinedAuctionLot(codeSub, 9)
                      main.btn_Экспорт.PerformClick()
                      ' The archive name combines the subject name shown in the box with the year
                      ' and the period text.
                      Dim zip = Path.Combine(archive, "БД_13_ОИП_2_5.0_" & main.cmbox_Субъект.Text & "_2019_12 месяцев.dat.zip")
                      ' The archive is read as a GZip stream despite its .zip name, and its
                      ' content is saved as <code>.dat in Загрузка for the import.
                      Using src = File.OpenRead(zip), gz As New GZipStream(src, CompressionMode.Decompress), dst = File.Create(Path.Combine(upload, codeSub & ".dat"))
                          gz.CopyTo(dst)
                      End Using
                  Next
                  Assert.False(File.Exists(Параметры.fileEmptyData))

                  ' The target base holds subject 47 and its own copy of the combined lot priced
                  ' 7, while the file's copy is priced 9.
                  main = Configured("47", "00")
                  ' an older copy of the combined auction's lot is replaced by the file's
                  AddCombinedAuctionLot("47", 7)
                  ' the three folder buttons open their folders without a complaint
                  For Each btn In {main.btn_OpenFolderExport, main.btn_OpenFolderImport, main.btn_OpenFolderDocuments}
                      btn.PerformClick()
                  Next
                  Assert.Empty(Messages)
                  Dim imp As frmИмпорт = Nothing
                  ' The timer ticks on this thread's message loop while the import button's click
                  ' is running. That lets the tick find the import form, start the import and
                  ' close the form.
                  Dim t As New Timer With {.Interval = 100}
                  AddHandler t.Tick, Sub()
                                         ' The timer is stopped first so the tick body runs only
                                         ' once.
                                         t.Stop()
                                         imp = OpenForm(Of frmИмпорт)()
                                         imp.btn_Импорт.PerformClick()
                                         imp.Close()
                                     End Sub
                  t.Start()
                  main.btn_Импорт.PerformClick()
                  ' In a base set up for subject 47, the subject 29 file fails and the 47 file
                  ' succeeds. The entries are sorted so the order of the list does not matter.
                  Assert.Equal({"(ошибка) 29.dat", "(успешно) 47.dat"}, imp.lstbox_Files.Items.Cast(Of String).OrderBy(Function(s) s).ToArray())
                  ' Auction 12 and lot 1 already match rows in the file, and after the import each
                  ' exists once, not twice.
                  Assert.Equal(1, Rows("SELECT * FROM Аукционы WHERE КодСубъектаРФ='47' AND Аукцион_Номер='12'").Rows.Count)
                  Assert.Equal(1, Rows("SELECT * FROM Лоты WHERE КодСубъектаРФ='47' AND Лот_Номер=1").Rows.Count)
                  Assert.Equal(9.0, Rows("SELECT Цена_аукциона_лот FROM Лоты WHERE КодЛесничестваАук='00'").Rows.Cast(Of DataRow).Single()(0))
                  ' The failed file is named in the protocol.
                  Assert.Contains("29.dat", File.ReadAllText(Параметры.fileProtocol, Text.Encoding.GetEncoding(1251)))
                  Assert.Contains("Импорт завершен", Messages.Last())
              End Sub)
    End Sub
End Class
