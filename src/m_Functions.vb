' Shared helpers for a desktop program that keeps auction and lot records in an OLE DB database.
' The module reads and writes the settings row in с_Вход, loads lookup tables into ds and binds
' them to combo boxes, and checks taxpayer numbers. It also cleans and recalculates lot data,
' imports auctions and lots from other database files, packs the database into a gzip transport
' file, writes control-query results to a text report, and merges auctions. Most database methods
' open their own connection from String.Format(strConnBD, strBD), so they share state only through
' the database and the module-level codes codeSub, codeLes, codeYear and codePeriod. Call order
' matters: m_взятьВходНастройки fills those codes, the list-binding methods filter by them, and
' m_ВзятьСловари must have added the named tables to ds before any binding method looks them up.
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.IO.Compression

Module m_Functions
    ''' <summary>
    ''' m_взятьВходНастройки reads the result by position 0 to 3, so reordering these columns
    ''' changes which module-level code receives which value.
    ''' </summary>
    Public query_GetSet As String = "SELECT КодСубъектаРФ, КодЛесничества, Год, Период FROM с_Вход;"

    ''' <summary>
    ''' Names of the DataTables that m_ВзятьСловари creates in ds. They pair by index with listCmd,
    ''' so an entry added here needs its query at the same position there; otherwise the count check
    ''' throws before anything loads.
    ''' </summary>
    Private listDct() As String = {"Словарь_СубъектовРФ", "Словарь_Лесничеств",
        "Словарь_Лесничеств_БезВсе", "Сп_Год", "Сп_ПериодОтчёта",
        "Сл_ПризнакЗаготовкиДревесины", "Словарь_ЛесничествСуб", "Сп_Особенности", "Сп_ОПФ"}

    ''' <summary>
    ''' The UNION queries add constant rows. Because each constant row is selected once per source
    ''' row and UNION removes duplicates, the row appears exactly once, but only if the source table
    ''' has at least one row. The leading space in ' (Все)' and ' Субъект' makes those names sort
    ''' ahead of real names when a view is sorted by name. The seventh query also adds a row with
    ''' forestry code '*', which the tool-strip list shows for the auctions form.
    ''' </summary>
    Private listCmd() As String = {"SELECT * FROM Словарь_СубъектовРФ ORDER BY НаименованиеСубъектаРФ;",
        "SELECT * FROM Словарь_Лесничеств ORDER BY НаименованиеЛесничества UNION SELECT '00','00',' (Все)' FROM Словарь_Лесничеств;",
        "SELECT * FROM Словарь_Лесничеств ORDER BY НаименованиеЛесничества;",
        "SELECT * FROM Сп_Год;",
        "SELECT * FROM Сп_ПериодОтчёта;",
        "SELECT * FROM Сл_ПризнакЗаготовкиДревесины;",
        "SELECT * FROM Словарь_Лесничеств ORDER BY НаименованиеЛесничества UNION SELECT '00','*',' (Все)' FROM Словарь_Лесничеств UNION SELECT '00','00',' Субъект' FROM Словарь_Лесничеств;",
        "SELECT * FROM Сп_Особенности;",
        "SELECT * FROM Сп_ОПФ ORDER BY КраткоеОПФ;"}

    ''' <summary>
    ''' OLE DB binds "?" markers by position, so values must be passed in the same order as the
    ''' markers in the SQL text. Clearing first lets a reused command drop the previous statement's
    ''' parameters; a call with no values only clears them. A Nothing value is bound as an empty
    ''' string, not as a database null.
    ''' </summary>
    Private Sub УстановитьПараметры(ByVal cmd As OleDb.OleDbCommand, ByVal ParamArray values() As Object)
        cmd.Parameters.Clear()
        For Each value As Object In values
            cmd.Parameters.AddWithValue("?", If(value, ""))
        Next
    End Sub

    ''' <summary>
    ''' Sets the auction price to zero for lots that have an auction number other than '0' but no
    ''' contract date. Any error is swallowed, so a failure leaves the prices unchanged and shows no
    ''' message.
    ''' </summary>
    Public Sub m_ЧистимИтогАукционПриНет()
        Try
            Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                conn.Open()
                Dim cmd As New OleDb.OleDbCommand("UPDATE Лоты SET Цена_аукциона_лот = 0 WHERE ДоговорДата Is Null AND Аукцион_Номер<>'0' AND Цена_аукциона_лот <> 0", conn)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Copies only the first row of с_Вход into codeSub, codeLes, codeYear and codePeriod. When the
    ''' table is empty, those codes keep their previous values and the function still returns True;
    ''' False means the connection or query threw.
    ''' </summary>
    Public Function m_взятьВходНастройки() As Boolean
        Try
            Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                conn.Open()
                Dim cmd As New OleDb.OleDbCommand(query_GetSet, conn)
                Dim rd As OleDb.OleDbDataReader = cmd.ExecuteReader
                If rd.HasRows Then
                    rd.Read()
                    codeSub = rd.Item(0).ToString()
                    codeLes = rd.Item(1).ToString()
                    codeYear = rd.Item(2).ToString()
                    codePeriod = rd.Item(3).ToString()
                End If
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds "SELECT  Lt.&lt;name&gt;" followed by strQuery, so strQuery must supply the rest of
    ''' the statement, including a source aliased Lt. While reading, each row overwrites res, so the
    ''' first column of the last row is returned. With no rows the result is "". The return type is
    ''' Object.
    ''' </summary>
    Public Function ВзятьОсобенности(ByVal strQuery As String, ByVal name As String)
        Dim res

        Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
            conn.Open()
            Dim cmd As New OleDb.OleDbCommand() With {.Connection = conn}
            cmd.CommandText = "SELECT  Lt." + name + strQuery
            res = ""
            Dim rdr As OleDb.OleDbDataReader = cmd.ExecuteReader
            If rdr.HasRows Then
                While rdr.Read
                    res = rdr.Item(0)
                End While
            End If
            conn.Close()
        End Using
        Return res
    End Function


    ''' <summary>
    ''' Rearranges a text in day-first layout at fixed positions (characters 1-2 day, 4-5 month,
    ''' 7-10 year) into a month-first #…# date literal for inlining into SQL. The separators are
    ''' never checked, only the positions, so text in any other layout is cut at the same offsets.
    ''' </summary>
    Public Function dateConvert(ByVal dt_ As String) As String
        Return String.Format("#{0}/{1}/{2}#", Mid(dt_, 4, 2), Mid(dt_, 1, 2), Mid(dt_, 7, 4))
    End Function

    ''' <summary>
    ''' Removing the old tables first lets this run again to reload the lists; ds.Tables.Add would
    ''' otherwise throw on the duplicate names. If one query fails, the tables added before it stay
    ''' in ds, the later ones are missing, a message is shown and False is returned.
    ''' </summary>
    Public Function m_ВзятьСловари() As Boolean
        Try
            For Each item In listDct
                If ds.Tables.Contains(item) Then ds.Tables.Remove(item)
            Next


            If listCmd.Count <> listDct.Count Then
                Throw New MyException("Не сходится количество таблиц и запросов!")
            End If
            Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                conn.Open()
                ' All lookup queries run on one open connection, and each result is added to ds
                ' under the name at the same index in listDct.
                For i As Integer = 0 To (listCmd.Count - 1)
                    Using adapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(listCmd(i), conn)
                        Dim tbl As DataTable = New DataTable(listDct(i))
                        adapter.Fill(tbl)
                        ds.Tables.Add(tbl)
                    End Using
                Next
            End Using
            Return True

        Catch ex As MyException
            MsgBox("Ошибка при заполнении словарей: " & vbNewLine & ex.Message, vbExclamation, "Oшибка")
            Return False
        Catch ex As Exception
            MsgBox("Ошибка при заполнении словарей: " & vbNewLine & ex.Message, vbExclamation, "Oшибка")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks the taxpayer number's check digits and returns False with a message in errMsg. A
    ''' 10-digit number has one check digit and a 12-digit number has two. Example: for 123456789
    ''' the weighted sum is 279, 279 mod 11 = 4 and 4 mod 10 = 4, so "1234567894" passes.
    ''' </summary>
    Public Function CheckINN(ByVal txtINN As String, ByRef errMsg As String) As Boolean
        ' Weight tables for the check digits. Key1_ENT covers the 9 leading digits of a 10-digit
        ' number. Key1_IND covers the first 10 digits of a 12-digit number and yields its 11th
        ' digit; Key2_IND covers the first 11 digits and yields the 12th.
        Dim Key1_ENT() As Integer = {2, 4, 10, 3, 5, 9, 4, 6, 8}
        Dim Key1_IND() As Integer = {7, 2, 4, 10, 3, 5, 9, 4, 6, 8}
        Dim Key2_IND() As Integer = {3, 7, 2, 4, 10, 3, 5, 9, 4, 6, 8}
        Dim Summa1 As Integer
        Dim Summa2 As Integer
        Dim I As Byte

        errMsg = ""
        ' The checks run in order: empty, then non-numeric, then wrong length. Each failure sets
        ' its own message and returns before any digit arithmetic.
        If txtINN = "" Then
            errMsg = "ИНН не введен!"
            CheckINN = False
            Exit Function
        End If

        If Not IsNumeric(txtINN) Then
            errMsg = "ИНН введен не корректно!"
            CheckINN = False
            Exit Function
        End If

        If Len(txtINN) <> 10 And Len(txtINN) <> 12 Then
            errMsg = "Количество символов в ИНН не соответствует допустимому (10 или 12 символов)"
            CheckINN = False
            Exit Function
        End If

        ' Turns each character into its digit value through CharToInt, so strINN_LST(0) is the
        ' leftmost digit.
        Dim strINN_LST As List(Of Integer) = txtINN.ToList().ConvertAll(New Converter(Of Char, Integer)(AddressOf CharToInt))
        CheckINN = True
        If Len(txtINN) = 10 Then
            Summa1 = 0
            For I = 1 To 9
                Summa1 = Summa1 + Key1_ENT(I - 1) * strINN_LST(I - 1)
            Next I
            Summa1 = (Summa1 Mod 11) Mod 10
            CheckINN = strINN_LST(9) = Summa1
        Else
            ' Worked case for 12 digits: for 1234567890, the Key1_IND sum is
            ' 7+4+12+40+15+30+63+32+54+0 = 257, and 257 mod 11 mod 10 = 4. Appending 4, the
            ' Key2_IND sum over 12345678904 is 282, and 282 mod 11 mod 10 = 7. So "123456789047"
            ' passes.
            Summa1 = 0
            For I = 1 To 10
                Summa1 = Summa1 + Key1_IND(I - 1) * strINN_LST(I - 1)
            Next I
            Summa1 = Summa1 Mod 11 Mod 10

            Summa2 = 0
            For I = 1 To 11
                Summa2 = Summa2 + Key2_IND(I - 1) * strINN_LST(I - 1)
            Next I
            Summa2 = Summa2 Mod 11 Mod 10
            ' Both check digits must match; a 12-digit number with only the 11th digit right still
            ' fails.
            CheckINN = strINN_LST(10) = Summa1 And strINN_LST(11) = Summa2
        End If
        ' Every failed digit comparison produces the same message, whatever the length.
        If CheckINN = False Then
            errMsg = "Неверный ИНН"
        End If
        Return CheckINN
    End Function

    ''' <summary>
    ''' With Mode 0 the subject list is rebound first, filtered to codeSub when one is saved; any
    ''' other Mode leaves it as it is. The forestry list is then bound to a view of a copy of the
    ''' table, so its filter does not change other bindings of the shared forestry table.
    ''' </summary>
    Public Sub m_обновитьСпискиСубЛесн(ByRef cmbox_СубъектРФ As System.Windows.Forms.ComboBox, ByRef cmbox_Лесничество As System.Windows.Forms.ComboBox, Optional ByVal Mode As Integer = 0, Optional ByVal modeForm As Integer = 4)
        Try
            Dim dw As DataView

            If Mode = 0 Then
                ' This is the shared DefaultView of the ds table, so the filter set here also
                ' stays on any other control bound to that view.
                dw = ds.Tables.Item("Словарь_СубъектовРФ").DefaultView
                With cmbox_СубъектРФ
                    dw.RowFilter = ""
                    .DisplayMember = "НаименованиеСубъектаРФ"
                    .ValueMember = "КодСубъектаРФ"
                    If codeSub <> "" Then dw.RowFilter = "КодСубъектаРФ='" & codeSub & "'"
                    .DataSource = dw
                    ' If a filter leaves no rows, setting SelectedIndex to 0 throws, and the catch
                    ' below shows the message instead of an empty list.
                    .SelectedIndex = 0
                End With
            End If

            dw = ds.Tables.Item("Словарь_Лесничеств").Copy.DefaultView

            With cmbox_Лесничество
                ' With no saved subject, the filter uses the first column of the selected subject
                ' row. IIf evaluates both branches, so SelectedItem is read in either case.
                Dim sort As String = "КодСубъектаРФ='" & IIf(codeSub <> "", codeSub, cmbox_СубъектРФ.SelectedItem(0)) & "'"

                ' Worked case: codeSub "45" and codeLes "" build "КодСубъектаРФ='45' OR
                ' КодСубъектаРФ='00'". The constant ' (Все)' row, coded '00', then appears beside
                ' that subject's forestries. codeLes "07" builds "КодСубъектаРФ='45' AND
                ' КодЛесничества='07'", which shows one forestry.
                If codeLes <> "" And codeLes <> "00" Then
                    sort = sort & " AND КодЛесничества='" & codeLes & "'"
                Else
                End If
                If codeLes = "00" Or codeLes = "" Then
                    sort = sort & " OR КодСубъектаРФ='00'"
                End If

                dw.RowFilter = sort
                .DataSource = dw
                .DisplayMember = "НаименованиеЛесничества"
                .ValueMember = "КодЛесничества"
                .SelectedIndex = 0
            End With

        Catch ex As Exception
            MsgBox("Ошибка при заполнении списков Словарь СубъектовРФ  - ОбновлениеСписковСубЛесн", vbExclamation, "Oшибка")
        End Try
    End Sub

    ''' <summary>
    ''' Binds both combos to the shared DefaultViews of the period and year tables. Once a period or
    ''' year is saved, each list is narrowed to that single value, so the user cannot pick another
    ''' until the codes are cleared.
    ''' </summary>
    Public Sub m_ОбновитьСпПериод(ByRef cmbox_Год As System.Windows.Forms.ComboBox, ByRef cmbox_Период As System.Windows.Forms.ComboBox)
        Try
            Dim dw As DataView
            dw = ds.Tables.Item("Сп_ПериодОтчёта").DefaultView
            With cmbox_Период
                dw.RowFilter = ""
                .DisplayMember = "Наименование"
                .ValueMember = "КодПериодаОтчёта"
                If codePeriod <> "" Then dw.RowFilter = "КодПериодаОтчёта='" & codePeriod & "'"
                .DataSource = dw
                .SelectedIndex = 0
            End With

            dw = ds.Tables.Item("Сп_Год").DefaultView
            With cmbox_Год
                dw.RowFilter = ""
                .DisplayMember = "Год"
                .ValueMember = "Год"
                If codeYear <> "" Then dw.RowFilter = "Год='" & codeYear & "'"
                .DataSource = dw
                .SelectedIndex = 0
            End With
        Catch ex As Exception
            MsgBox("Ошибка при заполнении списков Период - m_ОбновитьСпПериод", vbExclamation, "Oшибка")
        End Try
    End Sub

    ''' <summary>
    ''' Works on a copy of the period table, so the filter here does not narrow other controls bound
    ''' to the shared view that m_ОбновитьСпПериод uses.
    ''' </summary>
    Public Sub m_ОбновитьСписокПериод(ByRef cmbox_Период As System.Windows.Forms.ComboBox)
        Try
            Dim dw As DataView
            dw = ds.Tables.Item("Сп_ПериодОтчёта").Copy.DefaultView
            With cmbox_Период
                dw.RowFilter = ""
                .DisplayMember = "Наименование"
                .ValueMember = "КодПериодаОтчёта"
                If codePeriod <> "" Then dw.RowFilter = "КодПериодаОтчёта='" & codePeriod & "'"
                .DataSource = dw
                .SelectedIndex = 0
            End With
        Catch ex As Exception
            MsgBox("Ошибка при заполнении списков Период - m_ОбновитьСпПериод", vbExclamation, "Oшибка")
        End Try
    End Sub

    ''' <summary>
    ''' Same as the period version but for years. Any error, including an empty filtered view, is
    ''' swallowed without a message.
    ''' </summary>
    Public Sub m_ОбновитьСписокГод(ByRef cmbox_Год As System.Windows.Forms.ComboBox)
        Try
            Dim dw As DataView
            dw = ds.Tables.Item("Сп_Год").Copy.DefaultView
            With cmbox_Год
                dw.RowFilter = ""
                .DisplayMember = "Год"
                .ValueMember = "Год"
                If codeYear <> "" Then dw.RowFilter = "Год='" & codeYear & "'"
                .DataSource = dw
                .SelectedIndex = 0
            End With

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The param flag changes only the wording of the warning; either way every table named in
    ''' listTables is emptied after OK.
    ''' </summary>
    Public Function m_ОчиститьВход(Optional ByVal param As Boolean = True) As Boolean
        Try
            Dim msqr As DialogResult = MessageBox.Show("ВНИМАНИЕ!" & vbNewLine &
            "При " & IIf(param, "очистке БД", "изменении наименования организации") & " будут удалены все данные! Для продолжения нажмите ОК, чтобы отменить действие" & ChrW(160) & "Отмена!",
            IIf(param, "Очистка бд", "Настройка организации"), MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            If msqr = DialogResult.Cancel Then Return False

            Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                conn.Open()
                ' The deletes run one by one without a transaction. If one fails, the tables
                ' emptied before it stay empty, the four codes keep their values, and False is
                ' returned.
                For Each item In listTables
                    Dim cmd As New OleDb.OleDbCommand() With {.Connection = conn}
                    cmd.CommandText = String.Format("DELETE FROM {0}", item)
                    cmd.ExecuteNonQuery()
                Next
            End Using

            ' Clearing the codes makes later list bindings show the unfiltered lists, and
            ' ИзменитьВход is back in the state where it adds a settings row.
            codeSub = ""
            codeLes = ""
            codeYear = ""
            codePeriod = ""

            MsgBox("Выполнено." & vbNewLine & vbNewLine & "Программа готова к настройке организации и периода." & vbNewLine & " БД пуста.", vbInformation, "Настройка огранизации")

            Return True
        Catch ex As Exception
            MsgBox("Ошибка при попытке очистить БД", vbExclamation, "Oшибка")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Tag carries the state as a number: 0 for an empty value (red "Подтвердить" button) and 1
    ''' otherwise (black "Изменить"), so handlers can test Tag instead of the caption.
    ''' </summary>
    Public Sub m_кнопкаСохрВход(ByRef btn As Button, ByVal value As String)
        btn.Text = IIf(value = "", "Подтвердить", "Изменить")
        btn.ForeColor = IIf(value = "", Color.Red, Color.Black)
        btn.Tag = IIf(value = "", 0, 1)
    End Sub

    ''' <summary>
    ''' Adds a new settings row rather than changing one, and only when param is True and a subject
    ''' code is given. The form's control availability is updated in every case, and the working
    ''' panels open only when both period and year codes are non-empty.
    ''' </summary>
    Public Sub ИзменитьВход(ByVal param As Boolean, ByVal codeSub_ As String, ByVal codeLesn As String)
        If param AndAlso Not String.IsNullOrEmpty(codeSub_) Then
            Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                conn.Open()
                Dim cmd As New OleDb.OleDbCommand() With {.Connection = conn}
                cmd.CommandText = "INSERT INTO с_Вход (КодСубъектаРФ, КодЛесничества) VALUES(?,?)"
                УстановитьПараметры(cmd, codeSub_, codeLesn)
                cmd.ExecuteNonQuery()
            End Using
        End If
        m_ДоступнФормы(param, codePeriod <> "" And codeYear <> "")
    End Sub

    ''' <summary>
    ''' Writes year and period into every row of с_Вход, since there is no WHERE clause. The column
    ''' names are inlined from strName, and the two values are bound in that order.
    ''' </summary>
    Public Sub ИзменитьПериод(ByVal param1 As String, ByVal param2 As String, Optional ByVal mode As Boolean = True)
        Dim strName() As String = {"Год", "Период"}

        Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
            conn.Open()
            Dim cmd As New OleDb.OleDbCommand() With {.Connection = conn}

            cmd.CommandText = String.Format("UPDATE с_Вход SET {0}=?, {1}=?;", strName(0), strName(1))
            УстановитьПараметры(cmd, param1, param2)

            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' name is inlined as the column name, so it must be an existing column of с_Вход; the value is
    ''' bound as a parameter and written to every row.
    ''' </summary>
    Public Sub ИзменитьПериодИлиГод(ByVal name As String, ByVal value As String)
        Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
            conn.Open()
            Dim cmd As New OleDb.OleDbCommand() With {.Connection = conn}
            cmd.CommandText = String.Format("UPDATE с_Вход SET {0}=?;", name)
            УстановитьПараметры(cmd, value)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' param1 True locks the subject and forestry choice and opens the year and period panels.
    ''' param2 True locks the report year and period combos and opens the contracts button and the
    ''' work and exchange panels. For example, (True, False) leaves setup done but work panels
    ''' closed.
    ''' </summary>
    Public Sub m_ДоступнФормы(ByVal param1 As Boolean, Optional ByVal param2 As Boolean = False)
        frmГлавная.cmbox_Субъект.Enabled = Not param1
        frmГлавная.cmbox_Лесничество.Enabled = Not param1
        frmГлавная.panel_0_Год.Enabled = param1
        frmГлавная.panel_0_Период.Enabled = param1
        frmГлавная.btn_Договоры1.Enabled = param2
        frmГлавная.cmbox_ПериодR.Enabled = Not param2
        frmГлавная.cmbox_ГодR.Enabled = Not param2
        frmГлавная.panel_1_Ведение.Enabled = param2
        frmГлавная.panel_2_ОбменДанными.Enabled = param2
    End Sub

    ''' <summary>
    ''' Val reads the character as a number, so '7' gives 7. CheckINN relies on this to get digit
    ''' values.
    ''' </summary>
    Public Function CharToInt(ByVal ch_ As Char) As Integer
        Return CByte(Val(ch_))
    End Function

    ''' <summary>
    ''' Param True appends and False overwrites, which is how callers truncate a log before writing
    ''' it. Text is written in code page 1251. Any error is swallowed, so a line that cannot be
    ''' written is lost without notice.
    ''' </summary>
    Public Sub WriterTXT(ByRef nameFile As String, ByRef strNew As String, Optional ByVal Param As Boolean = True)
        Try
            If Not File.Exists(nameFile) Then
                Dim newFile As FileStream = File.Create(nameFile)
                newFile.Close()
            End If
            Using writer As New StreamWriter(nameFile, Param, System.Text.Encoding.GetEncoding(1251))
                writer.WriteLine(strNew)
                writer.Dispose()
                writer.Close()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Parses the text with CDate under the current culture and rebuilds it month first without
    ''' zero padding. For example, day 5 of month 3 becomes "#3/5/&lt;year&gt;#" for inlining into
    ''' Jet SQL.
    ''' </summary>
    Public Function convertDate(ByVal curDate As String) As String
        Dim mnt As String = Month(CDate(curDate))
        Dim dy As String = Microsoft.VisualBasic.DateAndTime.Day(CDate(curDate))
        Dim yr As String = Year(CDate(curDate))
        Return String.Format("#{0}/{1}/{2}#", mnt, dy, yr)
    End Function

    ''' <summary>
    ''' Empties Лоты before Аукционы. The result is "" on success or the exception text otherwise;
    ''' when the second delete fails, Лоты is already empty.
    ''' </summary>
    Public Function m_ОчиститьВсеДанные() As String
        Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))

            Try
                conn.Open()

                Dim cmd As New OleDb.OleDbCommand
                cmd.Connection = conn
                Dim lstTables As String() = New String(1) {"Лоты", "Аукционы"}
                For i As Integer = 0 To 1
                    cmd.CommandText = String.Format("DELETE FROM {0}", lstTables(i))
                    cmd.ExecuteNonQuery()
                Next
            Catch ex As Exception
                Return ex.Message
            Finally
                conn.Close()
            End Try
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' Deletes every row of АренднаяПлата; any error is shown to the user instead of being
    ''' returned.
    ''' </summary>
    Public Sub m_ОчиститьАрендПлату()
        Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))

            Try
                conn.Open()

                Dim cmd As New OleDb.OleDbCommand("DELETE FROM АренднаяПлата", conn)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox(ex.Message, vbExclamation, "Ошибка")
            Finally
                conn.Close()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' True only when Аукционы has at least one row. An error while opening or counting is caught
    ''' by the inner handler and returns False without a message; the outer handler shows a message
    ''' only for other failures.
    ''' </summary>
    Public Function m_ПроверкаНаДанные() As Boolean
        Dim res As Boolean = False
        Try
            Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                Try
                    conn.Open()

                    Dim cmd As New OleDb.OleDbCommand("SELECT COUNT(*) FROM Аукционы", conn)
                    If cmd.ExecuteScalar > 0 Then
                        res = True
                    End If
                Catch ex As Exception
                    Return res
                End Try
            End Using
            Return res
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "Ошибка")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' numFolder indexes the three folder names, so only 0, 1 or 2 are valid. Another value throws
    ''' inside the Try and comes back as the exception text. On success the folder is opened through
    ''' the shell and "" is returned; a missing folder returns a message instead.
    ''' </summary>
    Public Function m_OpenFolder(ByVal numFolder As Integer) As String
        Try

            Dim lstFolder As New List(Of String)(New String() {"АрхивыДляПересылки", "Загрузка", "Выходные_документы"})
            Dim nameFolder As String = Application.StartupPath & "\" & lstFolder(numFolder)

            If Directory.Exists(nameFolder) Then
                Process.Start(nameFolder)
            Else
                Return "Не существует папки " & nameFolder & ". Это не правильно!"
            End If
            Return ""

        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Deletes contracts whose Id_LP is null. Both catch branches show the same message and return
    ''' False.
    ''' </summary>
    Public Function m_УдалитьДогСПустымId_LP() As Boolean
        Dim strsql As String
        Dim count As Integer = 0

        strsql = "DELETE FROM Договоры As Dog WHERE Dog.Id_LP Is Null;"
        Try
            Using connection As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                connection.Open()
                Using cmd As New OleDb.OleDbCommand(strsql, connection)
                    count = cmd.ExecuteNonQuery
                    cmd.Dispose()
                End Using
            End Using
            Return True
        Catch ex As MyException
            MsgBox("Ошибка при очистке договоров с пустым Id_LP: " & vbNewLine & ex.Message, vbExclamation, "Oшибка")
            Return False
        Catch ex As Exception
            MsgBox("Ошибка при очистке договоров с пустым Id_LP: " & vbNewLine & ex.Message, vbExclamation, "Oшибка")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' For lots with КодПризнака '3', the first statement sets Коэф_ to 1 plus the sum of (k − 1)
    ''' over the nonzero coefficients. For example, 1.2, 1.1, 0 and 0 give 2.3 − 2 + 1 = 1.3, and
    ''' all zeros give 1. The second statement multiplies that into the start price, so the two must
    ''' run in this order.
    ''' </summary>
    Public Sub n_ОбновитьНачЦену()
        Dim strsql As String
        Dim count As Integer = 0
        strsql = "UPDATE Лоты SET Лоты.Коэф_ = [Коэф_1]+[Коэф_2]+[Коэф_3]+[Коэф_4]-(IIf([Коэф_1]=0,0,1)+IIf([Коэф_2]=0,0,1)+IIf([Коэф_3]=0,0,1)+IIf([Коэф_4]=0,0,1))+1 WHERE (((Лоты.КодПризнака)='3'));"
        Dim strQ As String = "UPDATE Лоты SET Лоты.Цена_начальная_лот = [Коэф_]*[Цена_нач_ставка_лот] WHERE (((Лоты.КодПризнака)='3'));"
        Try
            Using connection As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                connection.Open()
                Using cmd As New OleDb.OleDbCommand(strsql, connection)
                    count = cmd.ExecuteNonQuery
                    cmd.Dispose()
                End Using
                Using cmd As New OleDb.OleDbCommand(strQ, connection)
                    count = cmd.ExecuteNonQuery
                    cmd.Dispose()
                End Using
            End Using
        Catch ex As Exception
            MsgBox("Ошибка при пересчёте начальной цены: " & vbNewLine & ex.Message, vbExclamation, "Oшибка")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the subject and forestry lookup tables with rows from a chosen workbook inside one
    ''' transaction, then records the load in с_Журнал_Загрузки_Словарей. Any error rolls everything
    ''' back, so the tables keep their old rows. ds is not touched here, so the bound lists show the
    ''' new rows only after m_ВзятьСловари runs again.
    ''' </summary>
    Public Sub m_ОбновитьСловари()
        ' Each key selects a column list in GetColumns; the string key is converted to Integer on
        ' that call. Each value is both the target table and the sheet name.
        Dim dictSheetsAndTables As Dictionary(Of String, String) = New Dictionary(Of String, String) _
            From {{"2", "Словарь_СубъектовРФ"}, {"1", "Словарь_Лесничеств"}}
        Dim tmpQuery As String = ""
        Dim oldName As String

        Try
            Cursor.Current = Cursors.WaitCursor
            Dim fdial As New OpenFileDialog With {
                .Title = "Выбор файла для загрузки словаря ",
                .InitialDirectory = Application.StartupPath,
                .Filter = "Microsoft Excel (*.xls)|*.xls",
                .FilterIndex = 1,
                .Multiselect = False,
                .RestoreDirectory = True,
                .AutoUpgradeEnabled = False}
            If fdial.ShowDialog = Windows.Forms.DialogResult.OK Then
                Cursor.Current = Cursors.WaitCursor
                Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))

                    conn.Open()
                    Dim transaction As OleDb.OleDbTransaction
                    transaction = conn.BeginTransaction(IsolationLevel.ReadCommitted)
                    Dim cmd As New OleDb.OleDbCommand
                    cmd.Connection = conn
                    cmd.Transaction = transaction
                    Dim connection As OleDb.OleDbConnection = Nothing

                    Try
                        ' HDR=YES makes the first sheet row the column names, so the header cells
                        ' must match the names GetColumns lists.
                        Dim cstr_ As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & fdial.FileName & ";Extended Properties=" & """" & "Excel 8.0;HDR=YES;" & """"
                        connection = New OleDb.OleDbConnection(cstr_)
                        connection.Open()
                        For Each item In dictSheetsAndTables
                            Dim tableName As String = "[" & item.Value & "$]"
                            oldName = item.Value
                            Dim columnsName As String = GetColumns(item.Key)
                            ' The old rows are deleted inside the transaction, so a failed insert
                            ' later restores them on rollback.
                            cmd.CommandText = "DELETE * FROM " & oldName
                            cmd.ExecuteNonQuery()

                            Dim sql As OleDb.OleDbCommand = New OleDb.OleDbCommand("SELECT " & columnsName & " FROM " & tableName, connection)

                            Dim tblMy As DataTable = New DataTable
                            Dim adaptMy As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(sql)

                            adaptMy.Fill(tblMy)
                            For Each row_ As DataRow In tblMy.Rows
                                tmpQuery = ""
                                Dim values As New List(Of Object)
                                For index As Integer = 0 To (tblMy.Columns.Count - 1)
                                    tmpQuery += ",?"
                                    ' Text cells are inserted as strings. A column whose name
                                    ' contains "Дата" gets a database null when its cell is empty,
                                    ' instead of an empty string that a date column would reject.
                                    values.Add(IIf(tblMy.Columns(index).ColumnName.ToString().Contains("Дата") And row_(index).ToString = "", DBNull.Value, row_(index).ToString))
                                Next

                                ' The placeholder list is rebuilt per row from the column count;
                                ' for three columns it becomes "?,?,?".
                                cmd.CommandText = String.Format("INSERT INTO {0} ({1}) VALUES ({2})", oldName, columnsName, tmpQuery.Substring(1))
                                УстановитьПараметры(cmd, values.ToArray())
                                cmd.ExecuteNonQuery()
                                cmd.Parameters.Clear()
                            Next
                        Next

                        cmd.CommandText = "DELETE * FROM с_Журнал_Загрузки_Словарей;"
                        cmd.ExecuteNonQuery()

                        ' Keeps a single log row: the file name, the load time as text, and the
                        ' full path in the Статус column.
                        cmd.CommandText = "INSERT INTO с_Журнал_Загрузки_Словарей (Имя_Файла, Дата_Загрузки, Статус) VALUES(?, ?, ?)"
                        УстановитьПараметры(cmd, System.IO.Path.GetFileName(fdial.FileName), Format(Now, "yyyy.MM.dd HH:mm"), fdial.FileName)
                        cmd.ExecuteNonQuery()
                        transaction.Commit()
                        connection.Close()
                    Catch ex As Exception
                        transaction.Rollback()
                        MsgBox(ex.Message)
                    Finally
                        ' Runs on both success and failure, so the workbook connection is closed
                        ' even when opening it was the step that failed.
                        If connection IsNot Nothing Then connection.Close()
                        conn.Close()
                        cmd.Dispose()
                    End Try
                End Using
                MsgBox("Работа завершена.", vbInformation, "Обновление словарей")
            Else
                MsgBox("Загрузка отменена.", vbInformation, "Обновление словарей")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "Загрузка словарей")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Maps 2 to the subject columns and 1 to the forestry columns, in the order the target tables
    ''' are inserted with. Any other value returns an empty list.
    ''' </summary>
    Public Function GetColumns(ByVal nm As Integer) As String
        Dim strSubQuery As String

        Try
            Select Case nm
                Case 2
                    strSubQuery = "КодСубъектаРФ, НаименованиеСубъектаРФ"
                    'Update Словарь_Лесничеств

                Case 1
                    strSubQuery = "КодСубъектаРФ, КодЛесничества, НаименованиеЛесничества"

                Case Else
                    strSubQuery = ""
            End Select
            Return strSubQuery
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Deletes all rows of с_Вход. Errors are not caught here and reach the caller, while Finally
    ''' still disposes the connection.
    ''' </summary>
    Public Sub ОчиститьБазу()
        Dim strSQL As String
        Dim lst As List(Of String) = New List(Of String) From {"с_Вход"}

        Dim conn As OleDb.OleDbConnection = New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
        Try
            conn.Open()
            Dim cmd As New OleDb.OleDbCommand
            cmd.Connection = conn
            For i As Integer = 0 To lst.Count - 1
                strSQL = "DELETE FROM  " & lst(i)
                cmd.CommandText = strSQL
                cmd.ExecuteNonQuery()
            Next
        Finally
            If conn IsNot Nothing Then conn.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first Год value found in с_Вход. With an empty table ExecuteScalar gives
    ''' Nothing, and that is what the function returns; an error shows a message and returns "".
    ''' </summary>
    Public Function m_Год() As String
        Dim validYear As String = ""
        Try
            Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                conn.Open()
                Dim cmd As New OleDb.OleDbCommand
                cmd.Connection = conn
                cmd.CommandText = "SELECT DISTINCT Год AS ГодОТ FROM с_Вход;"
                validYear = cmd.ExecuteScalar()
                cmd.Dispose()
                conn.Close()
            End Using
            Return validYear
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, "Ошибки")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The auctions form gets the table with the extra '*' and ' Субъект' rows. The sort by name
    ''' puts those leading-space entries first. Sort and filter are set on the shared DefaultView,
    ''' so they stay on that view for any other control bound to it.
    ''' </summary>
    Public Sub m_ОбновлениеСписковСубЛеснTool(ByRef cmb As ToolStripComboBox, ByVal frm As String)
        Try
            Dim dw As DataView
            If frm = "Аукционы" Then
                dw = ds.Tables.Item("Словарь_ЛесничествСуб").DefaultView
            Else
                dw = ds.Tables.Item("Словарь_Лесничеств").DefaultView
            End If
            dw.Sort = "НаименованиеЛесничества"

            With cmb.ComboBox
                Dim sort As String = "КодСубъектаРФ='" & codeSub & "'"

                ' The filter follows the same rules as m_обновитьСпискиСубЛесн. With no specific
                ' forestry saved, it also admits rows with subject '00' and '99', which brings in
                ' the constant entries added by the dictionary queries.
                If codeLes <> "" And codeLes <> "00" Then
                    sort = sort & " AND КодЛесничества='" & codeLes & "'"
                Else
                End If
                If codeLes = "00" Or codeLes = "" Then
                    sort = sort & " OR КодСубъектаРФ='00' OR КодСубъектаРФ='99'"
                End If

                dw.RowFilter = sort
                ' The hosted combo takes the tool strip's binding context, which it may not have
                ' reached yet while the form loads.
                .BindingContext = cmb.Owner.BindingContext
                .DataSource = dw
                .DisplayMember = "НаименованиеЛесничества"
                .ValueMember = "КодЛесничества"
                .SelectedIndex = 0
            End With

        Catch ex As Exception
            MsgBox("Ошибка при заполнении списков Словарь_СубъектовРФ.mdb - ОбновлениеСписковСубЛесн", vbExclamation, "Oшибка")
        End Try
    End Sub

    ''' <summary>
    ''' Counts lots that have one applicant and feature '02' or '03'. Only when some exist does it
    ''' ask the user, and on Yes it changes them all to '04'. This is the same condition that
    ''' control code 003 reports.
    ''' </summary>
    Public Sub n_ЗаменитьОсобенность()
        Using connection As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
            connection.Open()

            Try
                Dim strsql As String = "SELECT  Count(Лоты.Лот_Номер) AS [Count-Лот_Номер] FROM Лоты " &
                    " WHERE (((Лоты.КолЗаявителей)=1) AND ((Лоты.КодОсобенностей)='02')) " &
                    "OR (((Лоты.КолЗаявителей)=1) AND ((Лоты.КодОсобенностей)='03'));"
                Dim cmd As New OleDb.OleDbCommand()
                Dim tbl As New DataTable
                Dim adapter As OleDb.OleDbDataAdapter

                cmd.Connection = connection
                cmd.CommandText = strsql
                cmd.ExecuteNonQuery()
                adapter = New OleDb.OleDbDataAdapter(cmd)
                adapter.Fill(tbl)
                Dim count As Integer = CInt(tbl.Rows(0).Item(0))
                If count > 0 Then
                    Dim ans As String = MsgBox("Заменить особенность заключения с ""заключён с участником"" или ""заключён с победителем""  на ""заключён с единственным участником"" в лотах с одним заявителем?", vbYesNo, "Замена")
                    If ans = vbYes Then
                        cmd.CommandText = "UPDATE Лоты SET Лоты.КодОсобенностей = '04' WHERE (((Лоты.КолЗаявителей)=1) AND ((Лоты.КодОсобенностей)='02' Or (Лоты.КодОсобенностей)='03'));"
                        cmd.ExecuteNonQuery()
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                connection.Close()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Runs all steps in one transaction and returns "" or the error text. With the default
    ''' argument it first removes stray lots and empty auctions. It then rebuilds each auction's lot
    ''' list and resets volume and tree-count fields by harvest type. The user is told about removed
    ''' auctions only after the commit succeeds.
    ''' </summary>
    Public Function m_ПочиститьОбновить(Optional ByVal param1 As String = "ЧистПустАукц")
        Try

            Dim res As String = ""
            Dim flagSaver As Boolean = False

            Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                conn.Open()
                Dim transaction As OleDb.OleDbTransaction
                transaction = conn.BeginTransaction(IsolationLevel.ReadCommitted)
                Dim cmd As New OleDb.OleDbCommand
                Dim cntEffected As Integer = 0
                Dim msg As String = ""
                cmd.Connection = conn
                cmd.Transaction = transaction

                Try

                    'чистим болванки
                    If param1 = "ЧистПустАукц" Then
                        ' Removes lots that point to another forestry's auction; lots of a
                        ' subject-level auction (КодЛесничестваАук '00') are kept.
                        cmd.CommandText = "DELETE FROM Лоты WHERE КодЛесничестваАук<>'00' AND КодЛесничества <>КодЛесничестваАук"
                        cmd.ExecuteNonQuery()
                        ' The LEFT JOIN on five key columns finds auctions with no matching lot,
                        ' and the outer DELETE removes those rows. The count it returns is
                        ' reported to the user.
                        cmd.CommandText = "DELETE FROM Аукционы As AU2 WHERE AU2.Аукцион_Номер IN (SELECT  AU1.Аукцион_Номер FROM Аукционы As AU1 LEFT JOIN Лоты As LT ON (AU1.Аукцион_Номер = LT.Аукцион_Номер) AND (AU1.Период = LT.Период) AND (AU1.Аукцион_Дата = LT.Аукцион_Дата) AND (AU1.КодСубъектаРФ = LT.КодСубъектаРФ) AND (AU1.Год = LT.Год) WHERE LT.Год Is Null AND AU1.Год = AU2.Год AND AU1.КодСубъектаРФ=AU2.КодСубъектаРФ AND AU1.Аукцион_Дата=AU2.Аукцион_Дата AND AU1.Аукцион_Номер=AU2.Аукцион_Номер AND AU1.Период=AU2.Период AND AU1.КодЛесничества=AU2.КодЛесничества)"
                        cntEffected = cmd.ExecuteNonQuery()
                        If cntEffected > 0 Then
                            msg += IIf(msg = "", "", vbNewLine) + String.Format("Из базы удалены аукционы без лотов (всего {0}).", cntEffected)
                            cntEffected = 0
                        End If
                    End If


                    Dim tblMy As New DataTable
                    Dim SQL_Select As String = ""
                    Dim lstLetNum As New List(Of Short)

                    ' The crosstab gives one row per auction key, with the five group columns
                    ' first, and one column per distinct lot number holding that number where the
                    ' auction has it. For example, an auction with lots 1, 2, 3 and 7 has
                    ' non-empty pivot cells 1, 2, 3 and 7 and blanks elsewhere.
                    cmd.CommandText = "TRANSFORM First(Лот_Номер) AS FstЛотНомер SELECT Год, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер FROM Лоты GROUP BY Год, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер PIVOT Лот_Номер"
                    Dim dataReader As OleDb.OleDbDataReader = cmd.ExecuteReader()
                    tblMy.Load(dataReader)

                    For i As Integer = 0 To tblMy.Rows.Count - 1
                        SQL_Select = ""
                        lstLetNum.Clear()
                        ' Columns from index 5 on are the pivot columns. Empty cells are skipped,
                        ' so the list holds only that auction's lot numbers, which ListToString
                        ' turns into "1-3, 7".
                        For j As Integer = 5 To tblMy.Columns.Count - 1
                            If tblMy.Rows(i).Item(j).ToString <> "" Then
                                lstLetNum.Add(tblMy.Rows(i).Item(j).ToString)
                            End If
                        Next
                        SQL_Select = ListToString(lstLetNum)
                        ' Only {3} appears in the format text, so the converted date is inlined
                        ' and the other format arguments are not used. The markers are bound on
                        ' the next line in order: list text, year, subject, forestry, number. The
                        ' lot's КодЛесничестваАук is matched against the auction's КодЛесничества.
                        cmd.CommandText = String.Format("UPDATE Аукционы SET ПереченьЛотов = ? WHERE Год=? AND КодСубъектаРФ=? AND КодЛесничества=? AND Аукцион_Дата={3} AND Аукцион_Номер=?", tblMy.Rows(i).Item(0).ToString, tblMy.Rows(i).Item(1).ToString, tblMy.Rows(i).Item(2).ToString, convertDate(tblMy.Rows(i).Item(3).ToString), tblMy.Rows(i).Item(4).ToString, SQL_Select)
                        УстановитьПараметры(cmd, SQL_Select, tblMy.Rows(i).Item(0).ToString, tblMy.Rows(i).Item(1).ToString, tblMy.Rows(i).Item(2).ToString, tblMy.Rows(i).Item(4).ToString)
                        cmd.ExecuteNonQuery()
                    Next
                    tblMy.Clear()
                    cmd.Parameters.Clear()
                    ' Type '2' lots have their volume fields zeroed, and all other lots have their
                    ' tree count zeroed, so only the fields that fit each harvest type keep
                    ' values.
                    cmd.CommandText = "UPDATE Лоты SET Объём_дровяной = 0, Объём = 0 WHERE КодПризнака='2';"
                    cmd.ExecuteNonQuery()

                    cmd.CommandText = "UPDATE Лоты SET КолвоЕлок = 0 WHERE КодПризнака<>'2';"
                    cmd.ExecuteNonQuery()

                    transaction.Commit()
                Catch ex As Exception
                    transaction.Rollback()
                    Return ex.Message
                Finally
                    conn.Close()
                End Try
                If msg <> "" Then
                    MsgBox(msg, vbInformation, "Чистка информации")
                End If

            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function
