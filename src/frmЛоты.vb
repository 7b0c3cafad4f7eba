' Shows and maintains the lots of one auction, keyed by the auction fields set by the caller plus
' the global codeYear and codeSub. On load, m_ВзятьДанные refills the shared DataSet table Лоты
' and binds it to the grid through bsGrid, and m_Фильтры then narrows the grid to the forestry
' chosen in the combo. Add, edit and double-click pass the auction key and the row's values to
' frmВводЛлот, with parent_ set to this form. Delete removes the lot in the database and reloads
' the grid. Every close runs m_ОбновитьПереченьЛотов, which writes the distinct lot numbers back
' to the auction record and refreshes the auctions form held in parent_.
Imports System.Windows.Forms
Imports System.Data.OleDb

Public Class frmЛоты
    ''' <summary>
    ''' The auction key fields are set by the opener before Show, because Load and every query read
    ''' them. aukLes is matched against КодЛесничестваАук in Лоты and against КодЛесничества in
    ''' Аукционы.
    ''' </summary>
    Public aukNum As String = ""
    Public aukDate As String = ""
    Public aukLes As String = ""
    Public aukPer As String = ""
    ''' <summary>
    ''' The auctions form that opened this one. It is shown again on close, and
    ''' m_ОбновитьПереченьЛотов calls its m_ДаннВТаблицу and m_найтиИндекс.
    ''' </summary>
    Public parent_ As frmАукционы
    ''' <summary>
    ''' The {0} slot receives the auction date through String.Format; every other filter is a
    ''' positional ? parameter. OleDb binds ? marks by position, not by name, so parameters must be
    ''' added in the order Год, КодСубъектаРФ, Аукцион_Номер, КодЛесничестваАук, Период. The select
    ''' list order also fixes the grid column order that listShownCaption relies on.
    ''' </summary>
    Public strSelect As String = "SELECT Lt.Год, Lt.Период, Lt.КодСубъектаРФ, Lt.КодЛесничестваАук, Lt.Аукцион_Дата, Lt.Аукцион_Номер, Lt.КодЛесничества, Lt.КодПризнака, SlL.НаименованиеЛесничества, Lt.Лот_Номер, Lt.Договор_ОПФ, Lt.Договор_Организация, SlD.Наименование, Lt.Объём, Lt.Объём_дровяной, Lt.КолвоЕлок, Lt.Объём_заготовки_еловых, Lt.Договор_Количество, Lt.Площадь_га, Lt.Цена_нач_ставка_лот, Lt.Цена_начальная_лот, Lt.Цена_аукциона_лот, Lt.ДоговорДата, Lt.Срок FROM Сл_ПризнакЗаготовкиДревесины AS SlD INNER JOIN (Лоты AS Lt INNER JOIN Словарь_Лесничеств AS SlL ON (Lt.КодСубъектаРФ = SlL.КодСубъектаРФ) AND (Lt.КодЛесничества = SlL.КодЛесничества)) ON SlD.Код = Lt.КодПризнака WHERE Lt.Год=? AND Lt.КодСубъектаРФ=? AND Lt.Аукцион_Дата={0} AND Lt.Аукцион_Номер=? AND Lt.КодЛесничестваАук=? AND Lt.Период=? ORDER BY Lt.Год, Lt.КодСубъектаРФ, Lt.КодЛесничестваАук, Lt.Аукцион_Дата, Lt.Аукцион_Номер, Lt.Лот_Номер, SlL.НаименованиеЛесничества "
    ''' <summary>
    ''' Grid columns with these names are hidden. The list lives as long as the form, so
    ''' m_ВзятьДанные can add to it once and reloads keep the change.
    ''' </summary>
    Dim listHiddenColumns As New List(Of String) From {"Год", "Период", "КодСубъектаРФ", "КодЛесничества", "КодЛесничестваАук", "Аукцион_Дата", "Аукцион_Номер", "КодПризнака", "ДоговорДата", "Срок", "Договор_Количество"}
    ''' <summary>
    ''' Headers are assigned by position, not by name. The 24 entries follow the select list of
    ''' strSelect, and the two trailing blanks are for the Правка and X button columns appended
    ''' after binding. Adding or reordering a selected column requires the same change here.
    ''' </summary>
    Dim listShownCaption As New List(Of String) From {"Год", "Период", "КодСубъектаРФ", "КодЛесничестваАук", "Дата аукциона",
                                                          "Номер аукциона", "КодЛесничества", "КодПризнака", "Лесничество",
                                                          "Номер лота", "ОПФ", "Организация", "Цель заготовки древесины",
                                                          "Вырубаемый объем деловой древ. (куб.м)", "Вырубаемый объем дровяной древ. (куб.м)",
                                                          "Количество новогодних деревьев (шт)", "Объем заготовки еловых, пихтовых, сосновых лап (т)", "Количество заключенный договоров купли продажи (шт)",
                                                          "Площадь (га)", "Цена предмета аукциона, исчисленная по ставкам платы (тыс.руб.)",
                                                          "Начальная цена предмета аукциона (тыс. руб.)", "Цена по итогам аукциона (тыс. руб.)",
                                                          "ДоговорДата", "Срок", "", ""}
    Dim bsCountry As BindingSource
    ''' <summary>
    ''' Created anew by each m_ВзятьДанные; m_Фильтры writes its Filter, so m_ВзятьДанные must run
    ''' before any filtering.
    ''' </summary>
    Dim bsGrid As BindingSource

    Private Sub frmЛоты_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only the first ten characters of aukDate are shown in the date box and the caption.
        Me.Text = appProject & Version & " - Лоты"
        txtbox_ДатаАукциона.Text = Mid(aukDate, 1, 10)
        lbl_Аукцион.Text = String.Format("Аукцион: {0} ({1})", aukNum, Mid(aukDate, 1, 10))
        txtbox_НомерАукциона.Text = aukNum
        ' Data is loaded before the forestry combo is filled. As a result, bsGrid already exists
        ' if filling the combo raises SelectedIndexChanged and reaches m_Фильтры.
        m_ВзятьДанные()
        m_ОбновлениеСписковСубЛеснTool(cmb_Лесничество, "Лоты")
        m_Фильтры()
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs)
        Me.Close()
        frmАукционы.Show()
    End Sub

    ''' <summary>
    ''' Opens the lot editor in "new" mode with this auction's key and hides this form. parent_ = Me
    ''' gives the editor a reference back to this form.
    ''' </summary>
    Private Sub btn_AddLot_Click(sender As Object, e As EventArgs) Handles btn_AddLot.Click
        Dim strm As New frmВводЛлот
        strm.aukDate = aukDate
        strm.aukNum = aukNum
        strm.aukLes = aukLes
        strm.aukPer = aukPer
        strm.parent_ = Me
        strm.mode_ = "new"
        strm.Show()
        Me.Hide()
    End Sub

    Public Sub m_ВзятьДанные()
        Dim strSelectt As String
        Try
            ' Only when the subject code is "47" is the spruce-paw volume column left visible. The
            ' Contains check stops repeated reloads from adding the name twice.
            If codeSub <> "47" And Not listHiddenColumns.Contains("Объём_заготовки_еловых") Then listHiddenColumns.Add("Объём_заготовки_еловых")
            ' The converted date is spliced into the SQL text, while the remaining values go in as
            ' parameters.
            strSelectt = String.Format(strSelect, convertDate(aukDate))
            Using conn As New OleDbConnection(String.Format(strConnBD, strBD))
                Try
                    conn.Open()
                    ' The old table is dropped first, because Fill into an existing table would
                    ' merge the new rows with the stale ones rather than replace them.
                    If ds.Tables.Contains("Лоты") Then ds.Tables.Remove("Лоты")
                    Using da As New OleDbDataAdapter(strSelectt, conn)
                        ' The AddWithValue order matches the order of the ? marks in strSelect;
                        ' the parameter names are ignored by OleDb.
                        da.SelectCommand.Parameters.AddWithValue("@Год", codeYear)
                        da.SelectCommand.Parameters.AddWithValue("@КодСубъектаРФ", codeSub)
                        da.SelectCommand.Parameters.AddWithValue("@Аукцион_Номер", aukNum)
                        da.SelectCommand.Parameters.AddWithValue("@КодЛесничестваАук", aukLes)
                        da.SelectCommand.Parameters.AddWithValue("@Период", aukPer)
                        da.Fill(ds, "Лоты")
                    End Using
                    conn.Close()
                    With dtGrid
                        .DataSource = Nothing
                        ' Columns are cleared before rebinding. Otherwise the button columns from
                        ' an earlier load would remain and shift the positions used by
                        ' listShownCaption.
                        dtGrid.Columns.Clear()
                        ' A reload keeps the forestry filter of the previous load.
                        bsGrid = New BindingSource(ds, "Лоты") With {.Filter = If(bsGrid Is Nothing, "", bsGrid.Filter)}
                        bdNavigator.BindingSource = bsGrid
                        .DataSource = bsGrid
                    End With
                Catch ex1 As Exception

                    ' This inner handler covers only the query and binding. After the message, the
                    ' method still goes on to add the button columns.
                    MsgBox("Ошибки в данных: " + ex1.Message, MsgBoxStyle.Exclamation, "Ошибки в данных")
                End Try
            End Using
            Dim btnColEdit = New DataGridViewButtonColumn()
            ' Two button columns are appended after the data columns, becoming the last two
            ' indexes. The click handlers recognise them by Name, not by position.
            For Each kvp In New Dictionary(Of String, String) From {{"Правка", "btnEdit"},
                                                                    {"X", "btnDelete"}}
                btnColEdit = New DataGridViewButtonColumn()
                btnColEdit.HeaderText = ""
                btnColEdit.Text = kvp.Key
                btnColEdit.Name = kvp.Value
                dtGrid.Columns.Add(btnColEdit)
                If btnColEdit.Name = "btnDelete" Then btnColEdit.Width = 30
                If btnColEdit.Name = "btnEdit" Then btnColEdit.Width = 58
                btnColEdit.UseColumnTextForButtonValue = True
            Next
            For Each col As DataGridViewColumn In dtGrid.Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' All columns end in Programmatic mode, so a header click does not re-sort the rows,
            ' which keep the order from the query's ORDER BY.
            For i = 0 To dtGrid.Columns.Count - 1
                dtGrid.Columns(i).SortMode = DataGridViewColumnSortMode.Programmatic
            Next
            For ind = 0 To dtGrid.ColumnCount - 1
                If listHiddenColumns.Contains(dtGrid.Columns(ind).Name) Then
                    dtGrid.Columns(ind).Visible = False
                Else
                    ' The substring match picks price columns (Цена_...) and volume columns
                    ' (Объём...). For example, Цена_аукциона_лот contains "ена" and gets width 90
                    ' with five decimals.
                    If dtGrid.Columns(ind).Name.Contains("ена") Or dtGrid.Columns(ind).Name.Contains("бъём") Then
                        If codeSub <> "47" And dtGrid.Columns(ind).Name = "Объём_заготовки_еловых" Then Continue For
                        dtGrid.Columns(ind).Width = 90
                        dtGrid.Columns(ind).DefaultCellStyle.Format = "N5"
                    End If
                End If
                ' Each caption comes from the same index in listShownCaption. With 24 data columns
                ' plus 2 buttons, the grid holds 26 columns, matching the 26 entries.
                dtGrid.Columns(ind).HeaderText = listShownCaption(ind)
            Next
            ' These lookups are by column name and need a successful bind. If the data columns are
            ' missing, the outer Catch shows the message.
            dtGrid.Columns("Лот_Номер").Width = 50
            dtGrid.Columns("Договор_ОПФ").Width = 40
            dtGrid.PerformLayout()
        Catch ex As Exception
            MsgBox("Ошибки в данных: " + ex.Message, MsgBoxStyle.Exclamation, "Ошибки в данных")
        End Try
    End Sub

    Private Sub dtGrid_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dtGrid.CellContentClick
        ' Column 0 and the header row are skipped. Any exception while reading the row ends the
        ' click with no message.
        Try
            If e.ColumnIndex <= 0 Then Exit Sub
            If Not dtGrid.Rows(e.RowIndex).IsNewRow And {"btnAdd", "btnEdit", "btnDelete"}.Contains(dtGrid.Columns(e.ColumnIndex).Name) Then
                ' The edit button copies the clicked row's stored values into a non-modal editor
                ' and hides this form until the editor brings it back or the user closes it.
                If dtGrid.Columns(e.ColumnIndex).Name = "btnEdit" Then
                    Dim strm As New frmВводЛлот
                    strm.mode_ = "edit"
                    strm.cdLes_ = dtGrid.Rows(e.RowIndex).Cells("КодЛесничества").Value.ToString
                    strm.nameLes_ = dtGrid.Rows(e.RowIndex).Cells("НаименованиеЛесничества").Value.ToString
                    strm.aukDate = aukDate
                    strm.aukNum = aukNum
                    strm.aukLes = aukLes
                    strm.lotNum = dtGrid.Rows(e.RowIndex).Cells("Лот_Номер").Value.ToString
                    strm.dogCount = dtGrid.Rows(e.RowIndex).Cells("Договор_Количество").Value.ToString
                    strm.Sqrl_ = dtGrid.Rows(e.RowIndex).Cells("Площадь_га").Value
                    strm.Price1_ = dtGrid.Rows(e.RowIndex).Cells("Цена_нач_ставка_лот").Value
                    strm.Price2_ = dtGrid.Rows(e.RowIndex).Cells("Цена_начальная_лот").Value
                    strm.Price3_ = dtGrid.Rows(e.RowIndex).Cells("Цена_аукциона_лот").Value
                    strm.modeWood = dtGrid.Rows(e.RowIndex).Cells("КодПризнака").Value
                    strm.Vol1 = dtGrid.Rows(e.RowIndex).Cells("Объём").Value
                    strm.Vol2 = dtGrid.Rows(e.RowIndex).Cells("Объём_дровяной").Value
                    strm.cntEl = dtGrid.Rows(e.RowIndex).Cells("КолвоЕлок").Value
                    strm.volEl = dtGrid.Rows(e.RowIndex).Cells("Объём_заготовки_еловых").Value
                    ' A database null shows as an empty string through ToString. Empty contract
                    ' dates are therefore not assigned, and the editor's fields keep their
                    ' defaults.
                    If dtGrid.Rows(e.RowIndex).Cells("ДоговорДата").Value.ToString <> "" Then strm.dogDate1 = dtGrid.Rows(e.RowIndex).Cells("ДоговорДата").Value
                    If dtGrid.Rows(e.RowIndex).Cells("Срок").Value.ToString <> "" Then strm.dogDate2 = dtGrid.Rows(e.RowIndex).Cells("Срок").Value
                    strm.aukPer = dtGrid.Rows(e.RowIndex).Cells("Период").Value
                    strm.parent_ = Me
                    strm.Show()
                    Me.Hide()
                ElseIf dtGrid.Columns(e.ColumnIndex).Name = "btnDelete" Then
                    m_УдалитьЗапись(e.RowIndex)
                Else
                    MsgBox("Ошибки в введенных аукционах, не могу перейти к вводу и редактированию лотов", MsgBoxStyle.Exclamation, "Ошибки")
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Public, so code holding this form can reselect a lot after a change. It returns True
    ''' whenever the grid has a row to select, even if no row matched.
    ''' </summary>
    Public Function m_НайтиИндекс(cdLes_t As String, aukNum As String, aukDate As String, aukLes As String, lotNum As String) As Boolean
        Try
            Dim indx As Integer = 0
            ' The comparisons are done as strings on every grid row, hidden key columns included.
            ' Rows excluded by the current forestry filter are not in the grid and cannot match.
            Dim p = From r As DataGridViewRow In dtGrid.Rows
                    Where r.Cells("КодЛесничества").Value.ToString = cdLes_t And
                    r.Cells("КодСубъектаРФ").Value.ToString = codeSub And
                    r.Cells("КодЛесничестваАук").Value = aukLes And
                    r.Cells("Год").Value.ToString = codeYear And
                    r.Cells("Аукцион_Дата").Value.ToString = aukDate And
                    r.Cells("Аукцион_Номер").Value.ToString = aukNum And
                    r.Cells("Лот_Номер").Value.ToString = lotNum
                    Select r.Index
            ' The first matching row wins. With no match, indx stays 0 and the first row is
            ' selected; with an empty grid, Rows(0) throws and False is returned.
            If p.Count > 0 Then indx = p(0)
            dtGrid.Rows(indx).Selected = True
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub frmЛоты_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Whichever way the form closes, the auctions form comes back into view.
        If parent_ IsNot Nothing Then parent_.Show()
    End Sub

    Private Sub dtGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dtGrid.CellDoubleClick
        ' RowIndex -1 is the header row. Column 0 is excluded just as in the button handler.
        If e.RowIndex = -1 Then Exit Sub
        If e.ColumnIndex <= 0 Then Exit Sub
        ' Double-click opens the same editor as the edit button, but modally with ShowDialog, so
        ' this form stays visible and waits.
        If dtGrid.Rows.Count > 0 Then
            If dtGrid.SelectedRows.Count > 0 Then
                Dim strm As New frmВводЛлот
                Dim numAuk As Integer = 0
                numAuk = e.RowIndex
                strm.mode_ = "edit"
                strm.cdLes_ = dtGrid.Rows(e.RowIndex).Cells("КодЛесничества").Value.ToString
                strm.nameLes_ = dtGrid.Rows(e.RowIndex).Cells("НаименованиеЛесничества").Value.ToString
                strm.aukDate = aukDate
                strm.aukNum = aukNum
                strm.aukLes = aukLes
                strm.lotNum = dtGrid.Rows(numAuk).Cells("Лот_Номер").Value.ToString
                strm.dogCount = dtGrid.Rows(numAuk).Cells("Договор_Количество").Value.ToString
                strm.Sqrl_ = dtGrid.Rows(numAuk).Cells("Площадь_га").Value
                strm.Price1_ = dtGrid.Rows(numAuk).Cells("Цена_нач_ставка_лот").Value
                strm.Price2_ = dtGrid.Rows(numAuk).Cells("Цена_начальная_лот").Value
                strm.Price3_ = dtGrid.Rows(numAuk).Cells("Цена_аукциона_лот").Value
                strm.modeWood = dtGrid.Rows(numAuk).Cells("КодПризнака").Value
                strm.Vol1 = dtGrid.Rows(numAuk).Cells("Объём").Value
                strm.Vol2 = dtGrid.Rows(numAuk).Cells("Объём_дровяной").Value
                strm.cntEl = dtGrid.Rows(numAuk).Cells("КолвоЕлок").Value
                strm.volEl = dtGrid.Rows(e.RowIndex).Cells("Объём_заготовки_еловых").Value
                If dtGrid.Rows(numAuk).Cells("ДоговорДата").Value.ToString <> "" Then strm.dogDate1 = dtGrid.Rows(numAuk).Cells("ДоговорДата").Value
                If dtGrid.Rows(numAuk).Cells("Срок").Value.ToString <> "" Then strm.dogDate2 = dtGrid.Rows(numAuk).Cells("Срок").Value
                strm.aukPer = dtGrid.Rows(e.RowIndex).Cells("Период").Value
                strm.parent_ = Me
                strm.ShowDialog()
            End If
        End If
    End Sub

    Public Sub m_ОбновитьПереченьЛотов()
        ' This reads only lot numbers, filtered by the same auction key and ? parameter order as
        ' strSelect, with the date spliced into {0}.
        Dim strSel As String = "SELECT Лот_Номер FROM Лоты WHERE Год=? AND КодСубъектаРФ=? AND Аукцион_Дата={0} AND Аукцион_Номер=? AND КодЛесничестваАук=? AND Период=?;"
        Dim strSel_ As String
        Dim listLots As List(Of Short)
        Dim listLotsStr As String
        Dim cmd3 As OleDbCommand
        Using conn As New OleDbConnection(String.Format(strConnBD, strBD))
            Try
                conn.Open()
                Dim dt As New DataTable("ПереченьЛотов")
                ' The query fills a local DataTable. A table of this name in the shared ds is
                ' removed here and again in Finally, so none is left behind.
                If ds.Tables.Contains("ПереченьЛотов") Then ds.Tables.Remove("ПереченьЛотов")
                Using da As New OleDbDataAdapter(String.Format(strSel, convertDate(aukDate)), conn)
                    da.SelectCommand.Parameters.AddWithValue("@Год", codeYear)
                    da.SelectCommand.Parameters.AddWithValue("@КодСубъектаРФ", codeSub)
                    da.SelectCommand.Parameters.AddWithValue("@Аукцион_Номер", aukNum)
                    da.SelectCommand.Parameters.AddWithValue("@КодЛесничестваАук", aukLes)
                    da.SelectCommand.Parameters.AddWithValue("@Период", aukPer)
                    da.Fill(dt)
                End Using
                ' Field(Of Short) requires Лот_Номер to be non-null and of 16-bit integer type, or
                ' the cast throws. Distinct collapses repeated numbers, so lots 1, 1 and 3 give
                ' the list 1, 3.
                listLots = (From r In dt Select r.Field(Of Short)("Лот_Номер")).Distinct().ToList()
                ' With no lots, ПереченьЛотов is emptied.
                listLotsStr = ListToString(listLots)
                ' The target is the Аукционы row of the same auction, where the forestry column is
                ' КодЛесничества and receives aukLes. The value parameter comes first because its
                ' ? is first in the statement.
                strSel_ = "UPDATE Аукционы SET ПереченьЛотов=? WHERE Год=? AND КодСубъектаРФ=? AND Аукцион_Дата={0} AND Аукцион_Номер=? AND КодЛесничества=? AND Период=?"
                cmd3 = New OleDbCommand(String.Format(strSel_, convertDate(aukDate)), conn)
                cmd3.Parameters.AddWithValue("@ПереченьЛотов", listLotsStr)
                cmd3.Parameters.AddWithValue("@Год", codeYear)
                cmd3.Parameters.AddWithValue("@КодСубъектаРФ", codeSub)
                cmd3.Parameters.AddWithValue("@Аукцион_Номер", aukNum)
                cmd3.Parameters.AddWithValue("@КодЛесничества", aukLes)
                cmd3.Parameters.AddWithValue("@Период", aukPer)
                cmd3.ExecuteNonQuery()
                conn.Close()
                ' The parent refresh runs only after the UPDATE succeeds. An exception skips it
                ' and shows the message instead.
                parent_.m_ДаннВТаблицу()
                parent_.m_найтиИндекс(aukNum, aukDate, aukLes)
            Catch ex As Exception
                MsgBox("Ошибки в данных: " + ex.Message, MsgBoxStyle.Exclamation, "Ошибки в данных")
            Finally
                If ds.Tables.Contains("ПереченьЛотов") Then ds.Tables.Remove("ПереченьЛотов")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Indx is the row whose delete button was clicked. The key is read from that row, not from the
    ''' selection, but the delete still requires some row to be selected.
    ''' </summary>
    Private Sub m_УдалитьЗапись(Indx As Integer)
        Try
            Dim numRow As Integer = 0
            Dim curr As Integer = 0
            If dtGrid.SelectedRows.Count = 0 Then
                MsgBox("Вы не выбрали строку для удаления!", vbInformation, "Удаление")
            Else
                If dtGrid.SelectedRows.Count > 0 Then numRow = dtGrid.SelectedCells(0).RowIndex
                ' Answering No leaves the data untouched and skips the reload.
                If MsgBox("Вы уверены, что хотите удалить этот лот?", vbYesNo, "Удаление записи") = MsgBoxResult.No Then Exit Sub
                Dim lesCode As String = dtGrid.Rows(Indx).Cells("КодЛесничества").Value.ToString
                Dim aukNum As String = dtGrid.Rows(Indx).Cells("Аукцион_Номер").Value.ToString
                Dim aukLes As String = dtGrid.Rows(Indx).Cells("КодЛесничестваАук").Value
                ' The converted date and the lot number are spliced into the SQL text. The lot
                ' number goes in unquoted, so it must be numeric text.
                Dim aukDate As String = convertDate(dtGrid.Rows(Indx).Cells("Аукцион_Дата").Value.ToString)
                Dim lotNumb As String = dtGrid.Rows(Indx).Cells("Лот_Номер").Value.ToString
                Using conn As New OleDbConnection(String.Format(strConnBD, strBD))
                    Try
                        Dim cmd1 As OleDbCommand
                        conn.Open()
                        cmd1 = New OleDbCommand(String.Format("DELETE FROM Лоты WHERE Год=? AND КодСубъектаРФ=? AND КодЛесничества=? AND Аукцион_Дата={0} AND Аукцион_Номер=? AND Лот_Номер={1} AND КодЛесничестваАук=?;",
                                                       aukDate, lotNumb), conn)
                        ' Parameters follow the ? order in the DELETE statement: Год,
                        ' КодСубъектаРФ, КодЛесничества, Аукцион_Номер, КодЛесничестваАук.
                        cmd1.Parameters.AddWithValue("@Год", codeYear)
                        cmd1.Parameters.AddWithValue("@КодСубъектаРФ", codeSub)
                        cmd1.Parameters.AddWithValue("@КодЛесничества", lesCode)
                        cmd1.Parameters.AddWithValue("@Аукцион_Номер", aukNum)
                        cmd1.Parameters.AddWithValue("@КодЛесничестваАук", aukLes)
                        cmd1.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Ошибки")
                    End Try
                End Using
                ' The reload runs even if the DELETE failed and showed its message, so the grid
                ' always reflects the database afterwards.
                m_ВзятьДанные()
                ' Keeps the cursor near the deleted row. For example, deleting index 4 of 5 rows
                ' leaves curr = 4; since 5 < 4 is false, row 3 (now the last) is selected.
                ' Deleting index 1 of 5 selects index 1, which now holds the next lot.
                curr = dtGrid.Rows.GetRowCount(DataGridViewElementStates.Visible)
                If curr = 0 Then
                    Exit Sub
                Else
                    If (Indx + 1) < curr Then
                        dtGrid.Rows(Indx).Selected = True
                    Else
                        dtGrid.Rows(curr - 1).Selected = True
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Ошибка при удалении: " + ex.Message, MsgBoxStyle.Exclamation, "Errors")
        End Try
    End Sub

    Private Sub btn_Close_Click_1(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub frmЛоты_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, whether from the button or the window frame, so the auction's lot
        ' list is rewritten each time.
        m_ОбновитьПереченьЛотов()
    End Sub

    Private Sub cmb_Лесничество_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Лесничество.SelectedIndexChanged
        m_Фильтры()
    End Sub

    ''' <summary>
    ''' The second field of the selected combo item is the forestry code, and "00" means all
    ''' forestries. For example, a code of "05" yields the filter КодЛесничества='05', while "00" or
    ''' an empty combo clears the filter.
    ''' </summary>
    Public Sub m_Фильтры(Optional mode As Integer = 0)
        Try
            Dim strF As String = ""
            If cmb_Лесничество.ComboBox.Items.Count > 0 Then
                If cmb_Лесничество.ComboBox.SelectedItem(1).ToString <> "00" Then strF = "КодЛесничества='" + cmb_Лесничество.ComboBox.SelectedItem(1).ToString + "'"
            End If

            bsGrid.Filter = strF
        Catch ex As Exception
            MsgBox("Ошибка при настройке фильтров: " + ControlChars.NewLine + ex.Message, MsgBoxStyle.Exclamation, "Ошибка")
        End Try
    End Sub

    Private Sub dtGrid_CellMouseEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dtGrid.CellMouseEnter
        ' Tooltips are set lazily on hover, and only for the two button columns; data cells get
        ' none.
        If e.RowIndex >= 0 And e.ColumnIndex >= 0 Then
            If dtGrid.Columns(e.ColumnIndex).Name = "btnEdit" Then
                dtGrid.ShowCellToolTips = True
                dtGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = "Редактирование"
            ElseIf dtGrid.Columns(e.ColumnIndex).Name = "btnDelete" Then
                dtGrid.ShowCellToolTips = True
                dtGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).ToolTipText = "Удалить"
            End If
        End If
    End Sub

End Class
