Namespace My
    ''' <summary>
    ''' Starts the program with frmГлавная as its main form, so the form's default instance is the
    ''' one shown.
    ''' </summary>
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Pr_6OIP_tmp.frmГлавная
        End Sub
    End Class
End Namespace
