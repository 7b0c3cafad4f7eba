Imports System.IO

Public Class frmИмпорт

    Private Sub frmИмпорт_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = appProject & Version & " - Импорт"
        ' The list keeps the order m_Functions.Импорт reads the files in, so it can mark each one.
        For Each fl As String In Directory.EnumerateFiles(Application.StartupPath & "\Загрузка")
            If fl.EndsWith(".mdb") Or fl.EndsWith(".dat") Then lstbox_Files.Items.Add(Path.GetFileName(fl))
        Next
    End Sub

    Private Sub btn_Импорт_Click(sender As Object, e As EventArgs) Handles btn_Импорт.Click
        btn_Импорт.Enabled = False
        m_Functions.Импорт(Me, codeSub, codeLes, lstbox_Files)
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
End Class
