Public Class Scratch
    <Fact>
    Public Sub Debug()
        RunUi(Sub()
                  Dim main = Configured("47", "00")
                  Dim f As New frmАукционы
                  f.Show()
                  Console.WriteLine("after show items " & f.cmb_Лесничество.ComboBox.Items.Count & " parent " & (f.cmb_Лесничество.ComboBox.Parent Is Nothing) & " bc " & (f.cmb_Лесничество.ComboBox.BindingContext Is Nothing))
                  Console.WriteLine(String.Join("|", Messages))
                  Try
                      Dim dw = Параметры.ds.Tables.Item("Словарь_ЛесничествСуб").DefaultView
                      Console.WriteLine("rows " & dw.Count)
                      dw.RowFilter = "КодСубъектаРФ='47' OR КодСубъектаРФ='00' OR КодСубъектаРФ='99'"
                      Console.WriteLine("rows " & dw.Count)
                      f.cmb_Лесничество.ComboBox.DataSource = dw
                      f.cmb_Лесничество.ComboBox.DisplayMember = "НаименованиеЛесничества"
                      Console.WriteLine("items " & f.cmb_Лесничество.ComboBox.Items.Count)
                      f.cmb_Лесничество.ComboBox.SelectedIndex = 0
                  Catch ex As Exception
                      Console.WriteLine(ex.ToString())
                  End Try
              End Sub)
    End Sub
End Class
