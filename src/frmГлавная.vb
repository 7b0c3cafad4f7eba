' Main window of the report application. On load it reads saved input settings and dictionaries
' from the database into the shared Параметры, fills the subject/forestry, period and year combo
' boxes, and enables parts of the form. The first enabling flag needs both subject and forestry
' codes set; the second needs both period and year. Each save button toggles on its Tag: when Tag
' is 1 a click clears the stored value, otherwise it stores the combo's selection. After a change
' the settings are reread, and lists, buttons and enabling are refreshed. The work buttons all
' first call m_ПочиститьОбновить, then open the contracts form, run control checks, build reports
' or export an archive.
Imports System.IO

Public Class frmГлавная
    Private Sub frmГлавная_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            lblNameApp.Text = "13-ОИП Таблицы 2 и 3"
            lblCaptionApp.Text = "Сведения о заключении договоров купли-продажи лесных насаждений"

            ' Either failure throws, which skips the rest of the setup and only shows the message
            ' in a box; the form still opens.
            If Not m_Functions.m_взятьВходНастройки() Then Throw New MyException("Не получается взять входные параметры из бд!")
            If Not m_Functions.m_ВзятьСловари() Then Throw New MyException("Не удается взять словари из бд!")

            ' The subject-change handler makes the same call with 1 in place of 0.
            m_Functions.m_обновитьСпискиСубЛесн(cmbox_Субъект, cmbox_Лесничество, 0, 4)
            m_Functions.m_ОбновитьСписокПериод(cmbox_ПериодR)
            m_Functions.m_ОбновитьСписокГод(cmbox_ГодR)

            m_Functions.m_ДоступнФормы(Параметры.codeSub <> "" And Параметры.codeLes <> "", Параметры.codePeriod <> "" And Параметры.codeYear <> "")
            m_Functions.m_кнопкаСохрВход(btn_SaveSettings, Параметры.codeSub)
            m_Functions.m_кнопкаСохрВход(btn_SavePeriodR, Параметры.codePeriod)
            m_Functions.m_кнопкаСохрВход(btn_SaveYear, Параметры.codeYear)

            lbl_InfoTech.Text = Параметры.strНадписьОбОрганизации
            Me.Text = Параметры.appProject & Параметры.Version & "_Главная"
            Параметры.tmp_Год = m_Functions.m_Год() 'Начальное присвоение при открытии формы
            m_Functions.m_ЧистимИтогАукционПриНет()

        Catch ex As MyException
            MsgBox("Ошибка: " & ex.Message)
        Catch ex As Exception
            MsgBox("Ошибка: " & ex.Message)
        End Try


    End Sub

    Private Sub btn_SaveSettings_Click(sender As Object, e As EventArgs) Handles btn_SaveSettings.Click
        ' With Tag 1, a False result from m_ОчиститьВход stops the handler before any data is
        ' wiped. Otherwise both combos must have a selection, since SelectedValue.ToString is
        ' called on each.
        If btn_SaveSettings.Tag = 1 Then
            If Not m_Functions.m_ОчиститьВход(False) Then Exit Sub
            m_Functions.m_ОчиститьВсеДанные()
        Else
            m_Functions.ИзменитьВход(True, cmbox_Субъект.SelectedValue.ToString, cmbox_Лесничество.SelectedValue.ToString)
        End If

        ' Rereading before the refresh makes the enabling and button states reflect what the
        ' database now holds.
        m_Functions.m_взятьВходНастройки()
        m_Functions.m_ДоступнФормы(Параметры.codeSub <> "" And Параметры.codeLes <> "", Параметры.codePeriod <> "" And Параметры.codeYear <> "")

        m_Functions.m_обновитьСпискиСубЛесн(cmbox_Субъект, cmbox_Лесничество, 0, 4)
        m_Functions.m_ОбновитьСписокПериод(cmbox_ПериодR)
        m_Functions.m_ОбновитьСписокГод(cmbox_ГодR)

        m_Functions.m_кнопкаСохрВход(btn_SaveSettings, Параметры.codeSub)
        m_Functions.m_кнопкаСохрВход(btn_SavePeriodR, Параметры.codePeriod)
        m_Functions.m_кнопкаСохрВход(btn_SaveYear, Параметры.codeYear)
    End Sub


    Private Sub cmbox_Субъект_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbox_Субъект.SelectedIndexChanged
        m_Functions.m_обновитьСпискиСубЛесн(cmbox_Субъект, cmbox_Лесничество, 1, 4)
    End Sub


    ''' <summary>
    ''' Both contract buttons share this handler; the clicked button's Tag becomes modeCont, so the
    ''' two buttons differ only by that mode.
    ''' </summary>
    Private Sub btn_Договоры_Click(sender As Object, e As EventArgs) Handles btn_Договоры1.Click, btn_Договоры2.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Параметры.nameSub = cmbox_Субъект.Text
        Параметры.nameLes = cmbox_Лесничество.Text

        m_Functions.m_ПочиститьОбновить("")

        Dim frmAuk_ As New frmАукционы
        frmAuk_.modeCont = sender.Tag
        ' The main form is hidden, not closed, and the new form is kept in GlobalVariables.
        GlobalVariables.frmAuk_ = frmAuk_
        frmAuk_.Show()
        Me.Hide()
    End Sub

    Private Sub btn_ВыходныеДокументы_Click(sender As Object, e As EventArgs) Handles btn_ВыходныеДокументы.Click
        ' Called with "ЧистПустАукц" here and in the other work buttons, but with an empty string
        ' when opening contracts.
        m_Functions.m_ПочиститьОбновить("ЧистПустАукц")
        m_Functions.m_ЧистимИтогАукционПриНет()
        ' A non-empty error text from the control check stops the handler before any report is
        ' built.
        Dim strError As String = m_Functions.m_ЗаполнитьКонтроль(False)
        If strError <> "" Then MsgBox(strError, MsgBoxStyle.Exclamation, "Ошибки") : Exit Sub

        L_Аналитика.L_Отчёт_Раздел_2_1()
        L_Аналитика.L_Отчёт_Раздел_2_2_лесн()

    End Sub

    Private Sub btn_Импорт_Click(sender As Object, e As EventArgs) Handles btn_Импорт.Click

        m_Functions.m_ПочиститьОбновить("ЧистПустАукц")
        Dim frmИмп As New frmИмпорт

        frmИмп.ShowDialog()
    End Sub
    Private Sub btn_Экспорт6ОИП_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Unlike the year, clearing the period asks for no confirmation and wipes no data.
    ''' </summary>
    Private Sub btn_SavePeriodR_Click(sender As Object, e As EventArgs) Handles btn_SavePeriodR.Click
        Параметры.codePeriod = IIf(btn_SavePeriodR.Tag = 1, "", cmbox_ПериодR.SelectedValue.ToString)
        m_Functions.ИзменитьПериодИлиГод("Период", Параметры.codePeriod)
        m_Functions.m_взятьВходНастройки()
        m_Functions.m_кнопкаСохрВход(btn_SavePeriodR, Параметры.codePeriod)
        m_Functions.m_ОбновитьСписокПериод(cmbox_ПериодR)
        m_Functions.m_ДоступнФормы(Параметры.codeSub <> "" And Параметры.codeLes <> "", Параметры.codePeriod <> "" And Параметры.codeYear <> "")
    End Sub

    Private Sub btn_SaveYear_Click(sender As Object, e As EventArgs) Handles btn_SaveYear.Click
        If btn_SaveYear.Tag = 1 Then
            ' Both IIf conditions are the constant False, so the text always speaks of changing
            ' the year and the caption is always "Настройка организации". Cancel leaves everything
            ' unchanged; OK wipes all data before the year is cleared.
            Dim dlgResult As System.Windows.Forms.DialogResult = MessageBox.Show("ВНИМАНИЕ!" & vbNewLine & "При " & IIf(False, "очистке БД", "изменении года") & " будут удалены все данные! Для продолжения нажмите ОК, чтобы отменить действие" & ChrW(160) & "Отмена!", IIf(False, "Очистка бд", "Настройка организации"), MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            If dlgResult = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            m_Functions.m_ОчиститьВсеДанные()
        End If

        Параметры.codeYear = IIf(btn_SaveYear.Tag = 1, "", cmbox_ГодR.SelectedValue.ToString)
        ' The year code set just above is empty when clearing (Tag 1), otherwise the selected
        ' value.
        m_Functions.ИзменитьПериодИлиГод("Год", Параметры.codeYear)

        m_Functions.m_взятьВходНастройки()
        m_Functions.m_кнопкаСохрВход(btn_SaveYear, Параметры.codeYear)
        m_Functions.m_ОбновитьСписокГод(cmbox_ГодR)

        m_Functions.m_ДоступнФормы(Параметры.codeSub <> "" And Параметры.codeLes <> "", Параметры.codePeriod <> "" And Параметры.codeYear <> "")

        Параметры.tmp_Год = m_Functions.m_Год()

    End Sub

    Private Sub btn_Экспорт_Click(sender As Object, e As EventArgs) Handles btn_Экспорт.Click
        m_Functions.m_ПочиститьОбновить("ЧистПустАукц")

        Dim strError As String = m_Functions.m_ЗаполнитьКонтроль(False)
        If strError <> "" Then MsgBox(strError, MsgBoxStyle.Exclamation, "Ошибки") : Exit Sub
        ' The archive folder is created if absent and opened in the shell before the data check,
        ' so it opens in both outcomes.
        If Not IO.Directory.Exists(Application.StartupPath & "\АрхивыДляПересылки") Then IO.Directory.CreateDirectory(Application.StartupPath & "\АрхивыДляПересылки")
        Process.Start(Application.StartupPath & "\АрхивыДляПересылки")

        ' With data, the transfer file is built and any leftover empty-data notice is deleted.
        ' Without data, the notice file is written from the txtMsgEmptyData template and opened.
        ' For period "1" the phrase reads "за 1е полугодие <year> года"; otherwise it reads "за
        ' <year> год". The subject name comes from the second field of the selected subject item.
        If m_Functions.m_ПроверкаНаДанные() Then
            m_Functions.СоздатьПересФайл(cmbox_Субъект.Text, cmbox_Лесничество.Text, cmbox_ПериодR.Text)
            If File.Exists(Параметры.fileEmptyData) Then File.Delete(Параметры.fileEmptyData)
        Else
            Dim strMsg As String = String.Format(Параметры.txtMsgEmptyData, cmbox_Субъект.SelectedItem(1).ToString, "за " + IIf(Параметры.codePeriod = "1", "1е полугодие ", "") + Параметры.codeYear.ToString + IIf(Параметры.codePeriod = "1", " года", " год"))
            m_Functions.WriterTXT(Параметры.fileEmptyData, strMsg, False)
            Process.Start(Параметры.fileEmptyData)
        End If
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub frmГлавная_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
    End Sub

    Private Sub Label16_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub btn_OpenFolder_Click(sender As Object, e As EventArgs) Handles btn_OpenFolderExport.Click, btn_OpenFolderImport.Click
        ' The clicked button's Tag chooses the folder; a non-empty result is error text.
        Dim result As String = m_Functions.m_OpenFolder(sender.Tag)
        If result <> "" Then
            MsgBox(result, MsgBoxStyle.Exclamation, "Ошибки")
        End If
    End Sub

    Private Sub frmГлавная_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    Private Sub btn_Контроль_Click(sender As Object, e As EventArgs) Handles btn_Контроль.Click
        Try
            m_Functions.m_ПочиститьОбновить("ЧистПустАукц")
            ' Passing True here, unlike the False in export and reports. Errors are raised as
            ' MyException and shown with ex.ToString, so the box also carries the exception type
            ' and stack trace.
            Dim strError As String = m_Functions.m_ЗаполнитьКонтроль(True)
            If strError <> "" Then Throw New MyException(strError)
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, "Ошибки")
        End Try

    End Sub

    Private Sub btn_OpenFolderDocuments_Click(sender As Object, e As EventArgs) Handles btn_OpenFolderDocuments.Click
        ' Same handling as the export and import folder buttons.
        Dim result As String = m_Functions.m_OpenFolder(sender.Tag)
        If result <> "" Then
            MsgBox(result, MsgBoxStyle.Exclamation, "Ошибки")
        End If
    End Sub

End Class
