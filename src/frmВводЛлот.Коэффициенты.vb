' Keeps the lot-entry form's derived coefficient, delivery price and contract fields in step with
' user input. An edit in any of the four coefficient boxes rebuilds a combined coefficient in
' txtbox_Kozvl. When the harvest kind code is "3", n_минЦена then multiplies that coefficient by
' the first price to fill the second. The winner-mode choice sets the shared field cdlotOs, unless
' isLoad shows the data came from the database, and the value "01" clears and locks the contract
' group. Both paths read their code from column 0 of the combo's selected item.
Partial Public Class frmВводЛлот
    Inherits System.Windows.Forms.Form

    'Поля Лот

    Private Sub txtbox_Kozvl1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbox_Kozvl1.TextChanged, txtbox_Kozvl2.TextChanged, txtbox_Kozvl3.TextChanged, txtbox_Kozvl4.TextChanged
        ' Each box's value stays zero unless its text is non-blank, numeric and non-zero; AndAlso
        ' keeps CDec from running on text that IsNumeric rejects.
        Dim ValKoz1 = CDec(0)
        Dim ValKoz2 = CDec(0)
        Dim ValKoz3 = CDec(0)
        Dim ValKoz4 = CDec(0)
        'если цена заполнена не пустой строкой, нулем и является числом
        Dim intotal As Integer = 0
        If txtbox_Kozvl1.Text <> "" AndAlso IsNumeric(txtbox_Kozvl1.Text) AndAlso Not CDec(txtbox_Kozvl1.Text) = "0" Then
            Decimal.TryParse(txtbox_Kozvl1.Text, ValKoz1)
            intotal += 1
        End If
        If txtbox_Kozvl2.Text <> "" AndAlso IsNumeric(txtbox_Kozvl2.Text) AndAlso Not CDec(txtbox_Kozvl2.Text) = "0" Then
            Decimal.TryParse(txtbox_Kozvl2.Text, ValKoz2)
            intotal += 1
        End If
        If txtbox_Kozvl3.Text <> "" AndAlso IsNumeric(txtbox_Kozvl3.Text) AndAlso Not CDec(txtbox_Kozvl3.Text) = "0" Then
            Decimal.TryParse(txtbox_Kozvl3.Text, ValKoz3)
            intotal += 1
        End If
        If txtbox_Kozvl4.Text <> "" AndAlso IsNumeric(txtbox_Kozvl4.Text) AndAlso Not CDec(txtbox_Kozvl4.Text) = "0" Then
            Decimal.TryParse(txtbox_Kozvl4.Text, ValKoz4)
            intotal += 1
        End If
        'если все коэф пустые то пустая строка
        If (ValKoz1 + ValKoz2 + ValKoz3 + ValKoz4) = 0 Then
            ' Covers both an all-blank set and values whose sum comes to zero.
            txtbox_Kozvl.Text = ""
        Else
            ' Combines the values as 1 plus the sum of each counted value minus 1: boxes 1.1 and
            ' 1.2 give 2.3 - 2 + 1 = 1.3, rounded to two places.
            txtbox_Kozvl.Text = CStr(Math.Round((ValKoz1 + ValKoz2 + ValKoz3 + ValKoz4 - intotal) + 1, 2))
        End If
        ' Keeps the second price current for kind "3" whenever a coefficient changes.
        If cmbox_ВидЗаготовки.SelectedItem(0).ToString = "3" Then n_минЦена()
    End Sub
    'пересчет  мин цена доставки
    Public Sub n_минЦена()
        'пересчет цены
        If cmbox_ВидЗаготовки.SelectedItem(0).ToString <> "3" Then Exit Sub
        Dim ValKoz As Decimal = 0
        Dim ValCena1 As Decimal = 0
        If txtbox_Цена1.Text <> "0" Or txtbox_Цена1.Text <> "" Then Decimal.TryParse(txtbox_Цена1.Text, ValCena1)
        If txtbox_Kozvl.Text <> "0" Or txtbox_Kozvl.Text <> "" Then Decimal.TryParse(txtbox_Kozvl.Text, ValKoz)
        ' A value that fails to parse stays zero, which makes the result zero. For example,
        ' coefficient 1.3 and price 100 give 130, kept to five places.
        txtbox_Цена2.Text = CStr(Math.Round(ValKoz * ValCena1, 5))
    End Sub

    Private Sub cmbox_WinnerMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbox_WinnerMode.SelectedIndexChanged
        'отключает и включает заполнение договорных данных
        If isLoad = False Then  'проверка загрузки
            'если данные не грузились из базы данных, то код задается вручную, изнае можно забрать из БД
            cdlotOs = cmbox_WinnerMode.SelectedItem(0).ToString
        End If
        'основной механизм переключения видимости группы договорных данных
        If cdlotOs <> "01" Then
            cmbox_Org.Enabled = True
            cmbox_INN.Enabled = True
            cmbox_OPF.Enabled = True
            datepicker_ДатаДоговора.Enabled = True
            datepicker_ДатаОкончания.Enabled = True
            txtbox_Цена3.Enabled = True
        Else
            cmbox_Org.Text = " "
            cmbox_INN.Text = ""
            cmbox_OPF.SelectedIndex = -1
            cmbox_Org.Enabled = False
            cmbox_INN.Enabled = False
            cmbox_OPF.Enabled = False
            datepicker_ДатаДоговора.Enabled = False
            datepicker_ДатаОкончания.Enabled = False
            txtbox_Цена3.Enabled = False
            ' A custom format of one space makes the pickers show blank while disabled; the enable
            ' branch does not restore the format.
            datepicker_ДатаДоговора.Format = DateTimePickerFormat.Custom
            datepicker_ДатаДоговора.CustomFormat = " "
            datepicker_ДатаОкончания.Format = DateTimePickerFormat.Custom
            datepicker_ДатаОкончания.CustomFormat = " "
            txtbox_Цена3.Text = ""
        End If
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()      'закраваем форму
    End Sub
End Class
