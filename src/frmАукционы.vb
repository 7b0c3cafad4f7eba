Imports System.Data.OleDb

''' <summary>
''' The register of auctions (modeCont "1") or of own-needs sale contracts (modeCont "2"). An
''' own-needs row is a row of Лоты under the pseudo-auction numbered '0' and dated 01.01.2008, with
''' lot number 0 and the same code in КодЛесничества and КодЛесничестваАук.
''' </summary>
Public Class frmАукционы
    ''' <summary>
    ''' Load reads this value, so the caller has to set it before the form is shown. Any value other
    ''' than "1" gives the own-needs layout.
    ''' </summary>
    Public modeCont As String = "1"
    ''' <summary>
    ''' The first six columns stay in this order: m_ОбъединениеАукционов reads Cells(4) and Cells(5)
    ''' as the auction's date and number.
    ''' </summary>
    Private strSelectAuk As String = "SELECT A.Год, A.Период, A.КодСубъектаРФ, A.КодЛесничества, A.Аукцион_Дата, A.Аукцион_Номер, IIf(A.КодЛесничества='00', 'Субъект', SlL.НаименованиеЛесничества) AS НаименованиеЛесничества, A.ПереченьЛотов FROM Аукционы AS A LEFT JOIN Словарь_Лесничеств AS SlL ON (A.КодСубъектаРФ = SlL.КодСубъектаРФ) AND (A.КодЛесничества = SlL.КодЛесничества) WHERE A.Год=? AND A.КодСубъектаРФ=? AND A.Аукцион_Номер<>'0' ORDER BY A.Аукцион_Дата, A.Аукцион_Номер"
    ''' <summary>
    ''' Only rows of Лоты with auction number '0' are read, that is, the own-needs rows. They are
    ''' ordered by period and then forestry name, and unlike the auction query there is no
    ''' ПереченьЛотов column.
    ''' </summary>
    Private strSelectDog As String = "SELECT Lt.Год, Lt.Период, Lt.КодСубъектаРФ, Lt.КодЛесничества, Lt.Аукцион_Дата, Lt.Аукцион_Номер, SlL.НаименованиеЛесничества, Lt.Договор_Количество, Lt.Площадь_га, Lt.Объём, Lt.Объём_дровяной, Lt.Плата_договор, Lt.Плата_ставка FROM Лоты AS Lt LEFT JOIN Словарь_Лесничеств AS SlL ON (Lt.КодСубъектаРФ = SlL.КодСубъектаРФ) AND (Lt.КодЛесничества = SlL.КодЛесничества) WHERE Lt.Год=? AND Lt.КодСубъектаРФ=? AND Lt.Аукцион_Номер='0' ORDER BY Lt.Период, SlL.НаименованиеЛесничества"
    ''' <summary>
    ''' This map does two jobs. Its keys decide which data columns are visible in m_ДаннВТаблицу,
    ''' and its values become their header texts.
    ''' </summary>
    Private listShownCaption As New Dictionary(Of String, String) From {{"Аукцион_Дата", "Дата аукциона"}, {"Аукцион_Номер", "Номер аукциона"},
        {"НаименованиеЛесничества", "Лесничество"}, {"ПереченьЛотов", "Лоты"}, {"Договор_Количество", "Количество договоров (шт)"},
        {"Площадь_га", "Площадь (га)"}, {"Объём", "Объём деловой древ. (куб.м)"}, {"Объём_дровяной", "Объём дровяной древ. (куб.м)"},
        {"Плата_договор", "Плата по договорам (тыс.руб.)"}, {"Плата_ставка", "Плата по ставкам (тыс.руб.)"}}
    ''' <summary>
    ''' Every own-needs row in Лоты and its pseudo-auction row in Аукционы are stored with this
    ''' date, and rows are looked up again by it after saving.
    ''' </summary>
    Private ReadOnly dateDog As New Date(2008, 1, 1)
    ''' <summary>
    ''' The binding source is rebuilt on every reload, and its old filter is carried over to the new
    ''' one.
    ''' </summary>
    Dim bsGrid As BindingSource

    Private Sub frmАукционы_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = appProject & Version & IIf(modeCont = "1", " - Аукционы", " - Договоры для собственных нужд")
        lblCaption.Text = IIf(modeCont = "1", "Договоры купли-продажи на аукционах", "Договоры купли-продажи для собственных нужд")
        tlp_Аукцион.Visible = modeCont = "1"
        tlp_Договоры.Visible = modeCont <> "1"
        btn_Объединить.Visible = modeCont = "1"
        ' The order matters here. m_Фильтры exits while bsGrid is Nothing, so the table must be
        ' loaded first, and it also needs the forestry list to be filled.
        m_ДаннВТаблицу()
        m_ОбновлениеСписковСубЛеснTool(cmb_Лесничество, "Аукционы")
        m_Фильтры()
    End Sub

    Public Sub m_ДаннВТаблицу()
        Try
            ' The table is dropped before the fill because the two modes select different columns.
            ' Filling into the old table would mix the two schemas and keep stale rows.
            If ds.Tables.Contains("Аукционы") Then ds.Tables.Remove("Аукционы")
            Using conn As New OleDbConnection(String.Format(strConnBD, strBD))
                conn.Open()
                Using da As New OleDbDataAdapter(IIf(modeCont = "1", strSelectAuk, strSelectDog), conn)
                    ' OleDb binds these by the order they are added, matching the two ? marks in
                    ' either query: year first, then subject code.
                    da.SelectCommand.Parameters.AddWithValue("@Год", codeYear)
                    da.SelectCommand.Parameters.AddWithValue("@КодСубъектаРФ", codeSub)
                    da.Fill(ds, "Аукционы")
                End Using
            End Using
            ' The current filter is read before the binding source is replaced, so a chosen
            ' forestry survives a reload.
            Dim filter As String = If(bsGrid Is Nothing, "", bsGrid.Filter)
            ' The data source is detached before the columns are cleared. Otherwise the grid would
            ' regenerate the bound columns from the old source.
            dtGrid.DataSource = Nothing
            dtGrid.Columns.Clear()
            bsGrid = New BindingSource(ds, "Аукционы") With {.Filter = filter}
            bdNavigator.BindingSource = bsGrid
            dtGrid.DataSource = bsGrid
            If modeCont = "1" Then
                ' The check column and the lots button exist only in auction mode. Handlers that
                ' look up "btnLots" therefore never find it in own-needs mode.
                dtGrid.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = nameColumnCheck, .HeaderText = nameColumnCheck, .Width = 80})
                dtGrid.Columns.Add(New DataGridViewButtonColumn With {.Name = "btnLots", .HeaderText = "", .Text = "Лоты", .UseColumnTextForButtonValue = True, .Width = 58})
            End If
            dtGrid.Columns.Add(New DataGridViewButtonColumn With {.Name = "btnDelete", .HeaderText = "", .Text = "X", .UseColumnTextForButtonValue = True, .Width = 30})
            For Each col As DataGridViewColumn In dtGrid.Columns
                ' Only the check column stays editable, so ticking auctions is the single in-grid
                ' edit.
                col.ReadOnly = col.Name <> nameColumnCheck
                ' A column is shown if it has a caption, or is the check column, or is a button.
                ' In own-needs mode the Аукцион_ columns are hidden even though they have
                ' captions. For example, Аукцион_Дата is hidden in mode "2", while Год and
                ' КодЛесничества, having no caption, are always hidden.
                col.Visible = (listShownCaption.ContainsKey(col.Name) And Not (modeCont <> "1" And col.Name.StartsWith("Аукцион_"))) Or col.Name = nameColumnCheck Or col.Name.StartsWith("btn")
                If listShownCaption.ContainsKey(col.Name) Then col.HeaderText = listShownCaption(col.Name)
            Next
            dtGrid.Columns("НаименованиеЛесничества").Width = 220
        Catch ex As Exception
            MsgBox("Ошибки в данных: " + ex.Message, MsgBoxStyle.Exclamation, "Ошибки в данных")
        End Try
    End Sub

    ''' <summary>Selects the row of the given auction, or row 0 when none matches.</summary>
    Public Function m_найтиИндекс(aukNum As String, aukDate As String, aukLes As String) As Boolean
        Try
            ' Cells are compared as text, so aukDate must be written the way the cell's Date value
            ' converts with ToString. Callers therefore pass Date.ToString and not a differently
            ' formatted string.
            Dim p = From r As DataGridViewRow In dtGrid.Rows
                    Where r.Cells("Аукцион_Номер").Value.ToString = aukNum And r.Cells("Аукцион_Дата").Value.ToString = aukDate And
                    r.Cells("КодЛесничества").Value.ToString = aukLes
                    Select r.Index
            ' If the grid has no rows, Rows(0) throws and the function returns False. Only the
            ' Selected flag is set; the current cell is not moved.
            dtGrid.Rows(If(p.Count > 0, p(0), 0)).Selected = True
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub cmb_Лесничество_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Лесничество.SelectedIndexChanged
        m_Фильтры()
    End Sub

    ''' <summary>"*" is «(Все)»; any other code, "00" among them, shows that forestry's rows.</summary>
    Public Sub m_Фильтры()
        If bsGrid Is Nothing Or cmb_Лесничество.ComboBox.SelectedItem Is Nothing Then Exit Sub
        ' The second field of the selected item holds the forestry code. For example, "05" gives
        ' the filter КодЛесничества='05'.
        Dim cd As String = cmb_Лесничество.ComboBox.SelectedItem(1).ToString
        bsGrid.Filter = IIf(cd = "*", "", "КодЛесничества='" & cd & "'")
    End Sub

    ''' <summary>The forestry chosen in the filter, or "" with a message when it is «(Все)».</summary>
    Private Function m_ВыбранноеЛесничество() As String
        ' If nothing is selected, the result is the same as choosing «(Все)».
        Dim cd As String = If(cmb_Лесничество.ComboBox.SelectedItem Is Nothing, "*", cmb_Лесничество.ComboBox.SelectedItem(1).ToString)
        If cd = "*" Then
            MsgBox("Выберите лесничество в списке ""Лесничество""", MsgBoxStyle.Exclamation, "Ошибка ввода")
            Return ""
        End If
        Return cd
    End Function

    ''' <summary>
    ''' Parameters are bound by position, so callers must pass the values in the order of the ?
    ''' marks. ExecuteScalar serves both the COUNT queries and the statements that return nothing.
    ''' Errors are not caught here; they reach the caller's Try.
    ''' </summary>
    Private Function m_Выполнить(sql As String, ParamArray values() As Object) As Object
        Using conn As New OleDbConnection(String.Format(strConnBD, strBD))
            conn.Open()
            Dim cmd As New OleDbCommand(sql, conn)
            For Each value In values
                cmd.Parameters.AddWithValue("?", value)
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Sub btn_Добавить_Click(sender As Object, e As EventArgs) Handles btn_Добавить.Click
        Dim aukNum As String = Trim(txtbox_Номер.Text)
        If aukNum = "" Then
            MsgBox("Не введен номер аукциона!", MsgBoxStyle.Exclamation, "Ошибка ввода")
            Exit Sub
        End If
        Dim cdLes As String = m_ВыбранноеЛесничество()
        If cdLes = "" Then Exit Sub
        ' The time part is dropped, so the duplicate check and the insert both use midnight of the
        ' picked day.
        Dim aukDate As Date = datepicker_Дата.Value.Date
        Try
            ' A duplicate means the same year, subject, forestry, date and number all match. The
            ' same number on another date or in another forestry is allowed.
            If m_Выполнить("SELECT COUNT(*) FROM Аукционы WHERE Год=? AND КодСубъектаРФ=? AND КодЛесничества=? AND Аукцион_Дата=? AND Аукцион_Номер=?", codeYear, codeSub, cdLes, aukDate, aukNum) > 0 Then
                MsgBox("Такой аукцион уже есть!", MsgBoxStyle.Exclamation, "Ошибка ввода")
                Exit Sub
            End If
            m_Выполнить("INSERT INTO Аукционы (Год, Период, КодСубъектаРФ, КодЛесничества, Аукцион_Дата, Аукцион_Номер, ПереченьЛотов) VALUES (?, ?, ?, ?, ?, ?, '')", codeYear, codePeriod, codeSub, cdLes, aukDate, aukNum)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Ошибки")
        End Try
        ' The reload and reselection run even when the insert failed, so the grid always reflects
        ' the database.
        m_ДаннВТаблицу()
        m_найтиИндекс(aukNum, aukDate.ToString, cdLes)
    End Sub

    Private Sub btn_Сохранить_Click(sender As Object, e As EventArgs) Handles btn_Сохранить.Click
        Dim cdLes As String = m_ВыбранноеЛесничество()
        If cdLes = "" Then Exit Sub
        Dim values As New List(Of Object)
        ' The order of the boxes must match the SET list at the UPDATE and the first six columns
        ' of the INSERT. An empty box counts as 0, while text that is not a number stops the save
        ' at that box.
        For Each box As TextBox In {txtbox_Количество, txtbox_Площадь, txtbox_Объём, txtbox_ОбъёмДров, txtbox_Плата, txtbox_ПлатаСтавка}
            Dim value As Decimal = 0
            If Trim(box.Text) <> "" AndAlso Not Decimal.TryParse(box.Text, value) Then
                MsgBox("Значение должно быть числом, состоящим из цифр и запятой!", MsgBoxStyle.Exclamation, "Ошибка ввода")
                box.Focus()
                Exit Sub
            End If
            values.Add(value)
        Next
        ' These four values follow the six numbers, so the UPDATE's ? marks read: six values, then
        ' the strWhere key.
        values.AddRange({codeYear, codeSub, cdLes, codePeriod})
        ' The three statements share this key. Its parameters are always year, subject, forestry,
        ' period, in that order.
        Dim strWhere As String = " WHERE Год=? AND КодСубъектаРФ=? AND КодЛесничества=? AND Период=? AND Аукцион_Номер='0'"
        Try
            If m_Выполнить("SELECT COUNT(*) FROM Лоты" & strWhere, codeYear, codeSub, cdLes, codePeriod) > 0 Then
                m_Выполнить("UPDATE Лоты SET Договор_Количество=?, Площадь_га=?, Объём=?, Объём_дровяной=?, Плата_договор=?, Плата_ставка=?" & strWhere, values.ToArray())
            Else
                ' The two extra values, cdLes for КодЛесничестваАук and dateDog for Аукцион_Дата,
                ' bring the list to the INSERT's twelve ? marks, giving the own-needs row its
                ' matching codes.
                values.AddRange({cdLes, dateDog})
                m_Выполнить("INSERT INTO Лоты (Договор_Количество, Площадь_га, Объём, Объём_дровяной, Плата_договор, Плата_ставка, Год, КодСубъектаРФ, КодЛесничества, Период, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер, Лот_Номер) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, '0', 0)", values.ToArray())
            End If
            ' A pseudo-auction row is created once per forestry and period. Its number '0' keeps
            ' it out of the auction-mode query.
            If m_Выполнить("SELECT COUNT(*) FROM Аукционы" & strWhere, codeYear, codeSub, cdLes, codePeriod) = 0 Then
                m_Выполнить("INSERT INTO Аукционы (Год, КодСубъектаРФ, КодЛесничества, Период, Аукцион_Дата, Аукцион_Номер, ПереченьЛотов) VALUES (?, ?, ?, ?, ?, '0', '0')", codeYear, codeSub, cdLes, codePeriod, dateDog)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Ошибки")
        End Try
        m_ДаннВТаблицу()
        m_найтиИндекс("0", dateDog.ToString, cdLes)
    End Sub

    ''' <summary>An own-needs row chosen in the grid is put into the boxes to be corrected.</summary>
    Private Sub dtGrid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dtGrid.CellClick
        ' Filling the boxes is meant only for own-needs rows. Clicking the header row (index -1)
        ' does nothing.
        If modeCont = "1" Or e.RowIndex < 0 Then Exit Sub
        Dim row As DataGridViewRow = dtGrid.Rows(e.RowIndex)
        For Each pair In {New With {.Box = txtbox_Количество, .Col = "Договор_Количество"}, New With {.Box = txtbox_Площадь, .Col = "Площадь_га"},
                          New With {.Box = txtbox_Объём, .Col = "Объём"}, New With {.Box = txtbox_ОбъёмДров, .Col = "Объём_дровяной"},
                          New With {.Box = txtbox_Плата, .Col = "Плата_договор"}, New With {.Box = txtbox_ПлатаСтавка, .Col = "Плата_ставка"}}
            ' A DBNull cell becomes an empty string, which btn_Сохранить later saves as 0.
            pair.Box.Text = row.Cells(pair.Col).Value.ToString
        Next
        Dim cd As String = row.Cells("КодЛесничества").Value.ToString
        ' Selecting the row's forestry here means a following save writes to this row's forestry.
        For Each item In cmb_Лесничество.ComboBox.Items
            If item(1).ToString = cd Then cmb_Лесничество.ComboBox.SelectedItem = item
        Next
    End Sub

    Private Sub dtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dtGrid.CellContentClick
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
        If dtGrid.Columns(e.ColumnIndex).Name = "btnLots" Then m_ОткрытьЛоты(e.RowIndex)
        ' The delete button exists in both modes; the lots button only in auction mode.
        If dtGrid.Columns(e.ColumnIndex).Name = "btnDelete" Then m_УдалитьЗапись(e.RowIndex)
    End Sub

    Private Sub dtGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dtGrid.CellDoubleClick
        If modeCont = "1" And e.RowIndex >= 0 Then m_ОткрытьЛоты(e.RowIndex)
    End Sub

    ''' <summary>
    ''' The auction key is handed over as text. The lots form keeps a reference to this form, which
    ''' is hidden rather than closed.
    ''' </summary>
    Private Sub m_ОткрытьЛоты(indx As Integer)
        Dim row As DataGridViewRow = dtGrid.Rows(indx)
        Dim strm As New frmЛоты
        strm.aukNum = row.Cells("Аукцион_Номер").Value.ToString
        strm.aukDate = row.Cells("Аукцион_Дата").Value.ToString
        strm.aukLes = row.Cells("КодЛесничества").Value.ToString
        strm.aukPer = row.Cells("Период").Value.ToString
        strm.parent_ = Me
        strm.Show()
        Me.Hide()
    End Sub

    ''' <summary>An auction goes with its lots; an own-needs row with its pseudo-auction row.</summary>
    Private Sub m_УдалитьЗапись(indx As Integer)
        Dim row As DataGridViewRow = dtGrid.Rows(indx)
        If MsgBox(IIf(modeCont = "1", "Вы уверены, что хотите удалить этот аукцион со всеми его лотами?", "Вы уверены, что хотите удалить эту запись?"), vbYesNo, "Удаление записи") = MsgBoxResult.No Then Exit Sub
        ' The key order matches both DELETE statements. The date is kept as the cell's Date value,
        ' not as text.
        Dim key() As Object = {codeYear, codeSub, row.Cells("КодЛесничества").Value.ToString, row.Cells("Аукцион_Дата").Value, row.Cells("Аукцион_Номер").Value.ToString, row.Cells("Период").Value.ToString}
        Try
            ' Lots are deleted before their auction row. In auction mode they are matched by
            ' КодЛесничестваАук because each lot can have its own КодЛесничества. If this
            ' statement throws, the auction row is left in place.
            m_Выполнить("DELETE FROM Лоты WHERE Год=? AND КодСубъектаРФ=? AND " & If(modeCont = "1", "КодЛесничестваАук", "КодЛесничества") & "=? AND Аукцион_Дата=? AND Аукцион_Номер=? AND Период=?", key)
            m_Выполнить("DELETE FROM Аукционы WHERE Год=? AND КодСубъектаРФ=? AND КодЛесничества=? AND Аукцион_Дата=? AND Аукцион_Номер=? AND Период=?", key)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Ошибки")
        End Try
        m_ДаннВТаблицу()
    End Sub

    Private Sub btn_Объединить_Click(sender As Object, e As EventArgs) Handles btn_Объединить.Click
        ' Ending the edit commits a pending tick, so the merge sees every checked row.
        dtGrid.EndEdit()
        Dim msg As String = m_Functions.m_ОбъединениеАукционов(dtGrid)
        If msg <> "" Then MsgBox(msg, MsgBoxStyle.Exclamation, "Объединение аукционов")
        m_ДаннВТаблицу()
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing this form brings the main form back.
    ''' </summary>
    Private Sub frmАукционы_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        frmГлавная.Show()
    End Sub
End Class
