' Fills the form's combo boxes from tables cached in Параметры.ds and keeps the lot entry fields
' consistent as the user types. The list methods either bind a combo box to a table or its
' DefaultView and select the first row, or copy strings into Items; any failure shows a message
' box. The numeric text boxes share one Validated handler that rounds by the precision in each
' box's Tag, blanks zero values and, when the cmbox_ВидЗаготовки code is "3", calls n_минЦена. The
' cmbox_ВидЗаготовки code also decides which field groups are enabled, and the contract date
' picker bounds the end date picker to a one-year window.
Imports System.Data.OleDb
Partial Public Class frmВводЛлот
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds a RowFilter from Параметры.codeSub and aukLes. For example, codeSub "50" with aukLes
    ''' "03" gives "КодСубъектаРФ='50' AND КодЛесничества='03'", while aukLes "" or "00" gives
    ''' "КодСубъектаРФ='50' OR КодСубъектаРФ='00'". The filter is set on the table's shared
    ''' DefaultView, so every control bound to that view sees it.
    ''' </summary>
    Public Sub m_ОбновлениеСписковСубЛесн(ByRef cmbox_Лесничество As ComboBox)
        Try
            With Параметры.ds.Tables("Словарь_Лесничеств_БезВсе").DefaultView
                Dim st As System.String = "КодСубъектаРФ='" & Параметры.codeSub & "'"
                If aukLes <> "" And aukLes <> "00" Then
                    st = st & " AND КодЛесничества='" & aukLes & "'"
                Else
                End If
                ' This test is the exact complement of the one above, so exactly one extra clause
                ' is appended.
                If aukLes = "00" Or aukLes = "" Then
                    st = st & " OR КодСубъектаРФ='00'"
                End If
                .RowFilter = st
                With cmbox_Лесничество
                    .DataSource = Параметры.ds.Tables("Словарь_Лесничеств_БезВсе").DefaultView
                    .DisplayMember = "НаименованиеЛесничества"
                    .ValueMember = "КодЛесничества"
                    ' If the filter matches no rows, setting index 0 throws and the catch below
                    ' shows the message instead.
                    .SelectedIndex = 0
                End With
            End With

        Catch ex As Exception
            MsgBox("Ошибка при заполнении списков Словарь_СубъектовРФ.mdb - ОбновлениеСписковСубЛесн", MsgBoxStyle.Exclamation, "Oшибка")
        End Try


    End Sub

    ''' <summary>
    ''' Binding the data source raises cmbox_ВидЗаготовки_SelectedIndexChanged, which reads column 0
    ''' of the selected row. That column must hold the codes compared with "2" and "3".
    ''' </summary>
    Private Sub m_ВзятьСловарьВид()

        Try ' на всякий случай обрабатываем исключительные ситуации в следующем блоке
            With Параметры.ds.Tables("Сл_ПризнакЗаготовкиДревесины").DefaultView

                With cmbox_ВидЗаготовки
                    .DataSource = Параметры.ds.Tables("Сл_ПризнакЗаготовкиДревесины").DefaultView
                    .DisplayMember = "Наименование"
                    .ValueMember = "Код"
                    .SelectedIndex = 0
                End With
            End With
        Catch ex As Exception
            MsgBox("Ошибка при заполнении списков Сл_ПризнакЗаготовкиДревесины", MsgBoxStyle.Exclamation, "Oшибка")
        End Try


    End Sub
    Private Sub m_ВзятьОПФ()
        Using conn As New OleDbConnection(String.Format(Параметры.strConnBD, Параметры.strBD))
            Try
                conn.Open()

                ' Filled from the cached dataset table. The opened connection is not used for the
                ' read. An error is shown and the list stays as it was.
                Dim arr() As String = Параметры.ds.Tables("Сп_ОПФ").AsEnumerable().Select(Function(r_) r_.Field(Of String)("КраткоеОПФ")).ToArray()

                ' Clearing first keeps a repeated call from adding duplicate entries. No item is
                ' selected afterwards.
                cmbox_OPF.Items.Clear()
                cmbox_OPF.Items.AddRange(arr)

            Catch ex As Exception
                MsgBox("Ошибка при заполнении списков Сп_ОПФ", MsgBoxStyle.Exclamation, "Oшибка")
            Finally
                conn.Close()
            End Try
        End Using
    End Sub
    Private Sub m_ВзятьОсобенности()
        Using conn As New OleDbConnection(String.Format(Параметры.strConnBD, Параметры.strBD))
            Try
                conn.Open()

                ' The flag is reset before binding, so it stays False even if the binding fails.
                modelotOs = False

                cmbox_WinnerMode.Items.Clear()

                With cmbox_WinnerMode
                    .DataSource = Параметры.ds.Tables("Сп_Особенности")
                    .DisplayMember = "НаименованиеОсобенностей"
                    .ValueMember = "КодОсобенностей"
                    .SelectedIndex = 0
                End With
            Catch ex As Exception
                MsgBox("Ошибка при заполнении списков Сп_Особенности", MsgBoxStyle.Exclamation, "Oшибка")
            Finally
                conn.Close()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Shared by all listed boxes; each box's Tag picks the decimals. "0" rounds to 0 places, "5"
    ''' to 2, "2" to 3, "1" to 4, and "3" or "4" to 5. Any other Tag leaves nonzero text unrounded.
    ''' Decimal rounding is banker's rounding by default, so with Tag "0" the input 2.5 becomes 2.
    ''' </summary>
    Private Sub txtbox_Sqrl_Validated(sender As Object, e As System.EventArgs) Handles txtbox_Sqrl.Validated, txtbox_Объем2.Validated, txtbox_Объем1.Validated, txtbox_Цена1.Validated, txtbox_Цена3.Validated, txtbox_КолвоЕлей.Validated, txtbox_ОбъемЕлей.Validated, txtbox_Kozvl.Validated, txtbox_Kozvl4.Validated, txtbox_Kozvl3.Validated, txtbox_Kozvl2.Validated, txtbox_Kozvl1.Validated
        Dim sqarl As Decimal = 0
        If sender.Text <> "" Then
            ' Text that fails to parse leaves sqarl at 0, so it is blanked below just like a typed
            ' zero.
            Decimal.TryParse(sender.Text.ToString, sqarl)
        End If
        If sender.Tag = "2" Then
            sender.Text = Math.Round(sqarl, 3)
        ElseIf sender.Tag = "1" Then
            sender.Text = Math.Round(sqarl, 4)
        ElseIf sender.Tag = "3" Then

            sender.Text = Math.Round(sqarl, 5)
        ElseIf sender.Tag = "4" Then

            sender.Text = Math.Round(sqarl, 5)
        ElseIf sender.Tag = "5" Then

            sender.Text = Math.Round(sqarl, 2)
        ElseIf sender.Tag = "0" Then
            sender.Text = Math.Round(sqarl, 0)
        End If
        If sqarl = 0 Then
            sender.Text = ""
        End If
        ' The minimum price is recalculated only for code "3", the same code that enables the
        ' Kozvl boxes.
        If cmbox_ВидЗаготовки.SelectedItem(0).ToString = "3" Then
            n_минЦена()
        End If
    End Sub


    Private Sub txtbox_NumLot_Leave(sender As Object, e As System.EventArgs) Handles txtbox_NumLot.Leave
        If Trim(sender.Text) <> String.Empty AndAlso Trim(sender.Text) <> String.Empty Then
            ' Val reads the leading number only, so "40000abc" counts as 40000 and is rejected.
            ' Focus returns to the box but the text is kept.
            If Val(sender.Text) > 32766 Then
                MsgBox("Номер лота не должен превышать 32766", MsgBoxStyle.Exclamation, "Ошибка ввода")
                sender.Focus()
            End If
        End If
    End Sub

    Private Sub frmВводЛлот_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The calling form hidden when this one opened is shown again.
        parent_.Show()

    End Sub

    Private Sub cmbox_ВидЗаготовки_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbox_ВидЗаготовки.SelectedIndexChanged

        ' The two tests are independent. Code "2" enables the Елей pair and clears and disables
        ' Объем1 and Объем2, and any other code does the reverse. Code "3" then enables the four
        ' Kozvl boxes and the price button and disables Цена2.
        If cmbox_ВидЗаготовки.SelectedItem(0).ToString = "2" Then

            txtbox_КолвоЕлей.Enabled = True
            txtbox_ОбъемЕлей.Enabled = True
            txtbox_Объем1.Enabled = False
            txtbox_Объем1.Text = ""
            txtbox_Объем2.Enabled = False
            txtbox_Объем2.Text = ""

        Else
            txtbox_КолвоЕлей.Enabled = False
            txtbox_КолвоЕлей.Text = ""
            txtbox_ОбъемЕлей.Enabled = False
            txtbox_ОбъемЕлей.Text = ""
            txtbox_Объем1.Enabled = True
            txtbox_Объем2.Enabled = True
        End If
        If cmbox_ВидЗаготовки.SelectedItem(0).ToString = "3" Then
            txtbox_Kozvl1.Enabled = True
            txtbox_Kozvl2.Enabled = True
            txtbox_Kozvl3.Enabled = True
            txtbox_Kozvl4.Enabled = True
            txtbox_Цена2.Enabled = False
            btn_НачальнаяЦена.Enabled = True
        Else
            txtbox_Kozvl1.Text = ""
            txtbox_Kozvl1.Enabled = False
            txtbox_Kozvl2.Text = ""
            txtbox_Kozvl2.Enabled = False
            txtbox_Kozvl3.Text = ""
            txtbox_Kozvl3.Enabled = False
            txtbox_Kozvl4.Text = ""
            txtbox_Kozvl4.Enabled = False
            ' txtbox_Kozvl is only emptied here; its Enabled state is never changed.
            txtbox_Kozvl.Text = ""
            txtbox_Цена2.Enabled = True
            btn_НачальнаяЦена.Enabled = False
        End If
    End Sub

    Private Sub cmbDogMode_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' A CustomFormat of a single space is the empty-date marker, so Text " " means "no date". Both
    ''' pickers share this handler, but only changes from datepicker_ДатаДоговора move the end date.
    ''' </summary>
    Private Sub datepicker_ДатаДоговора_ValueChanged(sender As Object, e As System.EventArgs) Handles datepicker_ДатаДоговора.ValueChanged, datepicker_ДатаОкончания.ValueChanged

        sender.CustomFormat = "dd.MM.yyyy"

        ' If the text does not parse, the date stays at DateTime.MinValue.
        Dim ДатаДоговора = New DateTime
        If datepicker_ДатаДоговора.Text <> " " Then DateTime.TryParse(datepicker_ДатаДоговора.Text, ДатаДоговора)

        Dim datOtDog As DateTime
        If datepicker_ДатаДоговора.Text <> " " Then DateTime.TryParse(datepicker_ДатаОкончания.Text, datOtDog)
        If sender.Name = "datepicker_ДатаДоговора" Then


            If sender.Text = " " Then ' ПОЛЕ ПУСТОЕ

                datepicker_ДатаОкончания.Format = DateTimePickerFormat.Custom
                datepicker_ДатаОкончания.CustomFormat = " "
            Else

                If datepicker_ДатаОкончания.Text <> " " Then


                    ' For example, an end date 400 days after the contract date is outside the
                    ' window and is blanked.
                    If (datOtDog < ДатаДоговора) Or (datOtDog > ДатаДоговора.AddDays(365)) Then
                        datepicker_ДатаОкончания.Format = DateTimePickerFormat.Custom
                        datepicker_ДатаОкончания.CustomFormat = " "
                    End If

                End If
                If Not isLoad Then
                    If ДатаДоговора.AddDays(364) > datepicker_ДатаОкончания.MaxDate Then
                        datepicker_ДатаОкончания.Value = datepicker_ДатаОкончания.MaxDate
                    Else
                    End If
                End If


                ' The end window becomes contract day D through D+365, with D+364 preselected.
                ' These three assignments run even while isLoad is True, so a loaded contract date
                ' overwrites the end value.
                datepicker_ДатаОкончания.MinDate = ДатаДоговора ' Метод мин даты от выбранной даты договора
                datepicker_ДатаОкончания.MaxDate = ДатаДоговора.AddDays(365) ' Метод макс даты от выбранной даты договора
                datepicker_ДатаОкончания.Value = ДатаДоговора.AddDays(364) ' авто выбор даты +ый год
            End If
        Else


        End If ' sender.Name = "datepicker_ДатаДоговора"

    End Sub

    Private Sub txtbox_Z_TextChanged(sender As Object, e As System.EventArgs) Handles txtbox_Z.TextChanged
        ' Trim ignores surrounding spaces, but "0,0" still counts as nonzero and enables
        ' txtbox_Цена3.
        If Trim(txtbox_Z.Text) = "0" Or Trim(txtbox_Z.Text) = "" Then
            txtbox_Цена3.Enabled = False
        Else
            txtbox_Цена3.Enabled = True
        End If

    End Sub


End Class
