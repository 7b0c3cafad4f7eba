''' <summary>
''' Tests three rules of m_Functions by calling them directly: cleaning the database, merging
''' auctions and validating taxpayer numbers. The first two tests seed rows through AddLot into a
''' base configured for subject '47', dated 25.03.2019 in year 2019, period 2. The ИНН check needs
''' neither forms nor a database and runs outside RunUi.
''' </summary>
Public Class RuleTests
    ''' <summary>
    ''' Each lot starts with volume 10 and КолвоЕлок 4, so the cleaning can be seen zeroing one of
    ''' them.
    ''' </summary>
    Private Shared Sub AddLot(les As String, lesAuk As String, number As String, lot As Integer, Optional kind As String = "1")
        Rows("INSERT INTO Лоты (Год, Период, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер, КодЛесничества, Лот_Номер, КодПризнака, Объём, КолвоЕлок) " &
             "VALUES ('2019', '2', '47', ?, '2019-03-25 00:00:00', ?, ?, ?, ?, 10, 4)", lesAuk, number, les, lot, kind)
    End Sub

    <Fact>
    Public Sub CleaningListsLotsAndDropsEmptyAuctionsAndStrayLots()
        RunUi(Sub()
                  Configured("47", "00")
                  For Each number In {"12", "13"}
                      ' Auction 13 gets no lots and is the one the cleaning removes.
                      Rows("INSERT INTO Аукционы VALUES ('2019', '2', '47', '01', '2019-03-25 00:00:00', ?, '')", number)
                  Next
                  AddLot("01", "01", "12", 5, "2")
                  AddLot("01", "01", "12", 1)
                  AddLot("01", "01", "12", 2)
                  ' Lot 3 belongs to forestry '02' but sits under forestry '01''s auction, and the
                  ' cleaning deletes it.
                  AddLot("02", "01", "12", 3)
                  ' The cleaning returns an empty string here. It reports its deletions through a
                  ' single message box and rebuilds the list from lots 1, 2 and 5.
                  Assert.Equal("", m_Functions.m_ПочиститьОбновить("ЧистПустАукц"))
                  Assert.Equal("1-2, 5", Rows("SELECT ПереченьЛотов FROM Аукционы").Rows(0)(0))
                  Assert.Equal(1, Rows("SELECT * FROM Аукционы").Rows.Count)
                  Assert.Contains("удалены аукционы без лотов (всего 1)", Messages.Single())
                  Assert.Equal(0, Rows("SELECT * FROM Лоты WHERE КодЛесничества='02'").Rows.Count)
                  ' The kind '2' lot keeps КолвоЕлок and has its volume zeroed, while the kind '1'
                  ' lot keeps its volume and loses КолвоЕлок.
                  Assert.Equal({"0", "4"}, Rows("SELECT Объём, КолвоЕлок FROM Лоты WHERE Лот_Номер=5").Rows(0).ItemArray.Select(Function(v) v.ToString()))
                  Assert.Equal({"10", "0"}, Rows("SELECT Объём, КолвоЕлок FROM Лоты WHERE Лот_Номер=1").Rows(0).ItemArray.Select(Function(v) v.ToString()))
              End Sub)
    End Sub

    <Fact>
    Public Sub MergingRefusesAuctionsWithTheSameLotNumbers()
        RunUi(Sub()
                  Dim main = Configured("47", "00")
                  For Each les In {"01", "02"}
                      Rows("INSERT INTO Аукционы VALUES ('2019', '2', '47', ?, '2019-03-25 00:00:00', '12', '1')", les)
                      AddLot(les, les, "12", 1)
                  Next
                  main.btn_Договоры1.PerformClick()
                  Dim f As frmАукционы = GlobalVariables.frmAuk_
                  For Each row As DataGridViewRow In f.dtGrid.Rows
                      ' Both auctions are ticked in the nameColumnCheck column, so the merge takes
                      ' both.
                      row.Cells(nameColumnCheck).Value = True
                  Next
                  Assert.Contains("одинаковыми номерами", m_Functions.m_ОбъединениеАукционов(f.dtGrid))
                  ' the first auction's lots move into the merged one, the clashing one stays as it was
                  Assert.Equal({"00", "02"}, Rows("SELECT КодЛесничестваАук FROM Лоты ORDER BY 1").AsEnumerable().Select(Function(r) r(0).ToString()))
                  Assert.Equal({"00", "02"}, Rows("SELECT КодЛесничества FROM Аукционы ORDER BY 1").AsEnumerable().Select(Function(r) r(0).ToString()))
              End Sub)
    End Sub

    <Fact>
    Public Sub TaxpayerNumbersAreChecked()
        Dim msg As String = ""
        ' The valid 10- and 12-digit numbers pass, and changing only their last digit makes each
        ' fail. msg reports the reason for each failure.
        Assert.True(m_Functions.CheckINN("1234567894", msg))
        Assert.False(m_Functions.CheckINN("1234567890", msg))
        Assert.Equal("Неверный ИНН", msg)
        Assert.True(m_Functions.CheckINN("500100732259", msg))
        Assert.False(m_Functions.CheckINN("500100732250", msg))
        Assert.False(m_Functions.CheckINN("12345", msg))
        Assert.StartsWith("Количество символов", msg)
        Assert.False(m_Functions.CheckINN("", msg))
        Assert.Equal("ИНН не введен!", msg)
    End Sub
End Class
