Imports System.IO
Imports System.Threading
Imports Mono.Data.Sqlite

' The tests share the database file beside the program, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test on an STA thread, as the program's forms need, on a fresh database beside the
''' program, answering the program's message boxes and keeping their texts.
''' </summary>
Module Harness
    Public Messages As New List(Of String)
    Public Answers As New Queue(Of DialogResult)

    Public ReadOnly Property Forms As Global.Pr_6OIP_tmp.My.MyProject.MyForms
        Get
            Return Global.Pr_6OIP_tmp.My.MyProject.Forms
        End Get
    End Property

    Public Sub RunUi(body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
                                AddHandler timer.Tick, AddressOf AnswerDialogs
                                timer.Start()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                Finally
                                    timer.Stop()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        f.Dispose()
                                    Next
                                    Global.Pr_6OIP_tmp.My.MyProject.Forms.frmГлавная = Nothing
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        ' Forms left to the finalizer would be laid out while the runtime shuts down.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If failure IsNot Nothing Then Throw New Exception(failure.ToString() & vbNewLine & "Сообщения: " & String.Join(" | ", Messages))
    End Sub

    Private Sub AnswerDialogs(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name.Contains("MessageBox") Then
                Dim texts = From fi In f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
                            Where fi.FieldType Is GetType(String) Select CStr(fi.GetValue(f))
                Messages.Add(f.Text & ": " & String.Join(" ", texts))
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
                f.Close()
            End If
        Next
    End Sub

    ''' <summary>A new empty database and no saved settings, as after a fresh build.</summary>
    Public Sub FreshBase()
        Environment.CurrentDirectory = Application.StartupPath
        File.Copy(Path.Combine(Application.StartupPath, "empty.mdb"), Параметры.strBD.Replace("\", "/"), True)
        Параметры.ds = New DataSet
        Параметры.codeSub = "" : Параметры.codeLes = "" : Параметры.codeYear = "" : Параметры.codePeriod = ""
        Messages.Clear()
        Answers.Clear()
    End Sub

    ''' <summary>The main window, shown, with the organisation and the period saved as the program saves them.</summary>
    Public Function Configured(codeSub As String, codeLes As String, Optional year As String = "2019", Optional period As String = "2") As frmГлавная
        FreshBase()
        m_Functions.ИзменитьВход(True, codeSub, codeLes)
        m_Functions.ИзменитьПериодИлиГод("Год", year)
        m_Functions.ИзменитьПериодИлиГод("Период", period)
        Global.Pr_6OIP_tmp.My.MyProject.Forms.frmГлавная = Nothing
        Dim main As frmГлавная = Global.Pr_6OIP_tmp.My.MyProject.Forms.frmГлавная
        main.Show()
        Return main
    End Function

    Public Function Rows(sql As String, ParamArray values() As Object) As DataTable
        Using conn As New SqliteConnection("Data Source=" & Параметры.strBD.Replace("\", "/")), cmd As SqliteCommand = conn.CreateCommand()
            conn.Open()
            cmd.CommandText = sql
            For Each v In values
                cmd.Parameters.Add(New SqliteParameter With {.Value = v})
            Next
            Dim t As New DataTable
            Using r = cmd.ExecuteReader()
                t.Load(r)
            End Using
            Return t
        End Using
    End Function

    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).Last()
    End Function

    ''' <summary>
    ''' A click on a grid cell, as the user's mouse makes it under Mono: the cell becomes current, is
    ''' pressed and raises CellClick, then CellContentClick before the release; the shown form then
    ''' paints what the click left.
    ''' </summary>
    Public Sub ClickCell(grid As DataGridView, column As String, row As Integer)
        Dim col As Integer = grid.Columns(column).Index
        grid.CurrentCell = grid(col, row)
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        GetType(DataGridView).GetMethod("OnCellMouseDown", flags).Invoke(grid, {New DataGridViewCellMouseEventArgs(col, row, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))})
        For Each name In {"OnCellClick", "OnCellContentClick"}
            GetType(DataGridView).GetMethod(name, flags).Invoke(grid, {New DataGridViewCellEventArgs(col, row)})
        Next
        Application.DoEvents()
    End Sub
End Module
