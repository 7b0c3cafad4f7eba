''' <summary>
''' Holds the program's shared globals: title and version, the database file name and path derived
''' from the version, a Jet connection string template, shared connection and dataset objects,
''' selection codes, and paths of output text files. Module fields initialize once, in declaration
''' order.
''' </summary>
Module Параметры
    Public appProject As String = "АРМ 13-ОИП таблицы 2 и 3 v."
    Public Version As String = "5.0"
    Public appCodeBD As String = "67"
    ''' <summary>
    ''' Built once from Version, so assigning Version later at runtime leaves nameBD, strBD and the
    ''' notice text unchanged.
    ''' </summary>
    Public nameBD As String = "БД_13_2_ОИП_" & Version & ".mdb"
    Public strBD As String = Application.StartupPath & "\" & nameBD
    ''' <summary>
    ''' The {0} placeholder takes a database file path, such as strBD, through String.Format.
    ''' </summary>
    Public strConnBD As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source='{0}';Jet OLEDB:Database Password=<database-password>;Persist Security Info=False;"
    Public cn As New OleDb.OleDbConnection
    Public ds As New DataSet

    Public codeSub As String = ""
    Public codeLes As String = ""
    Public codeYear As String = ""
    Public codePeriod As String = ""
    Public numPeriod As String = ""
    Public nameSub As String = ""
    Public nameLes As String = ""

    Public nameColumnCheck As String = "Объединить"

    Public listTables() As String = {"с_Вход"}

    Public file_ОшибокКонтроля As String = Application.StartupPath & "\" & "Ошибки.txt"
    Public fileProtocol As String = Application.StartupPath & "\" & "ПротоколЗагрузки.txt"
    Public fileEmptyData As String = Application.StartupPath & "\АрхивыДляПересылки\" & "Пояснительная записка.txt"
    ''' <summary>
    ''' Both {0} and {1} must be supplied through String.Format before use.
    ''' </summary>
    Public txtMsgEmptyData As String = "{0} сообщает, что {1} аукционы по продаже права на заключение договоров купли-продажи лесных насаждений не проводились и договоры купли-продажи лесных насаждений для собственных нужд не заключались."

    Public cnn As New OleDb.OleDbConnection
    Public myWB As New Object
    Public myWS As New Object

    Public strНадписьОбОрганизации As String = "© ФГБУ «Brinevik», 2025 (версия " & Version & ") " & vbNewLine & _
        "Информационная поддержка (000) 000 00 00 доб. 0000 или 0001"

    Public tmp_Год As String = "2017"

End Module
