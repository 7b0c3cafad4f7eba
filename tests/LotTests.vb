''' <summary>
''' Walks an auction's lots through their whole life in the UI and checks the stored rows. An
''' auction is added for forestry '02' in frmАукционы, and its lots window is opened through a grid
''' button. frmВводЛлот is then used to save, refuse, edit and delete lots. Message boxes are
''' answered from Answers, with Yes for deletes, and their texts are counted in Messages. Closing
''' the lots window refreshes the lot list shown in the auction grid, which is checked after each
''' round.
''' </summary>
Public Class LotTests
    ''' <summary>
    ''' The lot form is read from Application.OpenForms right after the click returns, so the add
    ''' button must leave it open and not block.
    ''' </summary>
    Private Shared Function NewLot(lots As frmЛоты) As frmВводЛлот
        lots.btn_AddLot.PerformClick()
        Return OpenForm(Of frmВводЛлот)()
    End Function

    ''' <summary>
    ''' Mimics typing: the box's protected OnKeyPress runs through reflection. An unhandled key is
    ''' appended as a real keystroke would be. For example, "120" plus "a" stays "120", while the
    ''' first comma makes "120," and a second comma is handled and dropped.
    ''' </summary>
    Private Shared Function KeyHandled(box As TextBox, key As Char) As Boolean
        Dim e As New KeyPressEventArgs(key)
        box.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {e})
        If Not e.Handled Then box.AppendText(key)
        Return e.Handled
    End Function

    <Fact>
    Public Sub LotsAreSavedRefusedEditedDeletedAndListedInTheirAuction()
        RunUi(Sub()
                  Dim main = Configured("47", "00")
                  main.btn_Договоры1.PerformClick()
                  Dim auk As frmАукционы = GlobalVariables.frmAuk_
                  ' Each combo item is a row whose column 1 holds the forestry code, and the item
                  ' with '02' is picked.
                  auk.cmb_Лесничество.ComboBox.SelectedItem = auk.cmb_Лесничество.ComboBox.Items.Cast(Of Object).First(Function(i) i(1).ToString = "02")
                  auk.txtbox_Номер.Text = "7"
                  auk.datepicker_Дата.Value = New Date(2019, 5, 20)
                  auk.btn_Добавить.PerformClick()
                  ClickCell(auk.dtGrid, "btnLots", 0)
                  Dim lots = OpenForm(Of frmЛоты)()

                  Dim lot = NewLot(lots)
                  lot.txtbox_NumLot.Text = "1"
                  lot.cmbox_ВидЗаготовки.SelectedValue = "1"
                  lot.txtbox_Sqrl.Text = "2,5"
                  lot.txtbox_Объем1.Text = "100"
                  lot.txtbox_Цена1.Text = "50"
                  lot.btnSave.PerformClick()
                  ' A complete lot closes and disposes its form after the save.
                  Assert.True(lot.IsDisposed)

                  lot = NewLot(lots)
                  ' A blank form is refused with a lot-number message and stays open for
                  ' correction.
                  lot.btnSave.PerformClick()
                  Assert.Contains(Messages, Function(m) m.Contains("номер лота"))
                  lot.txtbox_NumLot.Text = "2"
                  lot.cmbox_ВидЗаготовки.SelectedValue = "3"
                  lot.txtbox_Цена1.Text = "100"
                  lot.txtbox_Kozvl1.Text = "1,2"
                  lot.txtbox_Kozvl2.Text = "0,9"
                  ' Coefficient boxes use a comma as the decimal mark. The combined 1,1 is saved
                  ' as Коэф_, and with price 100 it gives the initial price of 110 asserted below.
                  Assert.Equal("1,1", lot.txtbox_Kozvl.Text)
                  lot.cmbox_WinnerMode.SelectedValue = "02"
                  lot.txtbox_Z.Text = "2"
                  lot.cmbox_INN.Text = "12345"
                  lot.btnSave.PerformClick()
                  ' A five-digit ИНН is refused on its length, and the form stays open.
                  Assert.Contains("Количество символов в ИНН", Messages.Last())
                  lot.cmbox_INN.Text = "1234567894"
                  lot.cmbox_Org.Text = "Лес"
                  lot.txtbox_Цена3.Text = "120"
                  ' letters typed into a price box do not appear, one comma does
                  Assert.True(KeyHandled(lot.txtbox_Цена3, "a"c))
                  Assert.False(KeyHandled(lot.txtbox_Цена3, ","c))
                  Assert.True(KeyHandled(lot.txtbox_Цена3, ","c))
                  Assert.Equal("120,", lot.txtbox_Цена3.Text)
                  lot.btnSave.PerformClick()
                  Dim saved = Rows("SELECT Коэф_, Цена_начальная_лот, Цена_аукциона_лот, КодОсобенностей, Договор_ИНН, Аукцион_Номер, КодЛесничестваАук FROM Лоты WHERE Лот_Номер=2").Rows(0).ItemArray
                  ' The auction price 120 comes from txtbox_Цена3, and the auction number 7 and
                  ' forestry '02' come from the parent auction.
                  Assert.Equal({1.1, 110.0, 120.0, "02", "1234567894", "7", "02"}, saved)

                  ' the type 3 lot is edited and saved again
                  Dim rowOf = Function(n As Integer) lots.dtGrid.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("Лот_Номер").Value) = n).Index
                  ' rowOf finds a row by its lot number, so the test does not rely on the grid's
                  ' sort order.
                  ClickCell(lots.dtGrid, "btnEdit", rowOf(2))
                  lot = OpenForm(Of frmВводЛлот)()
                  Assert.Equal("0,9", lot.txtbox_Kozvl2.Text)
                  lot.txtbox_NumLot.Text = "5"
                  lot.btnSave.PerformClick()
                  ' The edit changes the existing type 3 row in place; no second row is added.
                  Assert.Equal(5, Rows("SELECT Лот_Номер FROM Лоты WHERE КодПризнака='3'").Rows(0)(0))

                  lot = NewLot(lots)
                  lot.txtbox_NumLot.Text = "2"
                  lot.btnSave.PerformClick()
                  lot = NewLot(lots)
                  lot.txtbox_NumLot.Text = "9"
                  lot.btnSave.PerformClick()
                  Answers.Enqueue(DialogResult.Yes)
                  ClickCell(lots.dtGrid, "btnDelete", rowOf(9))
                  ' Lot 9 is deleted after a Yes answer, which leaves lots 1, 5 and 2.
                  Assert.Equal(3, Rows("SELECT * FROM Лоты").Rows.Count)

                  ' a combined auction with a lot in each of two forestries
                  Rows("INSERT INTO Аукционы VALUES ('2019', '2', '47', '00', '2019-06-03 00:00:00', '8', '1-2')")
                  For Each les In {"01", "02"}
                      Rows("INSERT INTO Лоты (Год, Период, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер, КодЛесничества, Лот_Номер, КодПризнака) " &
                           "VALUES ('2019', '2', '47', '00', '2019-06-03 00:00:00', '8', ?, ?, '1')", les, CInt(les))
                  Next
                  lots.btn_Close.PerformClick()
                  ' Closing the lots window rewrites the auction's list from lots 1, 2 and 5,
                  ' joining the consecutive numbers into "1-2".
                  Assert.Equal("1-2, 5", auk.dtGrid.Rows(0).Cells("ПереченьЛотов").Value)
                  ' The three messages are the lot-number refusal, the ИНН length refusal and the
                  ' delete confirmation.
                  Assert.Equal(3, Messages.Count)

                  ' the forestry picked in the lots list stays applied after a delete, and deleting
                  ' the auction's last lot empties its list
                  auk.cmb_Лесничество.ComboBox.SelectedItem = auk.cmb_Лесничество.ComboBox.Items.Cast(Of Object).First(Function(i) i(1).ToString = "00")
                  ClickCell(auk.dtGrid, "btnLots", 0)
                  lots = OpenForm(Of frmЛоты)()
                  For Each les In {"01", "02"}
                      ' With each forestry filter, only that forestry's lot is shown at row 0. The
                      ' empty grid after the delete shows that the filter is still applied.
                      lots.cmb_Лесничество.ComboBox.SelectedItem = lots.cmb_Лесничество.ComboBox.Items.Cast(Of Object).First(Function(i) i(1).ToString = les)
                      Answers.Enqueue(DialogResult.Yes)
                      ClickCell(lots.dtGrid, "btnDelete", 0)
                      Assert.Equal(0, lots.dtGrid.Rows.Count)
                  Next
                  lots.btn_Close.PerformClick()
                  ' Once both lots of the combined auction are gone, its list is empty.
                  Assert.Equal("", auk.dtGrid.Rows(0).Cells("ПереченьЛотов").Value)
              End Sub)
    End Sub
End Class
