''' <summary>
''' Drives the main window as a user would and checks what reaches the с_Вход table. Saving the
''' organisation codes locks the subject box, and saving the year and then the period opens the work
''' panel and stores one row of four values. The generated form instance is dropped and shown again,
''' so its loading code reads those settings back. The settings button then asks before clearing.
''' Cancel from Answers keeps the row, and the next click gets the harness default of OK, which
''' deletes it.
''' </summary>
Public Class DatabaseTests
    <Fact>
    Public Sub OrganisationYearAndPeriodAreSavedAndSurviveRestart()
        RunUi(Sub()
                  FreshBase()
                  Dim main As frmГлавная = Forms.frmГлавная
                  main.Show()
                  main.cmbox_Субъект.SelectedValue = "47"
                  main.cmbox_Лесничество.SelectedValue = "03"
                  main.btn_SaveSettings.PerformClick()
                  Assert.False(main.cmbox_Субъект.Enabled)
                  main.cmbox_ГодR.SelectedValue = "2019"
                  main.btn_SaveYear.PerformClick()
                  main.cmbox_ПериодR.SelectedValue = "2"
                  main.btn_SavePeriodR.PerformClick()
                  Assert.True(main.panel_1_Ведение.Enabled)
                  Dim saved = Rows("SELECT * FROM с_Вход").Rows(0).ItemArray
                  ' The row's values come back in the order subject, forestry, year and period.
                  Assert.Equal({"47", "03", "2019", "2"}, saved)

                  ' a restart shows the saved settings with the work panels open
                  Global.Pr_6OIP_tmp.My.MyProject.Forms.frmГлавная = Nothing
                  ' Because the property was set to Nothing just above, My.Forms builds a new form
                  ' here, so its load code runs again.
                  main = Forms.frmГлавная
                  main.Show()
                  Assert.Equal("Ленинградская область", main.cmbox_Субъект.Text)
                  Assert.Equal("Лужское", main.cmbox_Лесничество.Text)
                  Assert.Equal("Изменить", main.btn_SaveSettings.Text)
                  Assert.True(main.panel_1_Ведение.Enabled)

                  ' Изменить asks first: Отмена keeps everything, OK clears it
                  Answers.Enqueue(DialogResult.Cancel)
                  main.btn_SaveSettings.PerformClick()
                  Assert.Equal(1, Rows("SELECT * FROM с_Вход").Rows.Count)
                  ' Answers is now empty, so AnswerDialogs answers this confirmation with OK.
                  main.btn_SaveSettings.PerformClick()
                  Assert.Equal(0, Rows("SELECT * FROM с_Вход").Rows.Count)
                  Assert.True(main.cmbox_Субъект.Enabled)
                  Assert.False(main.panel_1_Ведение.Enabled)
                  Assert.DoesNotContain(Messages, Function(m) m.Contains("Ошибка"))
              End Sub)
    End Sub
End Class