#Region "ИМПОРТ"

    ''' <summary>
    ''' Imports Аукционы and Лоты from every .mdb or .dat file in the Загрузка folder. Each file is
    ''' checked with ПроверкаНа13ОИП, and its forestry must fit the saved one. For each table, local
    ''' rows of the same subject and forestry codes are deleted and the file's rows are inserted.
    ''' The list box items must be in the same order as the files found, because indexFl addresses
    ''' both. The parameter codeSub hides the module-level code, while codeLes is still the
    ''' module-level one.
    ''' </summary>
    Public Sub Импорт(ByRef frmImp As frmИмпорт, ByVal codeSub As String, ByVal codeLesn As String, ByRef lstbox_Files As ListBox)
        Dim flagError As Boolean = False
        Dim strError As String = ""

        Dim numEqTbl As Integer = 0
        Dim numEqTblImp As Integer = 0
        Dim indexFl As Integer

        'переменные для импорта данных в БД
        Dim tmpLes As String = ""
        Dim tmpTextLes As String = ""

        Dim listTables As New List(Of String) From {"Аукционы", "Лоты"}
        Dim strQuery As String = ""
        Dim sqlDel As String
        Dim tmpLesOsn As String = codeLes
        Dim numExists As Integer = 0
        Dim exists_ As Boolean = False
        Dim flagIsError As Boolean = False

        Try

            ' Truncates the protocol file, so it holds only this run's entries.
            WriterTXT(fileProtocol, "", False)

            ' EndsWith here is case-sensitive, so a file ending in upper-case ".MDB" is not picked
            ' up.
            Dim lstFiles As List(Of String) = (From file As String In Directory.EnumerateFiles(Application.StartupPath & "\Загрузка") Where file.ToString.EndsWith(".mdb") Or file.ToString.EndsWith(".dat") Select file).ToList()
            If lstFiles.Count = 0 Then
                strError = "В папке Загрузка нет данных для импорта."
                ' Exit Sub still runs the Finally block, which shows strError to the user.
                Exit Sub
            End If
            frmImp.ProgressBar1.Maximum = lstFiles.Count
            frmImp.ProgressBar2.Maximum = listTables.Count + 1
            indexFl = -1

            For Each fl As String In lstFiles
                indexFl = indexFl + 1
                numEqTbl = 0
                numEqTblImp = 0
                frmImp.ProgressBar2.Value = 0
                exists_ = False
                ' The comparison is on the full path text, so it catches the live database only
                ' when its path is spelled the same way.
                If strBD = fl Then
                    strError = "Вы пытаетесь загрузить базу из самой в себя"
                    Exit Sub
                End If

                'проверка подлинности файла
                strError = ПроверкаНа13ОИП(fl, codeSub, tmpLes, tmpTextLes, exists_)
                If strError.Length > 0 Then
                    lstbox_Files.Items(indexFl) = "(ошибка) " + lstbox_Files.Items(indexFl)
                    WriterTXT(fileProtocol, "".PadLeft(90, "-"c))
                    WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "ДАТА:", "".PadLeft(11, " "c), Now.ToString("yyyy.MM.dd HH:mm")))
                    WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "ДЕЙСТВИЕ:", "".PadLeft(7, " "c), "Импорт информации из 13 ОИП 2 раздел "))
                    WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "ФАЙЛ:", "".PadLeft(11, " "c), fl))
                    WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "ОШИБКА:", "".PadLeft(11, " "c), strError))
                    strError = ""
                    If Not exists_ Then
                        flagIsError = True
                    End If
                    Continue For
                End If

                Dim tmpLesNor As String = tmpLes

                WriterTXT(fileProtocol, "".PadLeft(90, "-"c))
                WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "ДАТА:", "".PadLeft(11, " "c), Now.ToString("yyyy.MM.dd HH:mm")))
                WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "ДЕЙСТВИЕ:", "".PadLeft(7, " "c), "Импорт информации из 13 ОИП 2 раздел"))
                WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "ФАЙЛ:", "".PadLeft(11, " "c), fl))
                numEqTbl = listTables.Count + 1

                Using connTmp As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                    Try
                        connTmp.Open()
                        ' DoEvents with a short sleep lets the form repaint, so each step of the
                        ' progress bars is visible.
                        Application.DoEvents()
                        Thread.Sleep(300)
                        frmImp.ProgressBar2.Value += 1

                        ' A file is skipped when both the file and the program name a specific
                        ' forestry and the two differ. For example, program "05" and file "07" is
                        ' rejected, while program "00" accepts any file and takes the file's code.
                        If tmpLesNor <> "00" And tmpLesOsn <> "00" And tmpLesOsn <> tmpLesNor Then
                            lstbox_Files.Items(indexFl) = "(ошибка) " + lstbox_Files.Items(indexFl)
                            WriterTXT(fileProtocol, "".PadLeft(90, "-"c))
                            WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "ДАТА:", "".PadLeft(11, " "c), Now.ToString("yyyy.MM.dd HH:mm")))
                            WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "ДЕЙСТВИЕ:", "".PadLeft(7, " "c), "Импорт информации из 13 ОИП раздел 1"))
                            WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "ФАЙЛ:", "".PadLeft(11, " "c), fl))
                            WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "ОШИБКА:", "".PadLeft(11, " "c), "В загружаемом файле не то лесничество, что выбрано в программе!"))
                            strError = ""
                            flagIsError = True
                            Continue For
                        End If

                        If tmpLesOsn = "00" Then
                            tmpLes = tmpLesNor
                        Else
                            tmpLes = tmpLesOsn
                        End If

                        Dim cmd As New OleDb.OleDbCommand() With {.Connection = connTmp}

                        'Удаляемм
                        sqlDel = ""
                        ' Аукционы is keyed by КодЛесничества and Лоты by КодЛесничестваАук, which
                        ' is why "Аук" is appended to the column name for every table except
                        ' Аукционы.
                        For index As Integer = 0 To listTables.Count - 1
                            strQuery = "SELECT DISTINCT КодЛесничества" &
                            IIf(listTables(index) = "Аукционы", "", "Аук") &
                            " As Cd FROM [MS Access;DATABASE=" & fl & ";PWD=YOUR_DB_PASSWORD].[" & listTables(index) & "]"
                            sqlDel = ""
                            numExists = 0
                            Dim tbl As DataTable
                            Using adapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(strQuery, connTmp)
                                tbl = New DataTable("tmp")
                                adapter.Fill(tbl)
                            End Using
                            Dim lstCd As List(Of String) = (From r_ As DataRow In tbl.AsEnumerable() Select r_.Field(Of String)("Cd")).Distinct().ToList
                            ' A file with no codes still gets one empty code, so the IN list
                            ' always has at least one marker. For example, codes "03" and "05"
                            ' give "?, ?", bound after codeSub.
                            If lstCd.Count = 0 Then lstCd.Add("")
                            sqlDel = String.Join(", ", lstCd.Select(Function(cd) "?"))
                            If sqlDel = "" Then Continue For

                            ' Removes this subject's local rows for the file's forestry codes, so
                            ' a repeated import replaces data instead of adding a second copy.
                            strQuery = "DELETE FROM  " & listTables(index) & " WHERE КодСубъектаРФ =? AND КодЛесничества" & IIf(listTables(index) = "Аукционы", "", "Аук") & " IN (" & sqlDel & ")"
                            cmd.CommandText = strQuery
                            УстановитьПараметры(cmd, (New Object() {codeSub}).Concat(lstCd.Cast(Of Object)()).ToArray())
                            numExists = cmd.ExecuteNonQuery()
                            Console.WriteLine("        del: " & numExists)

                            numExists = 0
                            ' The RIGHT JOIN keeps the file's rows whose key has no local match,
                            ' the local key columns being null. Rows are further limited to the
                            ' file's codes when tmpLes is "00", or to tmpLes otherwise. SELECT
                            ' Dog.* relies on the file's table having the local table's columns.
                            strQuery = "INSERT INTO " & listTables(index) &
                                " SELECT * FROM " & "(SELECT Dog.* FROM " & listTables(index) &
                                " RIGHT JOIN (SELECT * FROM [MS Access;DATABASE=" & fl & ";PWD=YOUR_DB_PASSWORD].[" & listTables(index) & "]" & ")  AS Dog" &
                                " ON (" & listTables(index) & ".КодСубъектаРФ" &
                                " = Dog.КодСубъектаРФ) " &
                                IIf(listTables(index) = "Аукционы", "", " AND (" & listTables(index) & ".КодЛесничестваАук = Dog.КодЛесничестваАук) AND (" & listTables(index) & ".Лот_Номер = Dog.Лот_Номер) ") &
                                " AND (" & listTables(index) & ".КодЛесничества = Dog.КодЛесничества) " &
                                " AND (" & listTables(index) & ".Год = Dog.Год) " &
                                " AND (" & listTables(index) & ".Аукцион_Номер = Dog.Аукцион_Номер)" &
                                " AND (" & listTables(index) & ".Аукцион_Дата = Dog.Аукцион_Дата) " &
                                "WHERE (((" & listTables(index) & ".КодСубъектаРФ) Is Null) AND ((" & listTables(index) & ".КодЛесничества) Is Null)" &
                                " AND ((" & listTables(index) & ".Аукцион_Номер) Is Null) AND ((" & listTables(index) & ".Аукцион_Дата) Is Null))" &
                                " AND Dog.КодЛесничества" & IIf(listTables(index) = "Аукционы", "", "Аук") & IIf(tmpLes = "00", " IN (" & sqlDel & ")", "=?") &
                                ")"
                            cmd.CommandText = strQuery
                            УстановитьПараметры(cmd, If(tmpLes = "00", lstCd.Cast(Of Object)().ToArray(), New Object() {tmpLes}))
                            numExists = cmd.ExecuteNonQuery()
                            Console.WriteLine("        ins: " & numExists)

                            WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "Импортировано:", "".PadLeft(11, " "c), numExists & " строк в таблицу " & listTables(index)))
                            numEqTblImp = numEqTblImp + 1

                            Application.DoEvents()
                            Thread.Sleep(300)
                            frmImp.ProgressBar2.Value += 1
                        Next
                        ' After both tables are imported, АукционыКлючи is emptied and auctions of
                        ' any year other than tmp_Год are deleted. This runs once per imported
                        ' file.
                        strQuery = "DELETE * FROM АукционыКлючи"
                        cmd.CommandText = strQuery
                        УстановитьПараметры(cmd)
                        cmd.ExecuteNonQuery()

                        cmd.CommandText = "DELETE * FROM Аукционы WHERE Год <> ?;"
                        УстановитьПараметры(cmd, tmp_Год.ToString())
                        numExists = cmd.ExecuteNonQuery()

                    Catch ex As Exception
                        flagIsError = True
                        MsgBox(ex.Message)
                        WriterTXT(fileProtocol, String.Format("{0}{1}{2}", "Ошибка:", "".PadLeft(11, " "c), ex.Message))
                        lstbox_Files.Items(indexFl) = "(ошибка) " + lstbox_Files.Items(indexFl)
                        Continue For
                    End Try
                End Using
                Application.DoEvents()
                Thread.Sleep(300)
                frmImp.ProgressBar1.Value += 1

                lstbox_Files.Items(indexFl) = "(успешно) " + lstbox_Files.Items(indexFl)
            Next
        Catch ex As Exception
            MsgBox("Ошибка Импорт:Ens  " & vbNewLine & ex.Message, vbExclamation, "Oшибка")
        Finally

            ' The final message depends on the outcome: the protocol notice after any counted
            ' error, otherwise strError when an early exit set it, otherwise the success text.
            If flagIsError Then
                MsgBox("При импорте были ошибки, подробнее в ПротоколЗагрузки.", vbInformation, "Импорт")
            Else
                If strError = "" Then
                    MsgBox("Импорт завершен. Сформирован протокол загрузки.", vbInformation, "Импорт")
                Else
                    MsgBox(strError, vbInformation, "Импорт")
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" when nameBD passes every check, or a message naming the file. The file must
    ''' contain all eight tables, and its с_Версия code must equal appCodeBD. Its subject must equal
    ''' codeSub; a mismatch also sets paramNotSub. Its year must be within one of codeYear, and its
    ''' Аукционы must not be empty. The version and forestry code are passed back through
    ''' version_Imp and cdLes. The parameter codeSub hides the module-level code.
    ''' </summary>
    Public Function ПроверкаНа13ОИП(ByVal nameBD As String, ByVal codeSub As String, ByRef cdLes As String, ByRef version_Imp As String, ByRef paramNotSub As Boolean) As String
        Try
            Dim listTbl As List(Of String) = New List(Of String) From {"с_Вход", "с_Версия", "Аукционы", "Сл_ПризнакЗаготовкиДревесины", "Лоты", "Год", "Словарь_Лесничеств", "Словарь_СубъектовРФ"}
            Dim countTables As Integer = listTbl.Count
            Dim cntmy As Integer
            Using cnTmp As New OleDb.OleDbConnection(String.Format(strConnBD, nameBD))
                cnTmp.Open()
                Dim tblMy As DataTable = cnTmp.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
                'проверяем на наличие всех таблиц и обновляем!!
                For i As Integer = 0 To tblMy.Rows.Count - 1
                    For j As Integer = 0 To listTbl.Count - 1
                        If tblMy.Rows(i).Item("TABLE_NAME").ToString = listTbl(j) Then
                            countTables = countTables - 1
                        End If
                    Next
                Next

                If countTables <> 0 Then Return "База не явлется БД 13-ОИП раздел 2 или база повреждена: " & nameBD

                ' The cross join of с_Версия and с_Вход gives one row per pair. The loop returns
                ' at the first failing row, and cdLes ends up holding the forestry code of the
                ' last row read.
                Dim cmd As New OleDb.OleDbCommand("SELECT с_Версия.Версия, с_Версия.КодБазы, с_Вход.КодСубъектаРФ, с_Вход.КодЛесничества, с_Вход.Год FROM с_Версия, с_Вход;", cnTmp)
                Dim dr As OleDb.OleDbDataReader = cmd.ExecuteReader()
                While dr.Read()
                    If appCodeBD <> dr(1).ToString Then Return "Загружаемый файл не является файлом АРМ 13 ОИП 1 раздел: " & nameBD
                    version_Imp = dr(0).ToString
                    If codeSub <> dr(2).ToString Then
                        paramNotSub = True
                        Return "Загружаемый файл пренадлежит другому субъекту: " & nameBD
                    End If
                    cdLes = dr(3).ToString
                    ' The subtraction and addition make the file's year numeric, so this is a
                    ' numeric range test. For a file year Y, codeYear must lie between Y − 1 and Y
                    ' + 1.
                    If (codeYear < dr(4).ToString - 1 Or codeYear > dr(4).ToString + 1) Then Return "Загружаемый файл содержит данные по другому году: (" & dr(4).ToString & ") " & nameBD
                End While
                dr.Close()
                cntmy = 0
                Dim lstTmp As New List(Of String) From {"Аукционы"}
                For Each item In lstTmp
                    cmd.CommandText = String.Format("SELECT Count(КодСубъектаРФ) AS [Cnt] FROM {0};", item)
                    dr = cmd.ExecuteReader()
                    While dr.Read()
                        cntmy = cntmy + dr(0)
                    End While
                    dr.Close()
                Next
                If cntmy = 0 Then Return "Загружаемый файл не содержит информации по выбранной организации." & nameBD
                Return ""
            End Using
        Catch ex As Exception
            ' Any exception, including a file that cannot be opened, returns the generic check
            ' message with the path.
            Return "Ошибка при проверке БД" & nameBD
        End Try
    End Function

#End Region

#Region "Создание пересылочного файла"
    ''' <summary>
    ''' Copies the live database to a .dat file named from Version, the subject, the forestry (left
    ''' out for "(Все)") and the main form's report year and period texts. The copy is
    ''' gzip-compressed next to itself as .dat.zip, and the uncompressed copy is deleted.
    ''' </summary>
    Public Sub СоздатьПересФайл(ByVal nameSub As String, ByVal nameLes As String, ByVal Period As String)
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim nameFileZip As String = "БД_13_ОИП_2_" & Version & "_" & nameSub & IIf(Trim(nameLes) <> "(Все)", "_" & nameLes, "") & "_" & frmГлавная.cmbox_ГодR.Text & "_" & frmГлавная.cmbox_ПериодR.Text
            Dim folder As String = Application.StartupPath & "\АрхивыДляПересылки\"

            ' Double quotes are removed because they are not allowed in file names and would make
            ' the copy fail.
            nameFileZip = nameFileZip.Replace(ControlChars.Quote, "")

            ' An older copy with the same name is replaced. A folder with that name stops the
            ' process, since File.Copy cannot write over a directory.
            If File.Exists(folder & nameFileZip & ".dat") Then File.Delete(folder & nameFileZip & ".dat")
            If Directory.Exists(folder & nameFileZip & ".dat") Then
                MsgBox("В папке АрхивыДляПересылки есть ПАПКА с именем " & folder & nameFileZip & ".dat" & vbNewLine &
                    "Удалите ее и снова попробуйте создать архив для пересылки", vbExclamation, "Ошибка")
                Return
            End If
            File.Copy(strBD, folder & nameFileZip & ".dat")

            Compress(folder & nameFileZip & ".dat")
            File.Delete(folder & nameFileZip & ".dat")
            MsgBox("Создан транспортный файл " & vbNewLine &
                   nameFileZip & ".mdb.zip" & vbNewLine &
                   " и помещен в папку АрхивыДляПересылки", vbInformation, "Выполнено")

        Catch ex As Exception
            MsgBox("Ошибка при создании транспортного файла!" & vbNewLine & ex.Message, vbExclamation, "Ошибка")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' GZipStream writes a single-file gzip stream to nameFile plus ".zip", and File.Create
    ''' overwrites any existing file of that name. Hidden files and files already ending in .zip are
    ''' left uncompressed.
    ''' </summary>
    Private Sub Compress(ByVal nameFile As String)
        Dim fl As New FileInfo(nameFile)
        Using originalFileStream As FileStream = fl.OpenRead()
            If (File.GetAttributes(fl.FullName) And FileAttributes.Hidden) <> FileAttributes.Hidden And fl.Extension <> ".zip" Then
                Using compressedFileStream As FileStream = File.Create(fl.FullName & ".zip")
                    Using compressionStream As GZipStream = New GZipStream(compressedFileStream, CompressionMode.Compress)
                        originalFileStream.CopyTo(compressionStream)

                        Console.WriteLine("Compressed {0} from {1} to {2} bytes.",
                                          fl.Name, fl.Length.ToString(), compressedFileStream.Length.ToString())
                    End Using
                End Using
            End If
        End Using
    End Sub
#End Region


    ''' <summary>
    ''' Rebuilds с_Контроль from control queries, one error code each. 001 covers price per unit
    ''' above the maximum (tree and wood variants). 002 covers a highest lot number above the lot
    ''' count, 003, 004, 005, 006 and 009 cover applicant, feature and price mismatches, and 008
    ''' covers contract payments that look like rubles rather than thousands. The rows are then read
    ''' through m_ВзятьКонтроль and written to a grouped text report that is opened through the
    ''' shell. Returns "" or the error text.
    ''' </summary>
    Public Function m_ЗаполнитьКонтроль(Optional ByVal msgShow As Boolean = True) As String
        Dim listQuery As New List(Of String)(New String() {"DELETE * FROM с_Контроль",
        "INSERT INTO с_Контроль (Год, КодСубъектаРФ, КодЛесничества, Аукцион_Дата, Аукцион_Номер, КодОшибки, Комментарий ) SELECT Lt.Год, Lt.КодСубъектаРФ, Lt.КодЛесничества, Lt.Аукцион_Дата, Lt.Аукцион_Номер, '001' AS КодОшибки, 'В лоте №'+Str(Lt.Лот_Номер) AS Комментарий FROM Лоты AS Lt, (SELECT [Koeff].[Минимум]*[KoeffY].[КоэффицииентЕлки] AS Min_, [Koeff].[Максимум]*[KoeffY].[КоэффицииентЕлки] AS Max_ FROM Сл_СтоимостьЕлки AS Koeff, Сл_КоэфициентыПоГодам AS KoeffY INNER JOIN с_Вход ON KoeffY.Год = с_Вход.Год)  AS Koef WHERE Lt.КолвоЕлок<>0 And ( (ROUND(1000*[Lt].[Цена_нач_ставка_лот]/Lt.КолвоЕлок,2)-FORMAT([Koef].[Max_],'#,##0.00'))>0);",
        "INSERT INTO с_Контроль (Год, КодСубъектаРФ, КодЛесничества, Аукцион_Дата, Аукцион_Номер, КодОшибки, Комментарий ) SELECT Lt.Год, Lt.КодСубъектаРФ, Lt.КодЛесничества, Lt.Аукцион_Дата, Lt.Аукцион_Номер, '001' AS КодОшибки, 'В лоте №'+Str(Lt.Лот_Номер) AS Комментарий FROM (SELECT Koeff.КодСубъекта, Koeff.Минимум*KoeffY.КоэффицииентВсе AS Min_, Koeff.Максимум*KoeffY.КоэффицииентВсе AS Max_ FROM Сл_СтоимостьДревесины As Koeff, Сл_КоэфициентыПоГодам As KoeffY INNER JOIN с_Вход ON KoeffY.Год = с_Вход.Год)  AS Koef INNER JOIN Лоты AS Lt ON Koef.КодСубъекта = Lt.КодСубъектаРФ WHERE (((Lt.Аукцион_Номер)<>'0') AND (((ROUND(1000*[Lt].[Цена_нач_ставка_лот]/([Lt].[Объём]+[Lt].[Объём_дровяной]),2))-ROUND([Koef].[Max_],2))>0) AND (([Lt].[Объём]+[Lt].[Объём_дровяной])<>0));",
        "INSERT INTO с_Контроль (Год, КодСубъектаРФ, КодЛесничества, Аукцион_Дата, Аукцион_Номер, КодОшибки, Комментарий ) SELECT MaxLt.Год, MaxLt.КодСубъектаРФ, MaxLt.КодЛесничестваАук, MaxLt.Аукцион_Дата, MaxLt.Аукцион_Номер, '002' AS КодОшибки, 'В аукционе количество лотов равняется'+Str([cnLot])+', а самый большой номер лота '+Str([MxLot]) AS Комментарий FROM (SELECT Год, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер, Max(Лот_Номер) AS MxLot FROM Лоты GROUP BY Год, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер)  AS MaxLt INNER JOIN (SELECT Год, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер, Count(Лот_Номер) AS cnLot FROM Лоты GROUP BY Год, КодСубъектаРФ, КодЛесничестваАук, Аукцион_Дата, Аукцион_Номер)  AS CntLt ON (MaxLt.Год = CntLt.Год) AND (MaxLt.КодСубъектаРФ = CntLt.КодСубъектаРФ) AND (MaxLt.КодЛесничестваАук = CntLt.КодЛесничестваАук) AND (MaxLt.Аукцион_Дата = CntLt.Аукцион_Дата) AND (MaxLt.Аукцион_Номер = CntLt.Аукцион_Номер) WHERE ((([MxLot]>[cnLot])=True));",
        "INSERT INTO с_Контроль (Год, КодСубъектаРФ, КодЛесничества, Аукцион_Дата, Аукцион_Номер, КодОшибки, Комментарий ) SELECT Lt.Год, Lt.КодСубъектаРФ, Lt.КодЛесничестваАук, Lt.Аукцион_Дата, Lt.Аукцион_Номер, '004' AS КодОшибки, 'В лоте №'+Str(Lt.Лот_Номер) AS Комментарий FROM Лоты as Lt WHERE ((([Цена_начальная_лот]-[Цена_аукциона_лот])>0) AND ((Lt.КодПризнака)='3')  AND ((Lt.КодОсобенностей)<>'01'));",
        "INSERT INTO с_Контроль (Год, КодСубъектаРФ, КодЛесничества, Аукцион_Дата, Аукцион_Номер, КодОшибки, Комментарий ) SELECT Lt.Год, Lt.КодСубъектаРФ, Lt.КодЛесничестваАук, Lt.Аукцион_Дата, Lt.Аукцион_Номер, '005' AS КодОшибки, 'В лоте №'+Str(Lt.Лот_Номер) AS Комментарий FROM Лоты as Lt WHERE (((Lt.КодОсобенностей)='01') AND ((Lt.КолЗаявителей)>0));",
        "INSERT INTO с_Контроль (Год, КодСубъектаРФ, КодЛесничества, Аукцион_Дата, Аукцион_Номер, КодОшибки, Комментарий ) SELECT Lt.Год, Lt.КодСубъектаРФ, Lt.КодЛесничестваАук, Lt.Аукцион_Дата, Lt.Аукцион_Номер, '006' AS КодОшибки, 'В лоте №'+Str(Lt.Лот_Номер) AS Комментарий FROM Лоты as Lt WHERE  ((Round((Lt.Цена_аукциона_лот),2)>Round([Lt].[Цена_начальная_лот],2)) AND ((Lt.КодОсобенностей)='04'));",
        "INSERT INTO с_Контроль (Год, КодСубъектаРФ, КодЛесничества, Аукцион_Дата, Аукцион_Номер, КодОшибки, Комментарий ) SELECT Lt.Год, Lt.КодСубъектаРФ, Lt.КодЛесничестваАук, Lt.Аукцион_Дата, Lt.Аукцион_Номер, '008' AS КодОшибки, 'Плата возможно указана в рублях, а должна быть в тыс.руб.' AS Комментарий FROM Лоты as Lt WHERE (((Lt.Аукцион_Дата)=#1/1/2008#) AND ((Lt.Аукцион_Номер)='0') AND ((Round([Плата_договор]*1000/([Объём]+[Объём_дровяной]),2))>1000));",
        "INSERT INTO с_Контроль (Год, КодСубъектаРФ, КодЛесничества, Аукцион_Дата, Аукцион_Номер, КодОшибки, Комментарий ) SELECT Lt.Год, Lt.КодСубъектаРФ, Lt.КодЛесничестваАук, Lt.Аукцион_Дата, Lt.Аукцион_Номер, '009' AS КодОшибки, 'В лоте №'+Str(Lt.Лот_Номер) AS Комментарий FROM Лоты as Lt WHERE  (((Lt.КолЗаявителей)=0) AND ((Lt.КодОсобенностей)<>'01'));",
        "INSERT INTO с_Контроль (Год, КодСубъектаРФ, КодЛесничества, Аукцион_Дата, Аукцион_Номер, КодОшибки, Комментарий ) SELECT Lt.Год, Lt.КодСубъектаРФ, Lt.КодЛесничестваАук, Lt.Аукцион_Дата, Lt.Аукцион_Номер, '003' AS КодОшибки, 'В лоте №'+Str(Lt.Лот_Номер) AS Комментарий FROM Лоты as Lt WHERE  (((Lt.КолЗаявителей)=1) AND ((Lt.КодОсобенностей)='02' Or (Lt.КодОсобенностей)='03'));"}
        )


        Dim tbl_ As DataTable
        Dim cnt As Integer = 0
        Dim quantAu As Integer = 0
        Dim le As String = ""
        Dim leOld As String = ""


        Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
            conn.Open()
            Try
                Dim cmd As New OleDb.OleDbCommand
                cmd.Connection = conn

                'Проверка есть ли записи по аукционам, если нет выходим
                cmd.CommandText = "SELECT COUNT(*) FROM Аукционы;"
                ' With no auctions the function returns before the DELETE in listQuery runs, so
                ' с_Контроль keeps the rows of the previous run.
                If cmd.ExecuteScalar = 0 Then
                    If msgShow Then MsgBox("В базе нет аукционов для контроля", vbInformation, "Контроль")
                    Return ""
                End If

                ' The DELETE comes first in the list, so each run starts from an empty table. For
                ' code 002, an auction with lots 1, 2 and 5 counts 3 lots against a highest number
                ' of 5 and is reported.
                For Each item As String In listQuery
                    cmd.CommandText = item
                    quantAu = cmd.ExecuteNonQuery()
                Next

                Using adapter As New OleDb.OleDbDataAdapter("SELECT * FROM m_ВзятьКонтроль", conn)
                    tbl_ = New DataTable("с_Контроль")
                    adapter.Fill(tbl_)
                    cnt = tbl_.Rows.Count()
                End Using

                If cnt > 0 Then
                    Cursor.Current = Cursors.WaitCursor
                    'затираем файл контроля
                    WriterTXT(file_ОшибокКонтроля, " ", False)
                    If tbl_.Rows.Count > 0 Then
                        WriterTXT(file_ОшибокКонтроля, Параметры.nameSub & "".PadLeft(3, " ") & "Дата проверки: " & Now.ToShortTimeString & "".PadLeft(12, " ") & "Всего ошибок: " & tbl_.Rows.Count.ToString())
                        WriterTXT(file_ОшибокКонтроля, "")
                        Dim comKol As String = ""
                        le = ""
                        For Each row_ As DataRow In tbl_.Rows
                            ' Headings are written when the forestry name or the auction number
                            ' and date change between rows. The report is grouped correctly only
                            ' if m_ВзятьКонтроль returns rows in that order; unsorted rows would
                            ' repeat headings.
                            If le <> row_("НаименованиеЛесничества").ToString Then
                                le = row_("НаименованиеЛесничества").ToString
                                WriterTXT(file_ОшибокКонтроля, "")
                                ' Names containing "субъект" are printed as a line of asterisks
                                ' instead of a forestry heading.
                                If Not le.Contains("субъект") Then
                                    WriterTXT(file_ОшибокКонтроля, "".PadLeft(3, " ") & le & " лесничество")
                                Else
                                    WriterTXT(file_ОшибокКонтроля, "".PadLeft(3, " ") & "**********************")
                                End If
                                WriterTXT(file_ОшибокКонтроля, "")
                                ' Left(…, 10) keeps only the date part of the date text. Auction
                                ' number "0" on the fixed date used by the 008 check is printed as
                                ' the own-needs contracts heading instead of an auction.
                                leOld = row_("Аукцион_Номер").ToString & "   " & Left(row_("Аукцион_Дата").ToString, 10)
                                If leOld <> "0   01.01.2008" Then
                                    WriterTXT(file_ОшибокКонтроля, "".PadLeft(6, " ") & "Аукцион " & leOld)
                                Else
                                    WriterTXT(file_ОшибокКонтроля, "".PadLeft(6, " ") & "Договоры купли - продажи для собственных нужд ")
                                End If
                            End If

                            If leOld <> row_("Аукцион_Номер").ToString & "   " & Left(row_("Аукцион_Дата").ToString, 10) Then
                                WriterTXT(file_ОшибокКонтроля, "")
                                leOld = row_("Аукцион_Номер").ToString & "   " & Left(row_("Аукцион_Дата").ToString, 10)
                                If leOld <> "0   01.01.2008" Then
                                    WriterTXT(file_ОшибокКонтроля, "".PadLeft(6, " ") & "Аукцион " & leOld)
                                Else
                                    WriterTXT(file_ОшибокКонтроля, "".PadLeft(6, " ") & "Договоры купли - продажи для собственных нужд ")
                                End If
                            End If

                            'контроль
                            WriterTXT(file_ОшибокКонтроля, "".PadLeft(12, " ") & row_("КодОшибки") & ": " & row_("ТекстОшибки"))
                            comKol = row_("Комментарий").ToString()
                            WriterTXT(file_ОшибокКонтроля, "".PadLeft(12, " ") & "Комментарий: " & comKol)
                            WriterTXT(file_ОшибокКонтроля, "")
                        Next
                    End If
                    Process.Start(file_ОшибокКонтроля)
                Else
                    If msgShow Then MsgBox("Нет ошибок.", vbInformation, "Контроль")
                End If
                Return ""
            Catch ex As Exception
                Return ex.Message
            Finally
                conn.Close()
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Merges the checked auctions of specific forestries into one subject-level auction with
    ''' forestry '00', using the date and number of the first checked row. The '00' auction is
    ''' created if it is missing. Each checked auction whose lot numbers do not clash has its lots
    ''' moved and its own row deleted. The merged auction's lot list is rebuilt at the end. Returns
    ''' the clash messages joined by new lines, or the error text.
    ''' </summary>
    Public Function m_ОбъединениеАукционов(ByVal dtview As DataGridView) As String
        Try
            Dim anse As String = ""
            Dim codeLesOld As String = ""
            Dim codeLesNew As String = ""
            Dim dateAukc As Date
            Dim numAuk As String = ""
            Dim indexMin As Integer = 0


            If dtview.Columns.Contains(nameColumnCheck) Then
                ' Picks the grid indexes of rows whose check cell is set and whose forestry code
                ' is not "00". They come in grid order, which is why query(0) supplies the date
                ' and number of the merged auction.
                Dim query As List(Of Integer) =
                    (From r_ As DataGridViewRow In dtview.Rows Select r_, chs = r_.Cells(nameColumnCheck).Value
                     Let ind = r_.Index
                     Where chs IsNot Nothing AndAlso chs <> False And r_.Cells("КодЛесничества").Value <> "00"
                     Select ind).ToList()
                If query.Count > 0 Then
                    indexMin = query(0)
                    dateAukc = CDate(dtview.Rows(indexMin).Cells("Аукцион_Дата").Value)
                    numAuk = dtview.Rows(indexMin).Cells("Аукцион_Номер").Value.ToString()

                    Using conn As New OleDb.OleDbConnection(String.Format(strConnBD, strBD))
                        conn.Open()
                        Dim cmd As New OleDb.OleDbCommand

                        cmd.Connection = conn
                        ' Only {2} appears in the format text, so the date literal is inlined and
                        ' year, subject and number are bound as parameters in that order.
                        cmd.CommandText = String.Format(
                            "SELECT COUNT(Год) FROM Аукционы " &
                            " WHERE Год =? And КодСубъектаРФ = ? And КодЛесничества = '00' AND Аукцион_Дата={2} AND  Аукцион_Номер=?",
                            codeYear, codeSub, dateConvert(dateAukc), numAuk)
                        УстановитьПараметры(cmd, codeYear, codeSub, numAuk)

                        If cmd.ExecuteScalar() = 0 Then
                            cmd.CommandText = String.Format(
            "INSERT INTO Аукционы (Год, Период, КодСубъектаРФ, КодЛесничества, Аукцион_Дата, Аукцион_Номер, ПереченьЛотов) VALUES (?,?,?,'00',{3},?,'')",
            codeYear, codePeriod, codeSub, dateConvert(dateAukc), numAuk)
                            УстановитьПараметры(cmd, codeYear, codePeriod, codeSub, numAuk)
                            cmd.ExecuteNonQuery()
                        End If
                        For Each item As Integer In query
                            codeLesOld = dtview.Rows(item).Cells("КодЛесничества").Value.ToString
                            ' The first clash test joins the lots already in the merged auction
                            ' with this auction's lots on lot number and the lot's own forestry.
                            ' The auction is moved only when this lookup and the next one find
                            ' nothing.
                            cmd.CommandText = String.Format(
                            "SELECT * FROM (SELECT КодЛесничества, Лот_Номер FROM Лоты WHERE Год=? AND КодСубъектаРФ=? AND КодЛесничестваАук='00' AND Аукцион_Дата={2} AND Аукцион_Номер=?) " &
                            " AS Tbl_Mn INNER JOIN (SELECT КодЛесничества, Лот_Номер FROM Лоты WHERE Год=? AND КодСубъектаРФ=? AND КодЛесничестваАук=? AND Аукцион_Дата={2} AND Аукцион_Номер=?)  " &
                            "AS Tbl_In ON (Tbl_Mn.Лот_Номер = Tbl_In.Лот_Номер) AND (Tbl_Mn.КодЛесничества = Tbl_In.КодЛесничества);",
                            codeYear, codeSub, dateConvert(dateAukc), numAuk, codeLesOld)
                            УстановитьПараметры(cmd, codeYear, codeSub, numAuk, codeYear, codeSub, codeLesOld, numAuk)
                            If cmd.ExecuteScalar = 0 Then
                                ' The second test matches only on auction number, date and lot
                                ' number, without year or subject, so any existing lot number
                                ' shared with the merged auction blocks the move.
                                cmd.CommandText = String.Format(
                                    "SELECT COUNT(*) AS Cnt FROM (SELECT Лот_Номер FROM Лоты WHERE Аукцион_Номер=? AND КодЛесничестваАук='00' AND Аукцион_Дата={1}) " &
                                    "AS LtMn  INNER JOIN (SELECT Лот_Номер FROM Лоты WHERE Аукцион_Номер=? AND КодЛесничестваАук=? AND Аукцион_Дата={1})  AS LtCh  " &
                                    "ON LtMn.Лот_Номер = LtCh.Лот_Номер;", numAuk, dateConvert(dateAukc), codeLesOld)
                                УстановитьПараметры(cmd, numAuk, numAuk, codeLesOld)

                                If cmd.ExecuteScalar = 0 Then
                                    ' Moving sets each lot's auction forestry to '00' and its
                                    ' period to codePeriod; the old auction row is deleted right
                                    ' after.
                                    cmd.CommandText = String.Format("UPDATE Лоты SET КодЛесничестваАук='00', Аукцион_Дата={0}, Аукцион_Номер=?, Период=? WHERE КодЛесничестваАук=? AND Аукцион_Дата={0} AND Аукцион_Номер=?",
                                        dateConvert(dateAukc), numAuk, codeLesOld, codePeriod)
                                    УстановитьПараметры(cmd, numAuk, codePeriod, codeLesOld, numAuk)
                                    cmd.ExecuteNonQuery()

                                    cmd.CommandText = String.Format("DELETE FROM Аукционы WHERE КодЛесничества=? AND Аукцион_Дата={1} AND Аукцион_Номер=?",
                                        codeLesOld, dateConvert(dateAukc), numAuk)
                                    УстановитьПараметры(cmd, codeLesOld, numAuk)
                                    cmd.ExecuteNonQuery()
                                Else
                                    anse = anse & String.Format("В объединяемых аукционах есть лоты с одинаковыми номерами!",
                                                    numAuk, Left(dateAukc, 10)) & vbNewLine
                                End If
                            Else
                                anse = anse & String.Format("В объединяемых аукционах есть лоты с одинаковыми номерами",
                                                    dtview.Rows(item).Cells(5).Value.ToString, Left(dtview.Rows(item).Cells(4).Value.ToString, 10)) & vbNewLine
                            End If

                        Next

                        Dim tblMy As New DataTable
                        Dim SQL_Select_ As String = ""

                        cmd.CommandText = String.Format("SELECT Лот_Номер FROM Лоты WHERE Аукцион_Дата={0} AND Аукцион_Номер=? AND КодЛесничестваАук='00'",
                                    dateConvert(dateAukc), numAuk)
                        УстановитьПараметры(cmd, numAuk)

                        Dim dataReader As OleDb.OleDbDataReader = cmd.ExecuteReader()
                        tblMy.Load(dataReader)
                        ' Field(Of Short) expects Лот_Номер to be a 16-bit integer column. The
                        ' numbers are made distinct and sorted before formatting.
                        Dim query_ As List(Of Short) = (From r As DataRow In tblMy.AsEnumerable()
                                                Select r.Field(Of Short)("Лот_Номер")).Distinct().ToList()

                        Dim lstLetNum As List(Of Short) = (From x As Short In query_ Order By x).ToList()

                        SQL_Select_ = ListToString(lstLetNum)
                        ' The list text is cut at 250 characters with "..." appended, so a long
                        ' list is shortened rather than written whole.
                        If Len(SQL_Select_) > 250 Then SQL_Select_ = Mid(SQL_Select_, 1, 250) & "..."

                        cmd.CommandText = String.Format("UPDATE Аукционы SET ПереченьЛотов = ? WHERE КодЛесничества='00' AND Аукцион_Дата={0} AND Аукцион_Номер=?",
                                                        convertDate(dateAukc), numAuk, SQL_Select_)
                        УстановитьПараметры(cmd, SQL_Select_, numAuk)
                        cmd.ExecuteNonQuery()
                    End Using
                End If
            End If
            Return anse
        Catch ex As Exception
            Return ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Sorts the caller's list in place and collapses runs of consecutive numbers. For example, 7,
    ''' 1, 2, 3, 5, 6 gives "1-3, 5-7", and an empty list gives "". A duplicate breaks a run: 2, 2,
    ''' 3 gives "2, 2-3".
    ''' </summary>
    Public Function ListToString(ByVal lst As List(Of Short)) As String
        Try
            lst.Sort()
            Dim lstViw As New List(Of String)
            Dim str As String = ""
            For i As Integer = 0 To lst.Count - 1
                ' A run keeps going while the next number is exactly one higher; str holds the
                ' run's first number until the run ends. A single number with no run is added on
                ' its own.
                If i <> lst.Count - 1 AndAlso lst(i) + 1 = lst(i + 1) Then
                    If str = "" Then str = CStr(lst(i))
                Else
                    If str <> "" Then
                        lstViw.Add(str.ToString() & "-" & lst(i).ToString)
                        str = ""
                    Else
                        lstViw.Add(CStr(lst(i)))
                    End If
                End If
            Next
            Return String.Join(", ", lstViw)
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Module
