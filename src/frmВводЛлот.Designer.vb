Partial Class frmВводЛлот
    Inherits System.Windows.Forms.Form

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.lbl_Аукцион = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.TableLayoutPanel_0 = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_Лесничество = New System.Windows.Forms.Label()
        Me.txtbox_ДатаАукциона = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtbox_НомерАукциона = New System.Windows.Forms.TextBox()
        Me.Panel_0 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbox_Лесничество = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtbox_NumLot = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbox_ВидЗаготовки = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtbox_Sqrl = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtbox_Объем1 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtbox_Объем2 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtbox_КолвоЕлей = New System.Windows.Forms.TextBox()
        Me.lblHeadertxtPines = New System.Windows.Forms.Label()
        Me.txtbox_ОбъемЕлей = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtbox_Цена1 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtbox_Kozvl1 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtbox_Kozvl2 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtbox_Kozvl3 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtbox_Kozvl4 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtbox_Kozvl = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtbox_Цена2 = New System.Windows.Forms.TextBox()
        Me.btn_НачальнаяЦена = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtbox_Z = New System.Windows.Forms.TextBox()
        Me.Chbx_replay = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbox_WinnerMode = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbox_OPF = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbox_INN = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmbox_Org = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtbox_Цена3 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.datepicker_ДатаДоговора = New System.Windows.Forms.DateTimePicker()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.datepicker_ДатаОкончания = New System.Windows.Forms.DateTimePicker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.TableLayoutPanel_0_Главная = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.TableLayoutPanel_0.SuspendLayout()
        Me.Panel_0.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel_0_Главная.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.lblCaption, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lbl_Аукцион, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.btn_Close, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel4.BackColor = System.Drawing.Color.Gray
        Me.TableLayoutPanel4.SetRowSpan(Me.btn_Close, 2)
        '
        'lblCaption
        '
        Me.lblCaption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCaption.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblCaption.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Text = "Ввод лота"
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_Аукцион
        '
        Me.lbl_Аукцион.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Аукцион.Font = New System.Drawing.Font("Tahoma", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lbl_Аукцион.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lbl_Аукцион.Name = "lbl_Аукцион"
        Me.lbl_Аукцион.Text = "Аукцион"
        Me.lbl_Аукцион.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btn_Close.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(108, 29)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "Закрыть"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel_0
        '
        Me.TableLayoutPanel_0.ColumnCount = 4
        Me.TableLayoutPanel_0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 260.0!))
        Me.TableLayoutPanel_0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TableLayoutPanel_0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 260.0!))
        Me.TableLayoutPanel_0.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_0.Controls.Add(Me.lbl_Лесничество, 0, 0)
        Me.TableLayoutPanel_0.Controls.Add(Me.txtbox_ДатаАукциона, 1, 0)
        Me.TableLayoutPanel_0.Controls.Add(Me.Label3, 2, 0)
        Me.TableLayoutPanel_0.Controls.Add(Me.txtbox_НомерАукциона, 3, 0)
        Me.TableLayoutPanel_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_0.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_0.Name = "TableLayoutPanel_0"
        Me.TableLayoutPanel_0.RowCount = 1
        Me.TableLayoutPanel_0.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'lbl_Лесничество
        '
        Me.lbl_Лесничество.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Лесничество.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lbl_Лесничество.Name = "lbl_Лесничество"
        Me.lbl_Лесничество.Text = "Дата аукциона"
        Me.lbl_Лесничество.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_ДатаАукциона
        '
        Me.txtbox_ДатаАукциона.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_ДатаАукциона.Name = "txtbox_ДатаАукциона"
        Me.txtbox_ДатаАукциона.TabIndex = 2
        Me.txtbox_ДатаАукциона.ReadOnly = True
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Номер аукциона"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_НомерАукциона
        '
        Me.txtbox_НомерАукциона.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_НомерАукциона.Name = "txtbox_НомерАукциона"
        Me.txtbox_НомерАукциона.TabIndex = 3
        Me.txtbox_НомерАукциона.ReadOnly = True
        '
        'Panel_0
        '
        Me.Panel_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_0.Controls.Add(Me.TableLayoutPanel_0)
        Me.Panel_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_0.Name = "Panel_0"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 260.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 260.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label5, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbox_Лесничество, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtbox_NumLot, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbox_ВидЗаготовки, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label12, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtbox_Sqrl, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtbox_Объем1, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtbox_Объем2, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtbox_КолвоЕлей, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblHeadertxtPines, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtbox_ОбъемЕлей, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label10, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtbox_Цена1, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label22, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel3, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label21, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.txtbox_Kozvl, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel5, 3, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 7)
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label16, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.txtbox_Z, 1, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Chbx_replay, 3, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.Label17, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbox_WinnerMode, 1, 9)
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbox_WinnerMode, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label18, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbox_OPF, 1, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label19, 2, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbox_INN, 3, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.Label20, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbox_Org, 1, 11)
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbox_Org, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.txtbox_Цена3, 1, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.Label14, 2, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.datepicker_ДатаДоговора, 3, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.Label15, 2, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.datepicker_ДатаОкончания, 3, 13)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 15
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Сведения о лоте"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Лесничество"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbox_Лесничество
        '
        Me.cmbox_Лесничество.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbox_Лесничество.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbox_Лесничество.Name = "cmbox_Лесничество"
        Me.cmbox_Лесничество.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Номер лота"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_NumLot
        '
        Me.txtbox_NumLot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_NumLot.Name = "txtbox_NumLot"
        Me.txtbox_NumLot.TabIndex = 5
        Me.txtbox_NumLot.Tag = "0"
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Цель заготовки древесины"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbox_ВидЗаготовки
        '
        Me.cmbox_ВидЗаготовки.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbox_ВидЗаготовки.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbox_ВидЗаготовки.Name = "cmbox_ВидЗаготовки"
        Me.cmbox_ВидЗаготовки.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Площадь (га)"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Sqrl
        '
        Me.txtbox_Sqrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Sqrl.Name = "txtbox_Sqrl"
        Me.txtbox_Sqrl.TabIndex = 7
        Me.txtbox_Sqrl.Tag = "1"
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Объём деловой древесины (куб.м)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Объем1
        '
        Me.txtbox_Объем1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Объем1.Name = "txtbox_Объем1"
        Me.txtbox_Объем1.TabIndex = 8
        Me.txtbox_Объем1.Tag = "2"
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Объём дровяной древесины (куб.м)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Объем2
        '
        Me.txtbox_Объем2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Объем2.Name = "txtbox_Объем2"
        Me.txtbox_Объем2.TabIndex = 9
        Me.txtbox_Объем2.Tag = "2"
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Количество новогодних деревьев (шт)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_КолвоЕлей
        '
        Me.txtbox_КолвоЕлей.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_КолвоЕлей.Name = "txtbox_КолвоЕлей"
        Me.txtbox_КолвоЕлей.TabIndex = 10
        Me.txtbox_КолвоЕлей.Tag = "0"
        '
        'lblHeadertxtPines
        '
        Me.lblHeadertxtPines.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeadertxtPines.Name = "lblHeadertxtPines"
        Me.lblHeadertxtPines.Text = "Объём заготовки еловых, пихтовых, сосновых лап (т)"
        Me.lblHeadertxtPines.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_ОбъемЕлей
        '
        Me.txtbox_ОбъемЕлей.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_ОбъемЕлей.Name = "txtbox_ОбъемЕлей"
        Me.txtbox_ОбъемЕлей.TabIndex = 11
        Me.txtbox_ОбъемЕлей.Tag = "2"
        '
        'Label10
        '
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Цена по ставкам платы (тыс.руб.)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Цена1
        '
        Me.txtbox_Цена1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Цена1.Name = "txtbox_Цена1"
        Me.txtbox_Цена1.TabIndex = 12
        Me.txtbox_Цена1.Tag = "3"
        '
        'Label22
        '
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label22.Name = "Label22"
        Me.Label22.Text = "Коэффициенты 1, 2, 3, 4"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 8
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label23, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txtbox_Kozvl1, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label24, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txtbox_Kozvl2, 3, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label25, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txtbox_Kozvl3, 5, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label26, 6, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txtbox_Kozvl4, 7, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'Label23
        '
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label23.Name = "Label23"
        Me.Label23.Text = "1"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Kozvl1
        '
        Me.txtbox_Kozvl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Kozvl1.Name = "txtbox_Kozvl1"
        Me.txtbox_Kozvl1.TabIndex = 13
        Me.txtbox_Kozvl1.Tag = "5"
        '
        'Label24
        '
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label24.Name = "Label24"
        Me.Label24.Text = "2"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Kozvl2
        '
        Me.txtbox_Kozvl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Kozvl2.Name = "txtbox_Kozvl2"
        Me.txtbox_Kozvl2.TabIndex = 14
        Me.txtbox_Kozvl2.Tag = "5"
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label25.Name = "Label25"
        Me.Label25.Text = "3"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Kozvl3
        '
        Me.txtbox_Kozvl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Kozvl3.Name = "txtbox_Kozvl3"
        Me.txtbox_Kozvl3.TabIndex = 15
        Me.txtbox_Kozvl3.Tag = "5"
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label26.Name = "Label26"
        Me.Label26.Text = "4"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Kozvl4
        '
        Me.txtbox_Kozvl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Kozvl4.Name = "txtbox_Kozvl4"
        Me.txtbox_Kozvl4.TabIndex = 16
        Me.txtbox_Kozvl4.Tag = "5"
        '
        'Label21
        '
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Итоговый коэффициент"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Kozvl
        '
        Me.txtbox_Kozvl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Kozvl.Name = "txtbox_Kozvl"
        Me.txtbox_Kozvl.TabIndex = 17
        Me.txtbox_Kozvl.Tag = "5"
        Me.txtbox_Kozvl.ReadOnly = True
        '
        'Label11
        '
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Начальная цена (тыс.руб.)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.txtbox_Цена2, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.btn_НачальнаяЦена, 1, 0)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'txtbox_Цена2
        '
        Me.txtbox_Цена2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Цена2.Name = "txtbox_Цена2"
        Me.txtbox_Цена2.TabIndex = 18
        Me.txtbox_Цена2.Tag = "3"
        '
        'btn_НачальнаяЦена
        '
        Me.btn_НачальнаяЦена.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn_НачальнаяЦена.Name = "btn_НачальнаяЦена"
        Me.btn_НачальнаяЦена.TabIndex = 19
        Me.btn_НачальнаяЦена.Text = "Ввести цену"
        Me.btn_НачальнаяЦена.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Сведения о договоре"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Количество заявителей"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Z
        '
        Me.txtbox_Z.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Z.Name = "txtbox_Z"
        Me.txtbox_Z.TabIndex = 20
        Me.txtbox_Z.Tag = "0"
        '
        'Chbx_replay
        '
        Me.Chbx_replay.AutoSize = True
        Me.Chbx_replay.Name = "Chbx_replay"
        Me.Chbx_replay.TabIndex = 21
        Me.Chbx_replay.Text = "Повторный аукцион"
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Особенность заключения договора"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbox_WinnerMode
        '
        Me.cmbox_WinnerMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbox_WinnerMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbox_WinnerMode.Name = "cmbox_WinnerMode"
        Me.cmbox_WinnerMode.TabIndex = 22
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "ОПФ"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbox_OPF
        '
        Me.cmbox_OPF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbox_OPF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbox_OPF.Name = "cmbox_OPF"
        Me.cmbox_OPF.TabIndex = 23
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "ИНН"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbox_INN
        '
        Me.cmbox_INN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbox_INN.Name = "cmbox_INN"
        Me.cmbox_INN.TabIndex = 24
        '
        'Label20
        '
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Организация"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbox_Org
        '
        Me.cmbox_Org.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbox_Org.Name = "cmbox_Org"
        Me.cmbox_Org.TabIndex = 25
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Цена по итогам аукциона (тыс.руб.)"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Цена3
        '
        Me.txtbox_Цена3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Цена3.Name = "txtbox_Цена3"
        Me.txtbox_Цена3.TabIndex = 26
        Me.txtbox_Цена3.Tag = "4"
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Дата заключения договора"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'datepicker_ДатаДоговора
        '
        Me.datepicker_ДатаДоговора.Dock = System.Windows.Forms.DockStyle.Fill
        Me.datepicker_ДатаДоговора.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.datepicker_ДатаДоговора.CustomFormat = "dd.MM.yyyy"
        Me.datepicker_ДатаДоговора.Name = "datepicker_ДатаДоговора"
        Me.datepicker_ДатаДоговора.TabIndex = 27
        '
        'Label15
        '
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Срок действия договора"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'datepicker_ДатаОкончания
        '
        Me.datepicker_ДатаОкончания.Dock = System.Windows.Forms.DockStyle.Fill
        Me.datepicker_ДатаОкончания.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.datepicker_ДатаОкончания.CustomFormat = "dd.MM.yyyy"
        Me.datepicker_ДатаОкончания.Name = "datepicker_ДатаОкончания"
        Me.datepicker_ДатаОкончания.TabIndex = 28
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Name = "Panel1"
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnSave.Font = New System.Drawing.Font("Arial Narrow", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(140, 30)
        Me.btnSave.TabIndex = 29
        Me.btnSave.Text = "Сохранить"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel_0_Главная
        '
        Me.TableLayoutPanel_0_Главная.ColumnCount = 3
        Me.TableLayoutPanel_0_Главная.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel_0_Главная.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_0_Главная.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel_0_Главная.Controls.Add(Me.TableLayoutPanel4, 0, 0)
        Me.TableLayoutPanel_0_Главная.SetColumnSpan(Me.TableLayoutPanel4, 3)
        Me.TableLayoutPanel_0_Главная.Controls.Add(Me.Panel_0, 1, 1)
        Me.TableLayoutPanel_0_Главная.Controls.Add(Me.Panel1, 1, 2)
        Me.TableLayoutPanel_0_Главная.Controls.Add(Me.btnSave, 1, 3)
        Me.TableLayoutPanel_0_Главная.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_0_Главная.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_0_Главная.Name = "TableLayoutPanel_0_Главная"
        Me.TableLayoutPanel_0_Главная.RowCount = 4
        Me.TableLayoutPanel_0_Главная.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel_0_Главная.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.TableLayoutPanel_0_Главная.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_0_Главная.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        '
        'frmВводЛлот
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 620)
        Me.Controls.Add(Me.TableLayoutPanel_0_Главная)
        Me.Name = "frmВводЛлот"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmВводЛлот"
        Me.TableLayoutPanel_0_Главная.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel_0.ResumeLayout(False)
        Me.TableLayoutPanel_0.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel_0_Главная As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel_0 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel_0 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents lbl_Лесничество As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtbox_NumLot As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents txtbox_Sqrl As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtbox_ДатаАукциона As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtbox_НомерАукциона As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents cmbox_Лесничество As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_Аукцион As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents datepicker_ДатаДоговора As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbox_ВидЗаготовки As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtbox_Объем2 As System.Windows.Forms.TextBox
    Friend WithEvents txtbox_Объем1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtbox_Цена1 As System.Windows.Forms.TextBox
    Friend WithEvents txtbox_Цена3 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents datepicker_ДатаОкончания As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtbox_КолвоЕлей As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblHeadertxtPines As System.Windows.Forms.Label
    Friend WithEvents txtbox_ОбъемЕлей As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtbox_Z As System.Windows.Forms.TextBox
    Friend WithEvents Chbx_replay As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmbox_WinnerMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmbox_INN As System.Windows.Forms.ComboBox
    Friend WithEvents cmbox_OPF As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtbox_Kozvl As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtbox_Kozvl4 As System.Windows.Forms.TextBox
    Friend WithEvents txtbox_Kozvl3 As System.Windows.Forms.TextBox
End Class
