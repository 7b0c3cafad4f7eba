<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmГлавная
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
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmГлавная))
        Me.tablpanel_0_Main = New System.Windows.Forms.TableLayoutPanel()
        Me.tablpanel_0_Заговолок = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblCaptionApp = New System.Windows.Forms.Label()
        Me.lblNameApp = New System.Windows.Forms.Label()
        Me.lbl_InfoTech = New System.Windows.Forms.Label()
        Me.btn_ОбновлениеСлОрганизации = New System.Windows.Forms.Button()
        Me.panel_0_Настройка = New System.Windows.Forms.Panel()
        Me.tblayoyt_0_Настройка_Общ = New System.Windows.Forms.TableLayoutPanel()
        Me.panel_0_Год = New System.Windows.Forms.Panel()
        Me.panel_tblayout_0_Год = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbox_ГодR = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btn_SaveYear = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.panel_0_Период = New System.Windows.Forms.Panel()
        Me.panel_tblayout_0_Период = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbox_ПериодR = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_SavePeriodR = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tablpanel_1_Субъект = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbox_Субъект = New System.Windows.Forms.ComboBox()
        Me.cmbox_Лесничество = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_SaveSettings = New System.Windows.Forms.Button()
        Me.panel_1_Ведение = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel9 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btn_Договоры2 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_ВыходныеДокументы = New System.Windows.Forms.Button()
        Me.btn_OpenFolderDocuments = New System.Windows.Forms.Button()
        Me.panel_1_Лесополь_Вед = New System.Windows.Forms.Panel()
        Me.tblayout_1_Лесополь = New System.Windows.Forms.TableLayoutPanel()
        Me.btn_Контроль = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.panel_1_Договоры_Вед = New System.Windows.Forms.Panel()
        Me.tblayout_1_Договоры = New System.Windows.Forms.TableLayoutPanel()
        Me.btn_Договоры1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.panel_2_ОбменДанными = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel10 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_Импорт = New System.Windows.Forms.Button()
        Me.btn_OpenFolderExport = New System.Windows.Forms.Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel11 = New System.Windows.Forms.TableLayoutPanel()
        Me.btn_Экспорт = New System.Windows.Forms.Button()
        Me.btn_OpenFolderImport = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btn_Close = New System.Windows.Forms.Button()
        Me.tablpanel_0_Main.SuspendLayout()
        Me.tablpanel_0_Заговолок.SuspendLayout()
        Me.panel_0_Настройка.SuspendLayout()
        Me.tblayoyt_0_Настройка_Общ.SuspendLayout()
        Me.panel_0_Год.SuspendLayout()
        Me.panel_tblayout_0_Год.SuspendLayout()
        Me.panel_0_Период.SuspendLayout()
        Me.panel_tblayout_0_Период.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tablpanel_1_Субъект.SuspendLayout()
        Me.panel_1_Ведение.SuspendLayout()
        Me.TableLayoutPanel9.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.panel_1_Лесополь_Вед.SuspendLayout()
        Me.tblayout_1_Лесополь.SuspendLayout()
        Me.panel_1_Договоры_Вед.SuspendLayout()
        Me.tblayout_1_Договоры.SuspendLayout()
        Me.panel_2_ОбменДанными.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TableLayoutPanel10.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.TableLayoutPanel11.SuspendLayout()
        Me.SuspendLayout()
        '
        'tablpanel_0_Main
        '
        Me.tablpanel_0_Main.BackColor = System.Drawing.SystemColors.Control
        Me.tablpanel_0_Main.ColumnCount = 6
        Me.tablpanel_0_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tablpanel_0_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00004!))
        Me.tablpanel_0_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00004!))
        Me.tablpanel_0_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.99996!))
        Me.tablpanel_0_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.99996!))
        Me.tablpanel_0_Main.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 84.0!))
        Me.tablpanel_0_Main.Controls.Add(Me.tablpanel_0_Заговолок, 0, 0)
        Me.tablpanel_0_Main.Controls.Add(Me.lbl_InfoTech, 1, 8)
        Me.tablpanel_0_Main.Controls.Add(Me.btn_ОбновлениеСлОрганизации, 0, 8)
        Me.tablpanel_0_Main.Controls.Add(Me.panel_0_Настройка, 1, 2)
        Me.tablpanel_0_Main.Controls.Add(Me.panel_1_Ведение, 1, 4)
        Me.tablpanel_0_Main.Controls.Add(Me.panel_2_ОбменДанными, 1, 6)
        Me.tablpanel_0_Main.Controls.Add(Me.btn_Close, 4, 8)
        Me.tablpanel_0_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tablpanel_0_Main.Location = New System.Drawing.Point(0, 0)
        Me.tablpanel_0_Main.Margin = New System.Windows.Forms.Padding(0)
        Me.tablpanel_0_Main.Name = "tablpanel_0_Main"
        Me.tablpanel_0_Main.RowCount = 9
        Me.tablpanel_0_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 113.0!))
        Me.tablpanel_0_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tablpanel_0_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tablpanel_0_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tablpanel_0_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tablpanel_0_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tablpanel_0_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tablpanel_0_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.tablpanel_0_Main.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.tablpanel_0_Main.Size = New System.Drawing.Size(1204, 673)
        Me.tablpanel_0_Main.TabIndex = 0
        '
        'tablpanel_0_Заговолок
        '
        Me.tablpanel_0_Заговолок.BackColor = System.Drawing.Color.Gray
        Me.tablpanel_0_Заговолок.ColumnCount = 1
        Me.tablpanel_0_Main.SetColumnSpan(Me.tablpanel_0_Заговолок, 6)
        Me.tablpanel_0_Заговолок.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tablpanel_0_Заговолок.Controls.Add(Me.Label5, 0, 0)
        Me.tablpanel_0_Заговолок.Controls.Add(Me.lblCaptionApp, 0, 2)
        Me.tablpanel_0_Заговолок.Controls.Add(Me.lblNameApp, 0, 1)
        Me.tablpanel_0_Заговолок.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tablpanel_0_Заговолок.Location = New System.Drawing.Point(0, 0)
        Me.tablpanel_0_Заговолок.Margin = New System.Windows.Forms.Padding(0)
        Me.tablpanel_0_Заговолок.Name = "tablpanel_0_Заговолок"
        Me.tablpanel_0_Заговолок.RowCount = 3
        Me.tablpanel_0_Заговолок.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.tablpanel_0_Заговолок.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tablpanel_0_Заговолок.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.tablpanel_0_Заговолок.Size = New System.Drawing.Size(1204, 113)
        Me.tablpanel_0_Заговолок.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(1198, 34)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Отчет об осуществлении переданных полномочий в области лесных отношений, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "утвержден приказом Минприроды Ро" & _
    "ссии от 18.06.2024 № 385" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCaptionApp
        '
        Me.lblCaptionApp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCaptionApp.AutoSize = True
        Me.lblCaptionApp.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblCaptionApp.ForeColor = System.Drawing.Color.Black
        Me.lblCaptionApp.Location = New System.Drawing.Point(3, 90)
        Me.lblCaptionApp.Name = "lblCaptionApp"
        Me.lblCaptionApp.Size = New System.Drawing.Size(1198, 23)
        Me.lblCaptionApp.TabIndex = 0
        Me.lblCaptionApp.Text = """Сведения об аукционах по продаже права на заключение договора аренды лесного учас" & _
    "тка"""
        Me.lblCaptionApp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNameApp
        '
        Me.lblNameApp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNameApp.AutoSize = True
        Me.lblNameApp.Font = New System.Drawing.Font("Tahoma", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblNameApp.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.lblNameApp.Location = New System.Drawing.Point(3, 34)
        Me.lblNameApp.Name = "lblNameApp"
        Me.lblNameApp.Size = New System.Drawing.Size(1198, 56)
        Me.lblNameApp.TabIndex = 0
        Me.lblNameApp.Text = "13-ОИП Таблицы 2 и 3"
        Me.lblNameApp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_InfoTech
        '
        Me.lbl_InfoTech.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_InfoTech.AutoSize = True
        Me.tablpanel_0_Main.SetColumnSpan(Me.lbl_InfoTech, 2)
        Me.lbl_InfoTech.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lbl_InfoTech.Location = New System.Drawing.Point(23, 617)
        Me.lbl_InfoTech.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.lbl_InfoTech.Name = "lbl_InfoTech"
        Me.lbl_InfoTech.Size = New System.Drawing.Size(544, 53)
        Me.lbl_InfoTech.TabIndex = 6
        Me.lbl_InfoTech.Text = "© ФГБУ «Brinevik», 2016 (версия XXX) " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lbl_InfoTech.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_ОбновлениеСлОрганизации
        '
        Me.btn_ОбновлениеСлОрганизации.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_ОбновлениеСлОрганизации.Location = New System.Drawing.Point(3, 614)
        Me.btn_ОбновлениеСлОрганизации.Name = "btn_ОбновлениеСлОрганизации"
        Me.btn_ОбновлениеСлОрганизации.Size = New System.Drawing.Size(14, 1)
        Me.btn_ОбновлениеСлОрганизации.TabIndex = 2
        Me.btn_ОбновлениеСлОрганизации.Text = "Обновление словарей организаций"
        Me.btn_ОбновлениеСлОрганизации.UseVisualStyleBackColor = True
        Me.btn_ОбновлениеСлОрганизации.Visible = False
        '
        'panel_0_Настройка
        '
        Me.panel_0_Настройка.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panel_0_Настройка.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tablpanel_0_Main.SetColumnSpan(Me.panel_0_Настройка, 4)
        Me.panel_0_Настройка.Controls.Add(Me.tblayoyt_0_Настройка_Общ)
        Me.panel_0_Настройка.Location = New System.Drawing.Point(20, 128)
        Me.panel_0_Настройка.Margin = New System.Windows.Forms.Padding(0)
        Me.panel_0_Настройка.Name = "panel_0_Настройка"
        Me.panel_0_Настройка.Size = New System.Drawing.Size(1098, 146)
        Me.panel_0_Настройка.TabIndex = 8
        '
        'tblayoyt_0_Настройка_Общ
        '
        Me.tblayoyt_0_Настройка_Общ.ColumnCount = 3
        Me.tblayoyt_0_Настройка_Общ.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblayoyt_0_Настройка_Общ.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.0!))
        Me.tblayoyt_0_Настройка_Общ.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.0!))
        Me.tblayoyt_0_Настройка_Общ.Controls.Add(Me.panel_0_Год, 2, 1)
        Me.tblayoyt_0_Настройка_Общ.Controls.Add(Me.Label28, 0, 0)
        Me.tblayoyt_0_Настройка_Общ.Controls.Add(Me.panel_0_Период, 1, 1)
        Me.tblayoyt_0_Настройка_Общ.Controls.Add(Me.Panel1, 0, 1)
        Me.tblayoyt_0_Настройка_Общ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblayoyt_0_Настройка_Общ.Location = New System.Drawing.Point(0, 0)
        Me.tblayoyt_0_Настройка_Общ.Name = "tblayoyt_0_Настройка_Общ"
        Me.tblayoyt_0_Настройка_Общ.RowCount = 2
        Me.tblayoyt_0_Настройка_Общ.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tblayoyt_0_Настройка_Общ.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblayoyt_0_Настройка_Общ.Size = New System.Drawing.Size(1096, 144)
        Me.tblayoyt_0_Настройка_Общ.TabIndex = 0
        '
        'panel_0_Год
        '
        Me.panel_0_Год.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panel_0_Год.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panel_0_Год.Controls.Add(Me.panel_tblayout_0_Год)
        Me.panel_0_Год.Location = New System.Drawing.Point(863, 36)
        Me.panel_0_Год.Margin = New System.Windows.Forms.Padding(9)
        Me.panel_0_Год.Name = "panel_0_Год"
        Me.panel_0_Год.Size = New System.Drawing.Size(224, 99)
        Me.panel_0_Год.TabIndex = 4
        '
        'panel_tblayout_0_Год
        '
        Me.panel_tblayout_0_Год.ColumnCount = 3
        Me.panel_tblayout_0_Год.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 39.0!))
        Me.panel_tblayout_0_Год.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panel_tblayout_0_Год.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 116.0!))
        Me.panel_tblayout_0_Год.Controls.Add(Me.cmbox_ГодR, 1, 0)
        Me.panel_tblayout_0_Год.Controls.Add(Me.Label11, 0, 0)
        Me.panel_tblayout_0_Год.Controls.Add(Me.btn_SaveYear, 2, 0)
        Me.panel_tblayout_0_Год.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel_tblayout_0_Год.Location = New System.Drawing.Point(0, 0)
        Me.panel_tblayout_0_Год.Name = "panel_tblayout_0_Год"
        Me.panel_tblayout_0_Год.RowCount = 1
        Me.panel_tblayout_0_Год.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panel_tblayout_0_Год.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 97.0!))
        Me.panel_tblayout_0_Год.Size = New System.Drawing.Size(222, 97)
        Me.panel_tblayout_0_Год.TabIndex = 0
        '
        'cmbox_ГодR
        '
        Me.cmbox_ГодR.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbox_ГодR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbox_ГодR.FormattingEnabled = True
        Me.cmbox_ГодR.Location = New System.Drawing.Point(42, 36)
        Me.cmbox_ГодR.Name = "cmbox_ГодR"
        Me.cmbox_ГодR.Size = New System.Drawing.Size(61, 24)
        Me.cmbox_ГодR.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 97)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Год"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_SaveYear
        '
        Me.btn_SaveYear.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_SaveYear.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_SaveYear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_SaveYear.Location = New System.Drawing.Point(109, 31)
        Me.btn_SaveYear.Name = "btn_SaveYear"
        Me.btn_SaveYear.Size = New System.Drawing.Size(110, 34)
        Me.btn_SaveYear.TabIndex = 2
        Me.btn_SaveYear.Text = "Подтвердить"
        Me.btn_SaveYear.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.DarkGray
        Me.tblayoyt_0_Настройка_Общ.SetColumnSpan(Me.Label28, 3)
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(0, 0)
        Me.Label28.Margin = New System.Windows.Forms.Padding(0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(1096, 27)
        Me.Label28.TabIndex = 5
        Me.Label28.Text = "НАСТРОЙКА"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panel_0_Период
        '
        Me.panel_0_Период.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panel_0_Период.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panel_0_Период.Controls.Add(Me.panel_tblayout_0_Период)
        Me.panel_0_Период.Location = New System.Drawing.Point(557, 36)
        Me.panel_0_Период.Margin = New System.Windows.Forms.Padding(9)
        Me.panel_0_Период.Name = "panel_0_Период"
        Me.panel_0_Период.Size = New System.Drawing.Size(288, 99)
        Me.panel_0_Период.TabIndex = 4
        '
        'panel_tblayout_0_Период
        '
        Me.panel_tblayout_0_Период.ColumnCount = 3
        Me.panel_tblayout_0_Период.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.panel_tblayout_0_Период.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panel_tblayout_0_Период.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.panel_tblayout_0_Период.Controls.Add(Me.cmbox_ПериодR, 1, 0)
        Me.panel_tblayout_0_Период.Controls.Add(Me.Label9, 0, 0)
        Me.panel_tblayout_0_Период.Controls.Add(Me.btn_SavePeriodR, 2, 0)
        Me.panel_tblayout_0_Период.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel_tblayout_0_Период.Location = New System.Drawing.Point(0, 0)
        Me.panel_tblayout_0_Период.Name = "panel_tblayout_0_Период"
        Me.panel_tblayout_0_Период.RowCount = 1
        Me.panel_tblayout_0_Период.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panel_tblayout_0_Период.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 97.0!))
        Me.panel_tblayout_0_Период.Size = New System.Drawing.Size(286, 97)
        Me.panel_tblayout_0_Период.TabIndex = 0
        '
        'cmbox_ПериодR
        '
        Me.cmbox_ПериодR.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbox_ПериодR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbox_ПериодR.FormattingEnabled = True
        Me.cmbox_ПериодR.Location = New System.Drawing.Point(73, 38)
        Me.cmbox_ПериодR.Name = "cmbox_ПериодR"
        Me.cmbox_ПериодR.Size = New System.Drawing.Size(90, 24)
        Me.cmbox_ПериодR.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(3, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 97)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Период"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_SavePeriodR
        '
        Me.btn_SavePeriodR.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_SavePeriodR.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_SavePeriodR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_SavePeriodR.Location = New System.Drawing.Point(169, 31)
        Me.btn_SavePeriodR.Name = "btn_SavePeriodR"
        Me.btn_SavePeriodR.Size = New System.Drawing.Size(114, 34)
        Me.btn_SavePeriodR.TabIndex = 2
        Me.btn_SavePeriodR.Text = "Подтвердить"
        Me.btn_SavePeriodR.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.tablpanel_1_Субъект)
        Me.Panel1.Location = New System.Drawing.Point(9, 36)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(9)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(530, 99)
        Me.Panel1.TabIndex = 4
        '
        'tablpanel_1_Субъект
        '
        Me.tablpanel_1_Субъект.ColumnCount = 3
        Me.tablpanel_1_Субъект.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.tablpanel_1_Субъект.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tablpanel_1_Субъект.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.tablpanel_1_Субъект.Controls.Add(Me.cmbox_Субъект, 1, 0)
        Me.tablpanel_1_Субъект.Controls.Add(Me.cmbox_Лесничество, 1, 1)
        Me.tablpanel_1_Субъект.Controls.Add(Me.Label1, 0, 0)
        Me.tablpanel_1_Субъект.Controls.Add(Me.Label2, 0, 1)
        Me.tablpanel_1_Субъект.Controls.Add(Me.btn_SaveSettings, 2, 0)
        Me.tablpanel_1_Субъект.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tablpanel_1_Субъект.Location = New System.Drawing.Point(0, 0)
        Me.tablpanel_1_Субъект.Name = "tablpanel_1_Субъект"
        Me.tablpanel_1_Субъект.RowCount = 2
        Me.tablpanel_1_Субъект.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 49.99999!))
        Me.tablpanel_1_Субъект.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tablpanel_1_Субъект.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tablpanel_1_Субъект.Size = New System.Drawing.Size(528, 97)
        Me.tablpanel_1_Субъект.TabIndex = 0
        '
        'cmbox_Субъект
        '
        Me.cmbox_Субъект.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbox_Субъект.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbox_Субъект.FormattingEnabled = True
        Me.cmbox_Субъект.Location = New System.Drawing.Point(103, 13)
        Me.cmbox_Субъект.Name = "cmbox_Субъект"
        Me.cmbox_Субъект.Size = New System.Drawing.Size(302, 24)
        Me.cmbox_Субъект.TabIndex = 0
        '
        'cmbox_Лесничество
        '
        Me.cmbox_Лесничество.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbox_Лесничество.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbox_Лесничество.FormattingEnabled = True
        Me.cmbox_Лесничество.Location = New System.Drawing.Point(103, 62)
        Me.cmbox_Лесничество.Name = "cmbox_Лесничество"
        Me.cmbox_Лесничество.Size = New System.Drawing.Size(302, 24)
        Me.cmbox_Лесничество.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 48)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Субъект РФ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 49)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Лесничество"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_SaveSettings
        '
        Me.btn_SaveSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_SaveSettings.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_SaveSettings.Location = New System.Drawing.Point(411, 31)
        Me.btn_SaveSettings.Name = "btn_SaveSettings"
        Me.tablpanel_1_Субъект.SetRowSpan(Me.btn_SaveSettings, 2)
        Me.btn_SaveSettings.Size = New System.Drawing.Size(114, 34)
        Me.btn_SaveSettings.TabIndex = 2
        Me.btn_SaveSettings.Text = "Изменить"
        Me.btn_SaveSettings.UseVisualStyleBackColor = True
        '
        'panel_1_Ведение
        '
        Me.panel_1_Ведение.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panel_1_Ведение.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tablpanel_0_Main.SetColumnSpan(Me.panel_1_Ведение, 4)
        Me.panel_1_Ведение.Controls.Add(Me.TableLayoutPanel9)
        Me.panel_1_Ведение.Location = New System.Drawing.Point(20, 289)
        Me.panel_1_Ведение.Margin = New System.Windows.Forms.Padding(0)
        Me.panel_1_Ведение.Name = "panel_1_Ведение"
        Me.panel_1_Ведение.Size = New System.Drawing.Size(1098, 146)
        Me.panel_1_Ведение.TabIndex = 8
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.ColumnCount = 4
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.85835!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.85835!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.08457!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 22.19873!))
        Me.TableLayoutPanel9.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.Label12, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.Panel6, 3, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.panel_1_Лесополь_Вед, 2, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.panel_1_Договоры_Вед, 0, 1)
        Me.TableLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.RowCount = 2
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(1096, 144)
        Me.TableLayoutPanel9.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel2.Location = New System.Drawing.Point(325, 36)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(9)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(298, 99)
        Me.Panel2.TabIndex = 6
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btn_Договоры2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(296, 97)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btn_Договоры2
        '
        Me.btn_Договоры2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btn_Договоры2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_Договоры2.Location = New System.Drawing.Point(11, 50)
        Me.btn_Договоры2.Name = "btn_Договоры2"
        Me.btn_Договоры2.Size = New System.Drawing.Size(273, 44)
        Me.btn_Договоры2.TabIndex = 2
        Me.btn_Договоры2.Tag = "2"
        Me.btn_Договоры2.Text = "Договоры купли-продажи " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "для собственных нужд"
        Me.btn_Договоры2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label6.Location = New System.Drawing.Point(3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(290, 47)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Ведение базы данных договоров для собственных нужд"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.DarkGray
        Me.TableLayoutPanel9.SetColumnSpan(Me.Label12, 4)
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(1096, 27)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "ВЕДЕНИЕ и СЕРВИС"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.TableLayoutPanel4)
        Me.Panel6.Location = New System.Drawing.Point(861, 36)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(9)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(226, 99)
        Me.Panel6.TabIndex = 4
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 156.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.Label8, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btn_ВыходныеДокументы, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.btn_OpenFolderDocuments, 1, 1)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(224, 97)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.TableLayoutPanel4.SetColumnSpan(Me.Label8, 2)
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(218, 47)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Получение штатных аналитических отчётов по разделам"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_ВыходныеДокументы
        '
        Me.btn_ВыходныеДокументы.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btn_ВыходныеДокументы.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_ВыходныеДокументы.Location = New System.Drawing.Point(4, 50)
        Me.btn_ВыходныеДокументы.Name = "btn_ВыходныеДокументы"
        Me.btn_ВыходныеДокументы.Size = New System.Drawing.Size(147, 44)
        Me.btn_ВыходныеДокументы.TabIndex = 2
        Me.btn_ВыходныеДокументы.Text = "Экспорт в MS Excel"
        Me.btn_ВыходныеДокументы.UseVisualStyleBackColor = True
        '
        'btn_OpenFolderDocuments
        '
        Me.btn_OpenFolderDocuments.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_OpenFolderDocuments.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_OpenFolderDocuments.Location = New System.Drawing.Point(159, 52)
        Me.btn_OpenFolderDocuments.Name = "btn_OpenFolderDocuments"
        Me.btn_OpenFolderDocuments.Size = New System.Drawing.Size(62, 39)
        Me.btn_OpenFolderDocuments.TabIndex = 3
        Me.btn_OpenFolderDocuments.Tag = "2"
        Me.btn_OpenFolderDocuments.Text = "Открыть папку "
        Me.btn_OpenFolderDocuments.UseVisualStyleBackColor = True
        '
        'panel_1_Лесополь_Вед
        '
        Me.panel_1_Лесополь_Вед.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panel_1_Лесополь_Вед.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panel_1_Лесополь_Вед.Controls.Add(Me.tblayout_1_Лесополь)
        Me.panel_1_Лесополь_Вед.Location = New System.Drawing.Point(641, 36)
        Me.panel_1_Лесополь_Вед.Margin = New System.Windows.Forms.Padding(9)
        Me.panel_1_Лесополь_Вед.Name = "panel_1_Лесополь_Вед"
        Me.panel_1_Лесополь_Вед.Size = New System.Drawing.Size(202, 99)
        Me.panel_1_Лесополь_Вед.TabIndex = 4
        '
        'tblayout_1_Лесополь
        '
        Me.tblayout_1_Лесополь.ColumnCount = 1
        Me.tblayout_1_Лесополь.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblayout_1_Лесополь.Controls.Add(Me.btn_Контроль, 0, 1)
        Me.tblayout_1_Лесополь.Controls.Add(Me.Label19, 0, 0)
        Me.tblayout_1_Лесополь.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblayout_1_Лесополь.Location = New System.Drawing.Point(0, 0)
        Me.tblayout_1_Лесополь.Name = "tblayout_1_Лесополь"
        Me.tblayout_1_Лесополь.RowCount = 2
        Me.tblayout_1_Лесополь.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblayout_1_Лесополь.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tblayout_1_Лесополь.Size = New System.Drawing.Size(200, 97)
        Me.tblayout_1_Лесополь.TabIndex = 0
        '
        'btn_Контроль
        '
        Me.btn_Контроль.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btn_Контроль.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_Контроль.Location = New System.Drawing.Point(19, 50)
        Me.btn_Контроль.Name = "btn_Контроль"
        Me.btn_Контроль.Size = New System.Drawing.Size(161, 44)
        Me.btn_Контроль.TabIndex = 2
        Me.btn_Контроль.Text = "Контроль"
        Me.btn_Контроль.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label19.Location = New System.Drawing.Point(3, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(194, 47)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "Контроль введенной информации"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panel_1_Договоры_Вед
        '
        Me.panel_1_Договоры_Вед.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panel_1_Договоры_Вед.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panel_1_Договоры_Вед.Controls.Add(Me.tblayout_1_Договоры)
        Me.panel_1_Договоры_Вед.Location = New System.Drawing.Point(9, 36)
        Me.panel_1_Договоры_Вед.Margin = New System.Windows.Forms.Padding(9)
        Me.panel_1_Договоры_Вед.Name = "panel_1_Договоры_Вед"
        Me.panel_1_Договоры_Вед.Size = New System.Drawing.Size(298, 99)
        Me.panel_1_Договоры_Вед.TabIndex = 4
        '
        'tblayout_1_Договоры
        '
        Me.tblayout_1_Договоры.ColumnCount = 1
        Me.tblayout_1_Договоры.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblayout_1_Договоры.Controls.Add(Me.btn_Договоры1, 0, 1)
        Me.tblayout_1_Договоры.Controls.Add(Me.Label4, 0, 0)
        Me.tblayout_1_Договоры.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblayout_1_Договоры.Location = New System.Drawing.Point(0, 0)
        Me.tblayout_1_Договоры.Name = "tblayout_1_Договоры"
        Me.tblayout_1_Договоры.RowCount = 2
        Me.tblayout_1_Договоры.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tblayout_1_Договоры.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tblayout_1_Договоры.Size = New System.Drawing.Size(296, 97)
        Me.tblayout_1_Договоры.TabIndex = 0
        '
        'btn_Договоры1
        '
        Me.btn_Договоры1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.btn_Договоры1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_Договоры1.Location = New System.Drawing.Point(11, 50)
        Me.btn_Договоры1.Name = "btn_Договоры1"
        Me.btn_Договоры1.Size = New System.Drawing.Size(273, 44)
        Me.btn_Договоры1.TabIndex = 2
        Me.btn_Договоры1.Tag = "1"
        Me.btn_Договоры1.Text = "Договоры купли-продажи " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "на аукционах"
        Me.btn_Договоры1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(290, 47)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Ведение базы данных аукционов"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panel_2_ОбменДанными
        '
        Me.panel_2_ОбменДанными.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panel_2_ОбменДанными.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tablpanel_0_Main.SetColumnSpan(Me.panel_2_ОбменДанными, 4)
        Me.panel_2_ОбменДанными.Controls.Add(Me.TableLayoutPanel2)
        Me.panel_2_ОбменДанными.Location = New System.Drawing.Point(20, 450)
        Me.panel_2_ОбменДанными.Margin = New System.Windows.Forms.Padding(0)
        Me.panel_2_ОбменДанными.Name = "panel_2_ОбменДанными"
        Me.panel_2_ОбменДанными.Size = New System.Drawing.Size(1098, 146)
        Me.panel_2_ОбменДанными.TabIndex = 8
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label10, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel4, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel5, 1, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(1096, 144)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.DarkGray
        Me.TableLayoutPanel2.SetColumnSpan(Me.Label10, 2)
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(1096, 27)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "ОБМЕН ДАННЫМИ"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.TableLayoutPanel10)
        Me.Panel4.Location = New System.Drawing.Point(9, 36)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(9)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(530, 99)
        Me.Panel4.TabIndex = 4
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.ColumnCount = 2
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel10.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.btn_Импорт, 0, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.btn_OpenFolderExport, 1, 1)
        Me.TableLayoutPanel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.RowCount = 2
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(528, 97)
        Me.TableLayoutPanel10.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.TableLayoutPanel10.SetColumnSpan(Me.Label3, 2)
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(522, 57)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Загрузка данных из транспортных файлов"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_Импорт
        '
        Me.btn_Импорт.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_Импорт.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_Импорт.Location = New System.Drawing.Point(37, 60)
        Me.btn_Импорт.Name = "btn_Импорт"
        Me.btn_Импорт.Size = New System.Drawing.Size(190, 34)
        Me.btn_Импорт.TabIndex = 2
        Me.btn_Импорт.Text = "Импорт"
        Me.btn_Импорт.UseVisualStyleBackColor = True
        '
        'btn_OpenFolderExport
        '
        Me.btn_OpenFolderExport.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_OpenFolderExport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_OpenFolderExport.Location = New System.Drawing.Point(301, 60)
        Me.btn_OpenFolderExport.Name = "btn_OpenFolderExport"
        Me.btn_OpenFolderExport.Size = New System.Drawing.Size(190, 34)
        Me.btn_OpenFolderExport.TabIndex = 2
        Me.btn_OpenFolderExport.Tag = "1"
        Me.btn_OpenFolderExport.Text = "Открыть папку ""Загрузка"""
        Me.btn_OpenFolderExport.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.TableLayoutPanel11)
        Me.Panel5.Location = New System.Drawing.Point(557, 36)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(9)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(530, 99)
        Me.Panel5.TabIndex = 4
        '
        'TableLayoutPanel11
        '
        Me.TableLayoutPanel11.ColumnCount = 2
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 49.90758!))
        Me.TableLayoutPanel11.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.09242!))
        Me.TableLayoutPanel11.Controls.Add(Me.btn_Экспорт, 0, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.btn_OpenFolderImport, 1, 1)
        Me.TableLayoutPanel11.Controls.Add(Me.Label18, 0, 0)
        Me.TableLayoutPanel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel11.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel11.Name = "TableLayoutPanel11"
        Me.TableLayoutPanel11.RowCount = 2
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel11.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel11.Size = New System.Drawing.Size(528, 97)
        Me.TableLayoutPanel11.TabIndex = 0
        '
        'btn_Экспорт
        '
        Me.btn_Экспорт.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_Экспорт.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_Экспорт.Location = New System.Drawing.Point(36, 60)
        Me.btn_Экспорт.Name = "btn_Экспорт"
        Me.btn_Экспорт.Size = New System.Drawing.Size(190, 34)
        Me.btn_Экспорт.TabIndex = 2
        Me.btn_Экспорт.Text = "Экспорт 13 ОИП"
        Me.btn_Экспорт.UseVisualStyleBackColor = True
        '
        'btn_OpenFolderImport
        '
        Me.btn_OpenFolderImport.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btn_OpenFolderImport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_OpenFolderImport.Location = New System.Drawing.Point(300, 60)
        Me.btn_OpenFolderImport.Name = "btn_OpenFolderImport"
        Me.btn_OpenFolderImport.Size = New System.Drawing.Size(190, 34)
        Me.btn_OpenFolderImport.TabIndex = 2
        Me.btn_OpenFolderImport.Tag = "0"
        Me.btn_OpenFolderImport.Text = "Открыть папку ""АрхивыДляПересылки"""
        Me.btn_OpenFolderImport.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.AutoSize = True
        Me.TableLayoutPanel11.SetColumnSpan(Me.Label18, 2)
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label18.Location = New System.Drawing.Point(3, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(522, 57)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Сохранение информации базы данных в транспортном файле"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_Close
        '
        Me.btn_Close.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btn_Close.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btn_Close.Location = New System.Drawing.Point(896, 629)
        Me.btn_Close.Margin = New System.Windows.Forms.Padding(3, 2, 3, 6)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(169, 38)
        Me.btn_Close.TabIndex = 7
        Me.btn_Close.Text = "Выход"
        Me.btn_Close.UseVisualStyleBackColor = True
        '
        'frmГлавная
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1204, 673)
        Me.Controls.Add(Me.tablpanel_0_Main)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmГлавная"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Главная - 6-ОИП"
        Me.tablpanel_0_Main.ResumeLayout(False)
        Me.tablpanel_0_Main.PerformLayout()
        Me.tablpanel_0_Заговолок.ResumeLayout(False)
        Me.tablpanel_0_Заговолок.PerformLayout()
        Me.panel_0_Настройка.ResumeLayout(False)
        Me.tblayoyt_0_Настройка_Общ.ResumeLayout(False)
        Me.tblayoyt_0_Настройка_Общ.PerformLayout()
        Me.panel_0_Год.ResumeLayout(False)
        Me.panel_tblayout_0_Год.ResumeLayout(False)
        Me.panel_tblayout_0_Год.PerformLayout()
        Me.panel_0_Период.ResumeLayout(False)
        Me.panel_tblayout_0_Период.ResumeLayout(False)
        Me.panel_tblayout_0_Период.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.tablpanel_1_Субъект.ResumeLayout(False)
        Me.tablpanel_1_Субъект.PerformLayout()
        Me.panel_1_Ведение.ResumeLayout(False)
        Me.TableLayoutPanel9.ResumeLayout(False)
        Me.TableLayoutPanel9.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.panel_1_Лесополь_Вед.ResumeLayout(False)
        Me.tblayout_1_Лесополь.ResumeLayout(False)
        Me.tblayout_1_Лесополь.PerformLayout()
        Me.panel_1_Договоры_Вед.ResumeLayout(False)
        Me.tblayout_1_Договоры.ResumeLayout(False)
        Me.tblayout_1_Договоры.PerformLayout()
        Me.panel_2_ОбменДанными.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.TableLayoutPanel10.ResumeLayout(False)
        Me.TableLayoutPanel10.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.TableLayoutPanel11.ResumeLayout(False)
        Me.TableLayoutPanel11.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tablpanel_0_Main As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_SaveSettings As System.Windows.Forms.Button
    Friend WithEvents tablpanel_1_Субъект As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmbox_Субъект As System.Windows.Forms.ComboBox
    Friend WithEvents cmbox_Лесничество As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tablpanel_0_Заговолок As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblCaptionApp As System.Windows.Forms.Label
    Friend WithEvents lblNameApp As System.Windows.Forms.Label
    Friend WithEvents btn_Договоры1 As System.Windows.Forms.Button
    Friend WithEvents btn_Импорт As System.Windows.Forms.Button
    Friend WithEvents btn_ВыходныеДокументы As System.Windows.Forms.Button
    Friend WithEvents panel_0_Год As System.Windows.Forms.Panel
    Friend WithEvents panel_tblayout_0_Год As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmbox_ГодR As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btn_SaveYear As System.Windows.Forms.Button
    Friend WithEvents panel_0_Период As System.Windows.Forms.Panel
    Friend WithEvents panel_tblayout_0_Период As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmbox_ПериодR As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btn_SavePeriodR As System.Windows.Forms.Button
    Friend WithEvents tblayout_1_Договоры As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tblayout_1_Лесополь As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_Экспорт As System.Windows.Forms.Button
    Friend WithEvents lbl_InfoTech As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Button
    Friend WithEvents btn_ОбновлениеСлОрганизации As System.Windows.Forms.Button
    Friend WithEvents panel_0_Настройка As System.Windows.Forms.Panel
    Friend WithEvents tblayoyt_0_Настройка_Общ As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents panel_1_Ведение As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel9 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents panel_1_Лесополь_Вед As System.Windows.Forms.Panel
    Friend WithEvents panel_1_Договоры_Вед As System.Windows.Forms.Panel
    Friend WithEvents panel_2_ОбменДанными As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel10 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel11 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btn_OpenFolderImport As System.Windows.Forms.Button
    Friend WithEvents btn_OpenFolderExport As System.Windows.Forms.Button
    Friend WithEvents btn_Контроль As System.Windows.Forms.Button
    Friend WithEvents btn_OpenFolderDocuments As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btn_Договоры2 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label4 As Label
End Class
