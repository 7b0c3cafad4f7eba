''' <summary>
''' Shows the main window on a fresh base and checks its title, that no message box appeared, and
''' that the subject list has more than 80 entries.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowLoadsTitledWithoutErrors()
        RunUi(Sub()
                  FreshBase()
                  Dim main As frmГлавная = Global.Pr_6OIP_tmp.My.MyProject.Forms.frmГлавная
                  main.Show()
                  Assert.Empty(Messages)
                  Assert.Equal("АРМ 13-ОИП таблицы 2 и 3 v.5.0_Главная", main.Text)
                  Assert.True(main.cmbox_Субъект.Items.Count > 80)
              End Sub)
    End Sub
End Class
