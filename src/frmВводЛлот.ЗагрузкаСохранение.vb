' Lets the user enter a new lot of the current auction, or edit an existing one, and writes it to
' the Лоты table over OleDb. On load the form fills its lists and limits the contract date pickers
' to the auction date. In edit mode it then calls m_ДанныеЛота to copy the stored row into shared
' fields such as Koef1_, lot_INN and cdlotOs, and from there into the controls; in new mode it
' empties and disables the winner and contract controls. The KeyPress handlers limit the number
' boxes to digits. btnSave_Click checks the input, sends one INSERT or UPDATE, then has parent_
' reload and find the saved lot before the form closes.
Partial Public Class frmВводЛлот
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtbox_Kozvl2 As System.Windows.Forms.TextBox
    Friend WithEvents txtbox_Kozvl1 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cmbox_Org As System.Windows.Forms.ComboBox
    Friend WithEvents btn_НачальнаяЦена As System.Windows.Forms.Button
    Friend WithEvents txtbox_Цена2 As System.Windows.Forms.TextBox


    'загрузка формы ======================================================================================================
    Private Sub frmВводЛлот_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            m_ВзятьСловарьВид()

            ' Mid keeps the first 10 characters of aukDate, so the time part of a date-and-time
            ' string is cut off and only the date is shown.
            lbl_Аукцион.Text = String.Format("Аукцион: {0} ({1})", aukNum, Mid(aukDate, 1, 10))
            txtbox_ДатаАукциона.Text = Mid(aukDate, 1, 10)
            txtbox_НомерАукциона.Text = aukNum
            lblCaption.Text = IIf(mode_ = "edit", "Редактирование лота", "Ввод лота")

            m_ОбновлениеСписковСубЛесн(cmbox_Лесничество)

            m_ВзятьОсобенности()
            m_ВзятьОПФ()
            m_ВзятьОрганизации()


            Me.Text = Параметры.appProject & Параметры.Version & " - " & IIf(mode_ = "edit", "Редактирование лота", "Ввод лота")
            Dim Dat1 As Date = Date.Parse(aukDate)

            ' The contract date may fall from the auction day to 60 days after it. The end date
            ' may fall up to 60 + 365 = 425 days after the auction.
            datepicker_ДатаДоговора.MinDate = Dat1
            datepicker_ДатаДоговора.MaxDate = Dat1.AddDays(60)

            datepicker_ДатаОкончания.MinDate = Dat1
            datepicker_ДатаОкончания.MaxDate = Dat1.AddDays(60).AddDays(365)


            If mode_ = "edit" Then

                txtbox_NumLot.Text = lotNum

                Dim ind_Les As Integer = 0
                ' Holds the forestry names of the current subject. A name's position in this list
                ' is used directly as the combo index. When nameLes_ is missing, IIf picks 0
                ' instead of FindIndex's -1.
                Dim namelist = (From r_ In ds.Tables("Словарь_Лесничеств_БезВсе") Where r_.Field(Of String)("КодСубъектаРФ") = codeSub Select r_.Field(Of String)("НаименованиеЛесничества")).ToList
                If cmbox_Лесничество.Items.Count > 1 Then
                    ind_Les = IIf(namelist.Contains(nameLes_), namelist.FindIndex(Function(value As String) value = nameLes_), 0)
                End If

                cmbox_Лесничество.SelectedIndex = ind_Les


                ' The stored harvesting code modeWood is found the same way, by its position among
                ' the codes, with 0 as the fallback.
                Dim idxList_WoodTmp = (From r_ In ds.Tables("Сл_ПризнакЗаготовкиДревесины") Select r_.Field(Of String)("Код")).ToList
                Dim ind_Wood As Integer = 0
                ind_Wood = IIf(idxList_WoodTmp.Contains(modeWood), idxList_WoodTmp.FindIndex(Function(value As String) value = modeWood), 0)
                cmbox_ВидЗаготовки.SelectedIndex = ind_Wood


                ' This must run before the lines below, which read the fields it fills: lot_Z,
                ' lot_PV, lot_INN, lot_OPF, lotOrg, cdlotOs and Koef1_ to Koef4_.
                m_ДанныеЛота()

                ' Val turns the stored text into a number, so an empty value shows as 0.
                txtbox_Z.Text = Val(lot_Z)
                Chbx_replay.Checked = lot_PV
                cmbox_INN.Text = lot_INN
                cmbox_OPF.Text = lot_OPF
                cmbox_Org.Text = lotOrg
                txtbox_Sqrl.Text = Sqrl_

                txtbox_ДатаАукциона.Text = aukDate
                ' A stored zero is shown as an empty box. On save, m_Число turns an empty box back
                ' into 0.
                txtbox_Объем1.Text = IIf(Vol1 = 0, "", Vol1)
                txtbox_Объем2.Text = IIf(Vol2 = 0, "", Vol2)
                txtbox_КолвоЕлей.Text = IIf(cntEl = 0, "", cntEl)
                txtbox_ОбъемЕлей.Text = IIf(volEl = 0, "", volEl)
                txtbox_Kozvl1.Text = IIf(Koef1_ = 0, "", Koef1_)
                txtbox_Kozvl2.Text = IIf(Koef2_ = 0, "", Koef2_)
                txtbox_Kozvl3.Text = IIf(Koef3_ = 0, "", Koef3_)
                txtbox_Kozvl4.Text = IIf(Koef4_ = 0, "", Koef4_)

                txtbox_Цена1.Text = Price1_
                txtbox_Цена2.Text = Price2_
                txtbox_Цена3.Text = IIf(Price3_ = 0, "", Price3_)


                ' An empty string leaves dd1 or dd2 at the default Date. For that reason, the
                ' end-date check below also tests that dogDate1 is not empty.
                Dim dd1, dd2 As Date
                If dogDate1 <> "" Then dd1 = Date.Parse(dogDate1)
                If dogDate2 <> "" Then dd2 = Date.Parse(dogDate2)

                Dim mode_WrongDat1 As Boolean = False
                If dogDate1 = "" Then
                    datepicker_ДатаДоговора.Format = DateTimePickerFormat.Custom
                    datepicker_ДатаДоговора.CustomFormat = " "
                Else                    'проверка на ошибочную дату заключения договора
                    ' The same 60-day window as the picker limits. A stored date outside it is
                    ' blanked instead of assigned, because assigning it would fall outside MinDate
                    ' or MaxDate.
                    If dd1 < Dat1 Or dd1 > Dat1.AddDays(60) Then
                        datepicker_ДатаДоговора.Format = DateTimePickerFormat.Custom
                        datepicker_ДатаДоговора.CustomFormat = " "
                        mode_WrongDat1 = True
                        MsgBox("Введенная ранее дата заключения договора не попадает в период установленный п. 6 статьи 80 Лесного кодекса РФ.", MsgBoxStyle.Exclamation, "Ошибка")
                    Else
                        datepicker_ДатаДоговора.Value = dogDate1
                    End If

                End If

                ' The end date's allowed range depends on the contract date, so it is blanked
                ' whenever the contract date was rejected.
                If mode_WrongDat1 = True Then
                    datepicker_ДатаОкончания.Format = DateTimePickerFormat.Custom
                    datepicker_ДатаОкончания.CustomFormat = " "
                Else
                    If dogDate2 = "" Then
                        datepicker_ДатаОкончания.Format = DateTimePickerFormat.Custom
                        datepicker_ДатаОкончания.CustomFormat = " "
                    Else
                        'проверка на ошибочную дату окончания договора
                        If dogDate1 <> "" And (dd2 < dd1 Or dd2 > dd1.AddDays(365)) Then
                            ' Reached when the end date is earlier than the contract date or more
                            ' than 365 days after it. For example, 366 days after the contract
                            ' date is rejected.
                            datepicker_ДатаОкончания.Format = DateTimePickerFormat.Custom
                            datepicker_ДатаОкончания.CustomFormat = " "
                            MsgBox("Введенный ранее срок действия договора превышает один год в нарушение п. 5 статьи 75 Лесного кодекса РФ.", MsgBoxStyle.Exclamation, "Ошибка")
                        Else
                            datepicker_ДатаОкончания.Value = dogDate2
                        End If
                    End If
                End If


                ' Maps code "01" to 0, "02" to 1, "03" to 2 and "04" to 3; any other code gives 4.
                cmbox_WinnerMode.SelectedIndex = IIf(cdlotOs = "01", 0, IIf(cdlotOs = "02", 1, IIf(cdlotOs = "03", 2, IIf(cdlotOs = "04", 3, 4))))
                ' With code "01", the organisation fields and both dates are locked and blanked.
                ' btnSave_Click also skips the INN check for this code.
                If cdlotOs = "01" Then
                    cmbox_OPF.Enabled = False
                    cmbox_INN.Enabled = False
                    cmbox_Org.Enabled = False
                    datepicker_ДатаДоговора.Enabled = False
                    datepicker_ДатаДоговора.Format = DateTimePickerFormat.Custom
                    datepicker_ДатаДоговора.CustomFormat = " "
                    datepicker_ДатаОкончания.Enabled = False
                    datepicker_ДатаОкончания.Format = DateTimePickerFormat.Custom
                    datepicker_ДатаОкончания.CustomFormat = " "
                End If

            Else

                cmbox_ВидЗаготовки.SelectedIndex = 0
                cmbox_WinnerMode.SelectedIndex = 0
                ' Takes cdlotOs from the first column of the selected item, so a new lot starts
                ' with the first entry's code.
                cdlotOs = cmbox_WinnerMode.SelectedItem(0).ToString

                cmbox_Org.Enabled = False
                cmbox_INN.Enabled = False
                cmbox_OPF.Enabled = False
                txtbox_Цена3.Enabled = False
                btn_НачальнаяЦена.Enabled = False
                txtbox_Z.Text = "0"
                txtbox_Sqrl.Text = ""

                'новые предметы аукциона земли леса единый лесной участок
                If aukLes = "00" Then
                    ' With aukLes "00" no forestry is preselected, so the user must choose one;
                    ' btnSave_Click rejects index -1.
                    cmbox_Лесничество.SelectedIndex = -1
                Else
                    cmbox_Лесничество.SelectedIndex = 0
                End If


                datepicker_ДатаДоговора.Format = DateTimePickerFormat.Custom
                datepicker_ДатаДоговора.CustomFormat = " "
                datepicker_ДатаДоговора.Enabled = False
                datepicker_ДатаОкончания.Format = DateTimePickerFormat.Custom
                datepicker_ДатаОкончания.CustomFormat = " "
                datepicker_ДатаОкончания.Enabled = False
            End If

            ' Only subject code "47" shows the fir volume box and its header.
            If codeSub <> "47" Then
                lblHeadertxtPines.Visible = False
                txtbox_ОбъемЕлей.Visible = False
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Ошибки при открытии и заполнении формы")
            Me.Close()
        Finally
            ' Runs even after a failed load, so isLoad is always cleared when loading ends.
            isLoad = False

        End Try

    End Sub

    '=======================================================================================================================
    Private Sub Integer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbox_Z.KeyPress, cmbox_INN.KeyPress, txtbox_NumLot.KeyPress, txtbox_КолвоЕлей.KeyPress
        ' Only Enter, Backspace and digits get through; commas, points and spaces are dropped.
        If e.KeyChar <> ControlChars.Cr AndAlso e.KeyChar <> ControlChars.Back AndAlso Not IsNumeric(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Boxes of fractional numbers take digits, Enter, Backspace and one comma.
    ''' </summary>
    Private Sub Decimal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbox_Kozvl1.KeyPress, txtbox_Kozvl2.KeyPress, txtbox_Kozvl3.KeyPress, txtbox_Kozvl4.KeyPress, txtbox_Sqrl.KeyPress, txtbox_Объем1.KeyPress, txtbox_Объем2.KeyPress, txtbox_ОбъемЕлей.KeyPress, txtbox_Цена1.KeyPress, txtbox_Цена2.KeyPress, txtbox_Цена3.KeyPress
        ' A first comma returns early, so it is not dropped. A second comma, or any other
        ' non-digit, falls through to Integer_KeyPress and is dropped there.
        If e.KeyChar = "," AndAlso Not sender.Text.Contains(",") Then Exit Sub
        Integer_KeyPress(sender, e)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The ElseIf chain reports only the first problem found. CheckINN runs only when every
        ' earlier check passed and the code is not "01". errMsg is examined after it.
        Dim errMsg As String = ""
        If Trim(txtbox_NumLot.Text) = "" Then
            errMsg = "Не введен номер лота!"
        ElseIf Val(txtbox_NumLot.Text) > 32766 Then
            errMsg = "Номер лота не должен превышать 32766"
        ElseIf cmbox_Лесничество.SelectedIndex = -1 Then
            errMsg = "Не выбрано лесничество!"
        ElseIf cmbox_ВидЗаготовки.SelectedIndex = -1 Then
            errMsg = "Не выбрана цель заготовки древесины!"
        ElseIf cdlotOs <> "01" Then
            m_Functions.CheckINN(Trim(cmbox_INN.Text), errMsg)
        End If
        If errMsg <> "" Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, "Ошибка ввода")
            Exit Sub
        End If

        Dim cdLes As String = cmbox_Лесничество.SelectedValue.ToString
        ' Normalises the lot number, so "007" is saved as 7.
        Dim numLot As String = CInt(Val(txtbox_NumLot.Text)).ToString
        ' The lot's columns and their values, in the order of the ? marks.
        Dim names() As String = {"Год", "Период", "КодСубъектаРФ", "КодЛесничестваАук", "Аукцион_Дата", "Аукцион_Номер", "КодЛесничества", "Лот_Номер", "КодПризнака", "Площадь_га", "Объём", "Объём_дровяной", "КолвоЕлок", "Объём_заготовки_еловых", "Цена_нач_ставка_лот", "Цена_начальная_лот", "Цена_аукциона_лот", "Коэф_1", "Коэф_2", "Коэф_3", "Коэф_4", "Коэф_", "КолЗаявителей", "Повторно", "КодОсобенностей", "Договор_ОПФ", "Договор_Организация", "Договор_ИНН", "ДоговорДата", "Срок", "Договор_Количество"}
        ' Values must stay in the same order as names; both hold 31 entries. A picker blanked with
        ' CustomFormat " " is saved as DBNull, and an empty number box is saved as 0.
        Dim values As New List(Of Object) From {codeYear, aukPer, codeSub, aukLes, Date.Parse(aukDate), aukNum, cdLes, CInt(numLot), cmbox_ВидЗаготовки.SelectedValue.ToString, m_Число(txtbox_Sqrl), m_Число(txtbox_Объем1), m_Число(txtbox_Объем2), m_Число(txtbox_КолвоЕлей), m_Число(txtbox_ОбъемЕлей), m_Число(txtbox_Цена1), m_Число(txtbox_Цена2), m_Число(txtbox_Цена3), m_Число(txtbox_Kozvl1), m_Число(txtbox_Kozvl2), m_Число(txtbox_Kozvl3), m_Число(txtbox_Kozvl4), m_Число(txtbox_Kozvl), CInt(Val(txtbox_Z.Text)), Chbx_replay.Checked, cdlotOs, cmbox_OPF.Text, Trim(cmbox_Org.Text), Trim(cmbox_INN.Text), If(datepicker_ДатаДоговора.CustomFormat = " ", DBNull.Value, CObj(datepicker_ДатаДоговора.Value.Date)), If(datepicker_ДатаОкончания.CustomFormat = " ", DBNull.Value, CObj(datepicker_ДатаОкончания.Value.Date)), dogCount}

        Try
            Using cn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                cn.Open()
                Dim sqlCom As New OleDb.OleDbCommand With {.Connection = cn}
                If mode_ = "edit" Then
                    ' The row the form was opened with is found by its old forestry and lot number.
                    sqlCom.CommandText = "UPDATE Лоты SET " & String.Join("=?, ", names) & "=? WHERE Год=? AND КодСубъектаРФ=? AND КодЛесничестваАук=? AND КодЛесничества=? AND Аукцион_Дата=? AND Аукцион_Номер=? AND Лот_Номер=?"
                    ' OleDb binds ? parameters by position, not by name. The seven key values
                    ' therefore follow the 31 SET values in the order of the WHERE clause.
                    values.AddRange({codeYear, codeSub, aukLes, cdLes_, Date.Parse(aukDate), aukNum, CInt(lotNum)})
                Else
                    ' Builds one ? per column name, matching the 31 values.
                    sqlCom.CommandText = "INSERT INTO Лоты (" & String.Join(", ", names) & ") VALUES (" & String.Join(", ", names.Select(Function(n) "?")) & ")"
                End If
                For Each value In values
                    sqlCom.Parameters.AddWithValue("?", value)
                Next
                sqlCom.ExecuteNonQuery()
                cn.Close()
            End Using
        Catch ex As Exception
            MsgBox("Ошибка при сохранении лота: " & ex.Message, MsgBoxStyle.Exclamation, "Ошибка")
            Exit Sub
        End Try

        ' Reached only after a successful save, because the Catch exits. The parent is told the
        ' new key, so it can find the row even after its forestry or number changed.
        parent_.m_ВзятьДанные()
        parent_.m_НайтиИндекс(cdLes, aukNum, aukDate, aukLes, numLot)
        Me.Close()
    End Sub

    ''' <summary>The box's number, 0 when it is empty or not a number.</summary>
    Private Function m_Число(ByVal box As TextBox) As Decimal
        Dim value As Decimal = 0
        ' On failure TryParse sets value to 0, so any text that is not a number returns 0.
        Decimal.TryParse(box.Text, value)
        Return value
    End Function
    '-----------------------------------------------------------------------------------------------------------------------
    Public Sub m_ДанныеЛота()
        Try
            ' Uses the same seven-field key as the UPDATE in btnSave_Click. The parameters below
            ' must follow the order of its ? marks.
            Dim CommandText As String = "SELECT Lt.КолЗаявителей, Lt.КодОсобенностей, Lt.Повторно, Lt.Договор_ИНН, Lt.Договор_ОПФ, Lt.Договор_Организация, Lt.Коэф_1, Lt.Коэф_2, Lt.Коэф_3, Lt.Коэф_4 FROM Лоты as Lt WHERE Год=? AND КодСубъектаРФ=? AND КодЛесничестваАук=? AND КодЛесничества=? AND Аукцион_Дата=? AND Аукцион_Номер=? AND Лот_Номер=?"

            Using cn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                cn.Open()
                Dim sqlCom As New OleDb.OleDbCommand With {.Connection = cn}
                sqlCom.CommandText = CommandText
                ' Appending "" passes each key as a string, with Nothing becoming an empty string.
                sqlCom.Parameters.AddWithValue("@Год", codeYear & "")
                sqlCom.Parameters.AddWithValue("@КодСубъектаРФ", codeSub & "")
                sqlCom.Parameters.AddWithValue("@КодЛесничестваАук", aukLes & "")
                sqlCom.Parameters.AddWithValue("@КодЛесничества", cdLes_ & "")
                ' The auction date is given an explicit Date type, so it is not sent as text.
                sqlCom.Parameters.Add("@Аукцион_Дата", OleDb.OleDbType.Date).Value = Date.Parse(aukDate)
                sqlCom.Parameters.AddWithValue("@Аукцион_Номер", aukNum & "")
                sqlCom.Parameters.AddWithValue("@Лот_Номер", CInt(lotNum))
                Dim myReader As OleDb.OleDbDataReader = sqlCom.ExecuteReader

                If myReader.HasRows = True Then
                    ' The columns are read by their position in the SELECT list. If several rows
                    ' match, the last one wins. If none match, or the query fails, the fields keep
                    ' their earlier values.
                    While myReader.Read = True

                        Koef1_ = myReader.Item(6).ToString
                        Koef2_ = myReader.Item(7).ToString
                        Koef3_ = myReader.Item(8).ToString
                        Koef4_ = myReader.Item(9).ToString

                        lot_OPF = myReader.Item(4).ToString
                        lot_INN = myReader.Item(3).ToString
                        lot_Z = myReader.Item(0).ToString
                        lot_PV = myReader.Item(2).ToString
                        cdlotOs = myReader.Item(1).ToString
                        lotOrg = myReader.Item(5).ToString

                    End While
                End If
                cn.Close()
            End Using

        Catch ex As Exception
            MsgBox("Ошибка при заполнении данных лота", MsgBoxStyle.Exclamation, "Oшибка")
        End Try

    End Sub
    '-----------------------------------------------------------------------------------------------------------------------

    Private Sub txtbox_Цена2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Calls n_минЦена only when the selected harvesting kind's first column is "3".
        If cmbox_ВидЗаготовки.SelectedItem(0).ToString = "3" Then
            n_минЦена()
        End If

    End Sub

    Private Sub btn_НачальнаяЦена_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_НачальнаяЦена.Click

        Dim res As String = InputBox("Вводимое значение должно быть числом, состоящим из цифр и запятой. Не используйте точки, пробелы и другие знаки препинания." & vbCrLf & vbCrLf & "Введите начальную цену в тыс. руб.:", "Начальная цена предмета аукциона, тыс. руб.")
        If IsNumeric(res) = True Then
            ' An entry of "0" keeps the previous Price2_, and the box is refilled with Price2_
            ' either way.
            If res <> "0" And res <> "" Then
                Decimal.TryParse(res, Price2_)
            End If
            txtbox_Цена2.Text = Price2_
        Else
            If res <> "" Then
                MsgBox("Цена должна состоять из цифр и одной запятой!")
            End If
        End If


    End Sub

    '======================================================================================================================

    Private Sub m_ВзятьОрганизации()

        Using cn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
            Try
                cn.Open()
                ' Each Fill adds rows to a table in ds. Distinct below removes repeats before the
                ' combo lists are replaced.
                Using adp As New OleDb.OleDbDataAdapter("SELECT DISTINCT Договор_Организация FROM Лоты WHERE (((Лоты.Договор_Организация) Is Not Null));", cn)
                    adp.Fill(ds, "Организации")
                End Using

                Dim orgList = (From r_ In ds.Tables("Организации") Select r_.Field(Of String)("Договор_Организация")).ToArray
                Dim distinctOrg = (From r_ In orgList Select r_).Distinct.ToArray

                cmbox_Org.Items.Clear()
                cmbox_Org.Items.AddRange(distinctOrg)

                Using adp As New OleDb.OleDbDataAdapter("SELECT DISTINCT Договор_ИНН FROM Лоты WHERE (((Лоты.Договор_ИНН) Is Not Null));", cn)
                    adp.Fill(ds, "ИНН")
                End Using

                Dim innList = (From r_ In ds.Tables("ИНН") Select r_.Field(Of String)("Договор_ИНН")).ToArray
                Dim distinctInn = (From r_ In innList Select r_).Distinct.ToArray

                cmbox_INN.Items.Clear()
                cmbox_INN.Items.AddRange(distinctInn)

            Catch ex As Exception
                ' Errors here are only shown, so the form still opens with whatever lists were
                ' filled.
                MsgBox(Err.Number & ": " & ex.Message)
            Finally
                cn.Close()
            End Try
        End Using
    End Sub
End Class
