<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmАукционы
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCaption = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.tlp_Аукцион = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_Дата = New System.Windows.Forms.Label()
        Me.datepicker_Дата = New System.Windows.Forms.DateTimePicker()
        Me.lbl_Номер = New System.Windows.Forms.Label()
        Me.txtbox_Номер = New System.Windows.Forms.TextBox()
        Me.btn_Добавить = New System.Windows.Forms.Button()
        Me.tlp_Договоры = New System.Windows.Forms.TableLayoutPanel()
        Me.lbl_Количество = New System.Windows.Forms.Label()
        Me.txtbox_Количество = New System.Windows.Forms.TextBox()
        Me.lbl_Площадь = New System.Windows.Forms.Label()
        Me.txtbox_Площадь = New System.Windows.Forms.TextBox()
        Me.lbl_Плата = New System.Windows.Forms.Label()
        Me.txtbox_Плата = New System.Windows.Forms.TextBox()
        Me.lbl_Объём = New System.Windows.Forms.Label()
        Me.txtbox_Объём = New System.Windows.Forms.TextBox()
        Me.lbl_ОбъёмДров = New System.Windows.Forms.Label()
        Me.txtbox_ОбъёмДров = New System.Windows.Forms.TextBox()
        Me.lbl_ПлатаСтавка = New System.Windows.Forms.Label()
        Me.txtbox_ПлатаСтавка = New System.Windows.Forms.TextBox()
        Me.btn_Сохранить = New System.Windows.Forms.Button()
        Me.Panel_0 = New System.Windows.Forms.Panel()
        Me.lblЛесничество = New System.Windows.Forms.ToolStripLabel()
        Me.cmb_Лесничество = New System.Windows.Forms.ToolStripComboBox()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Объединить = New System.Windows.Forms.ToolStripButton()
        Me.bdNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.dtGrid = New System.Windows.Forms.DataGridView()
        Me.TableLayoutPanel_0_Главная = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.tlp_Аукцион.SuspendLayout()
        Me.tlp_Договоры.SuspendLayout()
        Me.Panel_0.SuspendLayout()
        Me.bdNavigator.SuspendLayout()
        Me.TableLayoutPanel_0_Главная.SuspendLayout()
        CType(Me.dtGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.lblCaption, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btn_Close, 1, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.BackColor = System.Drawing.Color.Gray
        '
        'lblCaption
        '
        Me.lblCaption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCaption.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblCaption.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Text = "Аукционы"
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        'tlp_Аукцион
        '
        Me.tlp_Аукцион.ColumnCount = 6
        Me.tlp_Аукцион.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tlp_Аукцион.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.tlp_Аукцион.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tlp_Аукцион.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.tlp_Аукцион.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 190.0!))
        Me.tlp_Аукцион.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlp_Аукцион.Controls.Add(Me.lbl_Дата, 0, 0)
        Me.tlp_Аукцион.Controls.Add(Me.datepicker_Дата, 1, 0)
        Me.tlp_Аукцион.Controls.Add(Me.lbl_Номер, 2, 0)
        Me.tlp_Аукцион.Controls.Add(Me.txtbox_Номер, 3, 0)
        Me.tlp_Аукцион.Controls.Add(Me.btn_Добавить, 4, 0)
        Me.tlp_Аукцион.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_Аукцион.Margin = New System.Windows.Forms.Padding(0)
        Me.tlp_Аукцион.Name = "tlp_Аукцион"
        Me.tlp_Аукцион.RowCount = 2
        Me.tlp_Аукцион.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlp_Аукцион.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'lbl_Дата
        '
        Me.lbl_Дата.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Дата.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lbl_Дата.Name = "lbl_Дата"
        Me.lbl_Дата.Text = "Дата аукциона"
        Me.lbl_Дата.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'datepicker_Дата
        '
        Me.datepicker_Дата.Dock = System.Windows.Forms.DockStyle.Fill
        Me.datepicker_Дата.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.datepicker_Дата.CustomFormat = "dd.MM.yyyy"
        Me.datepicker_Дата.Name = "datepicker_Дата"
        Me.datepicker_Дата.TabIndex = 2
        '
        'lbl_Номер
        '
        Me.lbl_Номер.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Номер.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lbl_Номер.Name = "lbl_Номер"
        Me.lbl_Номер.Text = "Номер аукциона"
        Me.lbl_Номер.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Номер
        '
        Me.txtbox_Номер.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Номер.Name = "txtbox_Номер"
        Me.txtbox_Номер.TabIndex = 3
        '
        'btn_Добавить
        '
        Me.btn_Добавить.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn_Добавить.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_Добавить.ForeColor = System.Drawing.Color.Maroon
        Me.btn_Добавить.Name = "btn_Добавить"
        Me.btn_Добавить.TabIndex = 4
        Me.btn_Добавить.Text = "Добавить аукцион"
        Me.btn_Добавить.UseVisualStyleBackColor = True
        '
        'tlp_Договоры
        '
        Me.tlp_Договоры.ColumnCount = 7
        Me.tlp_Договоры.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 190.0!))
        Me.tlp_Договоры.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlp_Договоры.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 190.0!))
        Me.tlp_Договоры.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlp_Договоры.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 190.0!))
        Me.tlp_Договоры.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlp_Договоры.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tlp_Договоры.Controls.Add(Me.lbl_Количество, 0, 0)
        Me.tlp_Договоры.Controls.Add(Me.txtbox_Количество, 1, 0)
        Me.tlp_Договоры.Controls.Add(Me.lbl_Площадь, 2, 0)
        Me.tlp_Договоры.Controls.Add(Me.txtbox_Площадь, 3, 0)
        Me.tlp_Договоры.Controls.Add(Me.lbl_Плата, 4, 0)
        Me.tlp_Договоры.Controls.Add(Me.txtbox_Плата, 5, 0)
        Me.tlp_Договоры.Controls.Add(Me.btn_Сохранить, 6, 0)
        Me.tlp_Договоры.Controls.Add(Me.lbl_Объём, 0, 1)
        Me.tlp_Договоры.Controls.Add(Me.txtbox_Объём, 1, 1)
        Me.tlp_Договоры.Controls.Add(Me.lbl_ОбъёмДров, 2, 1)
        Me.tlp_Договоры.Controls.Add(Me.txtbox_ОбъёмДров, 3, 1)
        Me.tlp_Договоры.Controls.Add(Me.lbl_ПлатаСтавка, 4, 1)
        Me.tlp_Договоры.Controls.Add(Me.txtbox_ПлатаСтавка, 5, 1)
        Me.tlp_Договоры.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlp_Договоры.Margin = New System.Windows.Forms.Padding(0)
        Me.tlp_Договоры.Name = "tlp_Договоры"
        Me.tlp_Договоры.RowCount = 3
        Me.tlp_Договоры.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlp_Договоры.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tlp_Договоры.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'lbl_Количество
        '
        Me.lbl_Количество.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Количество.Name = "lbl_Количество"
        Me.lbl_Количество.Text = "Количество договоров (шт)"
        Me.lbl_Количество.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Количество
        '
        Me.txtbox_Количество.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Количество.Name = "txtbox_Количество"
        Me.txtbox_Количество.TabIndex = 5
        '
        'lbl_Площадь
        '
        Me.lbl_Площадь.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Площадь.Name = "lbl_Площадь"
        Me.lbl_Площадь.Text = "Площадь (га)"
        Me.lbl_Площадь.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Площадь
        '
        Me.txtbox_Площадь.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Площадь.Name = "txtbox_Площадь"
        Me.txtbox_Площадь.TabIndex = 6
        '
        'lbl_Плата
        '
        Me.lbl_Плата.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Плата.Name = "lbl_Плата"
        Me.lbl_Плата.Text = "Плата по договорам (тыс.руб.)"
        Me.lbl_Плата.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Плата
        '
        Me.txtbox_Плата.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Плата.Name = "txtbox_Плата"
        Me.txtbox_Плата.TabIndex = 7
        '
        'lbl_Объём
        '
        Me.lbl_Объём.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Объём.Name = "lbl_Объём"
        Me.lbl_Объём.Text = "Объём деловой (куб.м)"
        Me.lbl_Объём.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_Объём
        '
        Me.txtbox_Объём.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_Объём.Name = "txtbox_Объём"
        Me.txtbox_Объём.TabIndex = 8
        '
        'lbl_ОбъёмДров
        '
        Me.lbl_ОбъёмДров.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_ОбъёмДров.Name = "lbl_ОбъёмДров"
        Me.lbl_ОбъёмДров.Text = "Объём дровяной (куб.м)"
        Me.lbl_ОбъёмДров.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_ОбъёмДров
        '
        Me.txtbox_ОбъёмДров.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_ОбъёмДров.Name = "txtbox_ОбъёмДров"
        Me.txtbox_ОбъёмДров.TabIndex = 9
        '
        'lbl_ПлатаСтавка
        '
        Me.lbl_ПлатаСтавка.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_ПлатаСтавка.Name = "lbl_ПлатаСтавка"
        Me.lbl_ПлатаСтавка.Text = "Плата по ставкам (тыс.руб.)"
        Me.lbl_ПлатаСтавка.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtbox_ПлатаСтавка
        '
        Me.txtbox_ПлатаСтавка.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtbox_ПлатаСтавка.Name = "txtbox_ПлатаСтавка"
        Me.txtbox_ПлатаСтавка.TabIndex = 10
        '
        'btn_Сохранить
        '
        Me.btn_Сохранить.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn_Сохранить.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_Сохранить.ForeColor = System.Drawing.Color.Maroon
        Me.btn_Сохранить.Name = "btn_Сохранить"
        Me.btn_Сохранить.TabIndex = 11
        Me.btn_Сохранить.Text = "Сохранить"
        Me.btn_Сохранить.UseVisualStyleBackColor = True
        '
        'Panel_0
        '
        Me.Panel_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_0.Controls.Add(Me.tlp_Аукцион)
        Me.Panel_0.Controls.Add(Me.tlp_Договоры)
        Me.Panel_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_0.Name = "Panel_0"
        '
        'lblЛесничество
        '
        Me.lblЛесничество.Name = "lblЛесничество"
        Me.lblЛесничество.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblЛесничество.Text = "Лесничество:"
        '
        'cmb_Лесничество
        '
        Me.cmb_Лесничество.Name = "cmb_Лесничество"
        Me.cmb_Лесничество.AutoSize = False
        Me.cmb_Лесничество.Size = New System.Drawing.Size(230, 23)
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 23)
        Me.BindingNavigatorPositionItem.Text = "0"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Text = "для {0}"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        '
        'btn_Объединить
        '
        Me.btn_Объединить.Name = "btn_Объединить"
        Me.btn_Объединить.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.btn_Объединить.ForeColor = System.Drawing.Color.Maroon
        Me.btn_Объединить.Text = "Объединить отмеченные аукционы"
        '
        'bdNavigator
        '
        Me.bdNavigator.AddNewItem = Nothing
        Me.bdNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.bdNavigator.DeleteItem = Nothing
        Me.bdNavigator.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bdNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblЛесничество, Me.cmb_Лесничество, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.btn_Объединить})
        Me.bdNavigator.MoveFirstItem = Nothing
        Me.bdNavigator.MoveLastItem = Nothing
        Me.bdNavigator.MoveNextItem = Nothing
        Me.bdNavigator.MovePreviousItem = Nothing
        Me.bdNavigator.Name = "bdNavigator"
        Me.bdNavigator.PositionItem = Me.BindingNavigatorPositionItem
        '
        'dtGrid
        '
        Me.dtGrid.AllowUserToAddRows = False
        Me.dtGrid.AllowUserToDeleteRows = False
        Me.dtGrid.AlternatingRowsDefaultCellStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dtGrid.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.DimGray
        Me.dtGrid.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.dtGrid.ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.Color.LightGray
        Me.dtGrid.ColumnHeadersDefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dtGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dtGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtGrid.EnableHeadersVisualStyles = False
        Me.dtGrid.MultiSelect = False
        Me.dtGrid.Name = "dtGrid"
        Me.dtGrid.RowHeadersWidth = 22
        Me.dtGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dtGrid.TabIndex = 2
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
        Me.TableLayoutPanel_0_Главная.Controls.Add(Me.bdNavigator, 1, 2)
        Me.TableLayoutPanel_0_Главная.Controls.Add(Me.dtGrid, 1, 3)
        Me.TableLayoutPanel_0_Главная.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel_0_Главная.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel_0_Главная.Name = "TableLayoutPanel_0_Главная"
        Me.TableLayoutPanel_0_Главная.RowCount = 5
        Me.TableLayoutPanel_0_Главная.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TableLayoutPanel_0_Главная.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel_0_Главная.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel_0_Главная.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel_0_Главная.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        '
        'frmАукционы
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1204, 673)
        Me.Controls.Add(Me.TableLayoutPanel_0_Главная)
        Me.Name = "frmАукционы"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmАукционы"
        CType(Me.dtGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel_0_Главная.ResumeLayout(False)
        Me.bdNavigator.ResumeLayout(False)
        Me.Panel_0.ResumeLayout(False)
        Me.tlp_Договоры.ResumeLayout(False)
        Me.tlp_Аукцион.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents tlp_Аукцион As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_Дата As System.Windows.Forms.Label
    Friend WithEvents datepicker_Дата As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_Номер As System.Windows.Forms.Label
    Friend WithEvents txtbox_Номер As System.Windows.Forms.TextBox
    Friend WithEvents btn_Добавить As System.Windows.Forms.Button
    Friend WithEvents tlp_Договоры As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_Количество As System.Windows.Forms.Label
    Friend WithEvents txtbox_Количество As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Площадь As System.Windows.Forms.Label
    Friend WithEvents txtbox_Площадь As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Плата As System.Windows.Forms.Label
    Friend WithEvents txtbox_Плата As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Объём As System.Windows.Forms.Label
    Friend WithEvents txtbox_Объём As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ОбъёмДров As System.Windows.Forms.Label
    Friend WithEvents txtbox_ОбъёмДров As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ПлатаСтавка As System.Windows.Forms.Label
    Friend WithEvents txtbox_ПлатаСтавка As System.Windows.Forms.TextBox
    Friend WithEvents btn_Сохранить As System.Windows.Forms.Button
    Friend WithEvents Panel_0 As System.Windows.Forms.Panel
    Friend WithEvents lblЛесничество As System.Windows.Forms.ToolStripLabel
    Friend WithEvents cmb_Лесничество As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Объединить As System.Windows.Forms.ToolStripButton
    Friend WithEvents bdNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents dtGrid As System.Windows.Forms.DataGridView
    Friend WithEvents TableLayoutPanel_0_Главная As System.Windows.Forms.TableLayoutPanel
End Class
