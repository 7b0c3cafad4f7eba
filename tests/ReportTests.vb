Imports System.IO
Imports NPOI.HSSF.UserModel

Public Class ReportTests
    ''' <summary>
    ''' The whole workbook is read from the stream in the constructor, so the first sheet can be
    ''' used after the stream closes.
    ''' </summary>
    Private Shared Function Sheet(file As String) As NPOI.SS.UserModel.ISheet
        Using s As New FileStream(file, FileMode.Open, FileAccess.Read)
            Return New HSSFWorkbook(s).GetSheetAt(0)
        End Using
    End Function

    Private Shared Function Cell(sh As NPOI.SS.UserModel.ISheet, row As Integer, col As Integer) As String
        ' Row and column are 1-based, as in the spreadsheet, and a missing row or cell gives
        ' Nothing instead of an exception.
        Return sh.GetRow(row - 1)?.GetCell(col - 1)?.ToString()
    End Function

    <Fact>
    Public Sub TablesTwoAndThreeAreWrittenForTheSubject()
        RunUi(Sub()
                  ' The folder name uses today's date without zero padding, such as 2019_3_5.
                  Dim folder = Path.Combine(Application.StartupPath, "Выходные_документы", Now.Year & "_" & Now.Month & "_" & Now.Day)
                  For Each codeSub In {"47", "29"}
                      Dim main = Configured(codeSub, "00")
                      Rows("INSERT INTO Аукционы VALUES ('2019', '2', ?, '01', '2019-03-25 00:00:00', '12', '1-2')", codeSub)
                      For Each lot In {1, 2}
                          ' Two auctioned lots each carry area 2,5, volume 100, starting price 5
                          ' and auction price 6. Table 2's totals row 16 therefore sums to 5, 200,
                          ' 10 and 12.
                          Rows("INSERT INTO Лоты (Год, Период, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер, КодЛесничества, Лот_Номер, КодПризнака, Площадь_га, Объём, Цена_нач_ставка_лот, Цена_начальная_лот, Цена_аукциона_лот, КодОсобенностей, КолЗаявителей, ДоговорДата) " &
                               "VALUES ('2019', '2', ?, '01', '2019-03-25 00:00:00', '12', '01', ?, '1', 2.5, 100, 5, 5, 6, '02', 2, '2019-04-01 00:00:00')", codeSub, lot)
                      Next
                      For Each les In {"01", "02"}
                          ' These rows have lot number 0 and auction number '0', one per forestry.
                          ' Their contracts 3+3 and areas 1,5+1,5 give table 3's totals of 6 and
                          ' 3, and their payments 2+2 and rates 1,5+1,5 give 4 and 3.
                          Rows("INSERT INTO Лоты (Год, Период, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер, КодЛесничества, Лот_Номер, Договор_Количество, Площадь_га, Объём, Объём_дровяной, Плата_договор, Плата_ставка) " &
                               "VALUES ('2019', '2', ?, ?, '2008-01-01 00:00:00', '0', ?, 0, 3, 1.5, 20, 5, 2, 1.5)", codeSub, les, les)
                      Next
                      ' The folder is removed so the file count below reflects only this day's two
                      ' clicks. Two files after two clicks shows that the second run replaced the
                      ' reports.
                      If Directory.Exists(folder) Then Directory.Delete(folder, True)
                      ' a second run on the same day replaces the reports
                      main.btn_ВыходныеДокументы.PerformClick()
                      main.btn_ВыходныеДокументы.PerformClick()
                      Assert.Equal(2, Directory.GetFiles(folder).Length)

                      ' For subject 47 the checked totals sit one column further right than for
                      ' subject 29.
                      Dim shift As Integer = If(codeSub = "47", 1, 0)
                      Dim t2 = Sheet(Path.Combine(folder, "13-ОИП_Таблица_2_2_2019_" & codeSub & "_00.xls"))
                      Assert.Equal("за 12 месяцев 2019 года", Cell(t2, 6, 1))
                      Assert.Equal(main.cmbox_Субъект.Text, Cell(t2, 8, 1))
                      ' Only two lots exist, so row 19 is empty.
                      Assert.Equal({"1", "2", ""}, {Cell(t2, 17, 1), Cell(t2, 18, 1), If(Cell(t2, 19, 1), "")})
                      Assert.Equal("25.03.2019", Cell(t2, 18, 2))
                      Assert.Equal({"5", "200", "10", "12"}, {Cell(t2, 16, 11), Cell(t2, 16, 12), Cell(t2, 16, 17 + shift), Cell(t2, 16, 24 + shift)})

                      Dim t3 = Sheet(Path.Combine(folder, "13-ОИП_Таблица_3_2_2019_" & codeSub & "_00.xls"))
                      Assert.Equal({"1", "2"}, {Cell(t3, 17, 1), Cell(t3, 18, 1)})
                      Assert.Equal({"6", "3", "50", "4", "3"}, {Cell(t3, 16, 3), Cell(t3, 16, 4), Cell(t3, 16, 5), Cell(t3, 16, 8), Cell(t3, 16, 9)})
                      Assert.Equal(Rows("SELECT НаименованиеЛесничества FROM Словарь_Лесничеств WHERE КодСубъектаРФ=? AND КодЛесничества='01'", codeSub).Rows(0)(0), Cell(t3, 17, 2))
                      ' Every message box in this run reports a saved file.
                      Assert.All(Messages, Sub(m) Assert.Contains("Файл сохранён", m))
                  Next

                  ' a forestry's table 2 gives a lot's average minimum rate from its price by rates
                  Dim district = Configured("29", "01")
                  Rows("INSERT INTO Аукционы VALUES ('2019', '2', '29', '01', '2019-03-25 00:00:00', '12', '1')")
                  Rows("INSERT INTO Лоты (Год, Период, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер, КодЛесничества, Лот_Номер, КодПризнака, Объём, Цена_нач_ставка_лот, Цена_начальная_лот, КодОсобенностей) " &
                       "VALUES ('2019', '2', '29', '01', '2019-03-25 00:00:00', '12', '01', 1, '1', 100, 5, 6, '02')")
                  district.btn_ВыходныеДокументы.PerformClick()
                  ' With forestry '01' configured, the file name ends in _29_01 instead of _00.
                  Dim t2district = Sheet(Path.Combine(folder, "13-ОИП_Таблица_2_2_2019_29_01.xls"))
                  Assert.Equal({"1", "50"}, {Cell(t2district, 17, 1), Cell(t2district, 17, 25)})
              End Sub)
    End Sub
End Class
