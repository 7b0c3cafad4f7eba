''' <summary>
''' UI tests that open frmАукционы from the main form and check both its grid and the rows written
''' to the database. The first test works in the mode set by btn_Договоры1. It adds auctions, checks
''' that an empty number and a repeated forestry, number and date are refused with messages, deletes
''' one after a Yes reply, merges two ticked ones and opens the lots of another, checking that each
''' closed form shows the one before it again. The second test, started by btn_Договоры2, saves
''' own-needs contracts, corrects one through the grid and deletes one. ChooseForestry and
''' AddAuction fill the form's controls before its buttons are pressed.
''' </summary>
Public Class AuctionTests
    Private Shared Sub ChooseForestry(f As frmАукционы, code As String)
        Dim cmb = f.cmb_Лесничество.ComboBox
        ' Picks the combo item whose second field equals the code; First throws when no item has
        ' it, so an unknown code fails the test at this point.
        cmb.SelectedItem = cmb.Items.Cast(Of Object).First(Function(i) i(1).ToString = code)
    End Sub

    Private Shared Sub AddAuction(f As frmАукционы, code As String, number As String, day As Date)
        ChooseForestry(f, code)
        f.txtbox_Номер.Text = number
        f.datepicker_Дата.Value = day
        f.btn_Добавить.PerformClick()
    End Sub

    <Fact>
    Public Sub AuctionsAreAddedRefusedDeletedMergedAndTheirLotsOpened()
        RunUi(Sub()
                  Dim main = Configured("47", "00")
                  main.btn_Договоры1.PerformClick()
                  Dim f As frmАукционы = GlobalVariables.frmAuk_
                  Assert.Equal("1", f.modeCont)
                  Assert.False(main.Visible)
                  Dim day As New Date(2019, 3, 25)
                  AddAuction(f, "01", "12", day)
                  AddAuction(f, "02", "12", day)
                  AddAuction(f, "03", "", day)
                  Assert.Contains(Messages, Function(m) m.Contains("номер аукциона"))
                  AddAuction(f, "01", "12", day)
                  Assert.Contains(Messages, Function(m) m.Contains("уже есть"))
                  AddAuction(f, "03", "14", day)
                  ' Of the five additions only 01/12, 02/12 and 03/14 are stored, because the
                  ' empty number and the repeat of 01/12 on the same date are refused.
                  Assert.Equal(3, Rows("SELECT * FROM Аукционы WHERE Период='2'").Rows.Count)

                  ' a deletion asks first
                  ChooseForestry(f, "*")
                  ' Finds a row's grid index by its forestry code; First throws if no row shows
                  ' that code.
                  Dim rowOf = Function(code As String) f.dtGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("КодЛесничества").Value.ToString = code).Index
                  Answers.Enqueue(DialogResult.Yes)
                  ClickCell(f.dtGrid, "btnDelete", rowOf("03"))
                  Assert.Equal(0, Rows("SELECT * FROM Аукционы WHERE КодЛесничества='03'").Rows.Count)

                  ' the ticked auctions of one date and number become one «Субъект» auction
                  ClickCell(f.dtGrid, nameColumnCheck, rowOf("01"))
                  ClickCell(f.dtGrid, nameColumnCheck, rowOf("02"))
                  f.btn_Объединить.PerformClick()
                  ' The two ticked rows, both numbered 12 on the same date, leave a single auction
                  ' coded 00, which the grid names Субъект.
                  Assert.Equal({"00"}, Rows("SELECT КодЛесничества FROM Аукционы").AsEnumerable().Select(Function(r) r(0).ToString()).ToArray())
                  Assert.Equal("Субъект", f.dtGrid.Rows(0).Cells("НаименованиеЛесничества").Value)

                  ' its lots open, and closing them comes back to the same row
                  AddAuction(f, "01", "15", day.AddDays(1))
                  ' The lot's КодЛесничестваАук, Аукцион_Номер and date match auction 15 added a
                  ' day later, with the date written as text in the same form the OleDb stub binds
                  ' dates in.
                  Rows("INSERT INTO Лоты (Год, Период, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер, КодЛесничества, Лот_Номер, КодПризнака, КодОсобенностей) VALUES ('2019', '2', '47', '01', '2019-03-26 00:00:00', '15', '01', 1, '1', '01')")
                  ChooseForestry(f, "*")
                  f.dtGrid.Rows(0).Selected = True
                  ClickCell(f.dtGrid, "btnLots", rowOf("01"))
                  Dim lots = OpenForm(Of frmЛоты)()
                  Assert.Equal("15", lots.aukNum)
                  Assert.False(f.Visible)
                  lots.btn_Close.PerformClick()
                  Assert.True(f.Visible)
                  ' Once the lots form is closed, the auction whose lots were opened is selected
                  ' again.
                  Assert.Equal("15", f.dtGrid.SelectedRows(0).Cells("Аукцион_Номер").Value)
                  Assert.Equal("1", f.dtGrid.SelectedRows(0).Cells("ПереченьЛотов").Value)
                  f.btn_Close.PerformClick()
                  Assert.True(main.Visible)
              End Sub)
    End Sub

    <Fact>
    Public Sub OwnNeedsContractsAreSavedCorrectedAndDeleted()
        RunUi(Sub()
                  Dim main = Configured("47", "00")
                  main.btn_Договоры2.PerformClick()
                  Dim f As frmАукционы = GlobalVariables.frmAuk_
                  For Each code In {"01", "02"}
                      ChooseForestry(f, code)
                      f.txtbox_Количество.Text = "3"
                      ' The amounts use a comma as decimal separator, and the expected texts below
                      ' assume a culture with that separator and dates shown as dd.MM.yyyy
                      ' H:mm:ss.
                      f.txtbox_Площадь.Text = "1,5"
                      f.txtbox_Объём.Text = "20"
                      f.txtbox_ОбъёмДров.Text = "5,5"
                      f.txtbox_Плата.Text = "12,25"
                      f.txtbox_ПлатаСтавка.Text = "10"
                      f.btn_Сохранить.PerformClick()
                  Next
                  Dim saved = Rows("SELECT КодЛесничества, КодЛесничестваАук, Лот_Номер, Аукцион_Номер, Аукцион_Дата, Объём_дровяной, Плата_договор FROM Лоты ORDER BY 1")
                  Assert.Equal(2, saved.Rows.Count)
                  ' An own-needs row takes the forestry code as its auction forestry code, 0 as
                  ' lot and auction number, and 1 January 2008 as its date.
                  Assert.Equal({"01", "01", "0", "0", "01.01.2008 0:00:00", "5,5", "12,25"}, saved.Rows(0).ItemArray.Select(Function(v) v.ToString()).ToArray())
                  ' Each saved contract also gets an Аукционы row numbered 0 in period 2.
                  Assert.Equal(2, Rows("SELECT * FROM Аукционы WHERE Аукцион_Номер='0' AND Период='2'").Rows.Count)

                  ' a row chosen in the grid is corrected
                  ChooseForestry(f, "*")
                  ' Clicking a cell loads that row into the text boxes, so the next save updates
                  ' the row instead of adding one, and the row count stays at 2.
                  ClickCell(f.dtGrid, "Объём", 0)
                  Assert.Equal("20", f.txtbox_Объём.Text)
                  f.txtbox_Объём.Text = "30"
                  f.btn_Сохранить.PerformClick()
                  Assert.Equal(30.0, Rows("SELECT Объём FROM Лоты WHERE КодЛесничества=?", f.dtGrid.Rows(0).Cells("КодЛесничества").Value).Rows(0)(0))
                  Assert.Equal(2, Rows("SELECT * FROM Лоты").Rows.Count)

                  ChooseForestry(f, "02")
                  Answers.Enqueue(DialogResult.Yes)
                  ' Deleting the 02 contract also removes its Аукционы row, and the form stays
                  ' open.
                  ClickCell(f.dtGrid, "btnDelete", 0)
                  Assert.Equal(1, Rows("SELECT * FROM Лоты").Rows.Count)
                  Assert.Equal(1, Rows("SELECT * FROM Аукционы").Rows.Count)
                  Assert.True(f.Visible)
              End Sub)
    End Sub
End Class
