''' <summary>
''' Declared here with no members. The 6-ОИП report shows it, sets LabelFile.Text for each step and
''' closes it.
''' </summary>
Class L_Выполнение_ПБ

End Class
