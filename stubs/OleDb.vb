' Stand-in for the Jet OLE DB provider (System.Data.OleDb with Microsoft.Jet.OLEDB.4.0), which
' neither Mono nor this machine has. It holds only the OleDb classes and members the program
' calls and hands the work to SQLite through Mono.Data.Sqlite, on the file that Data Source names.
' The Jet SQL that SQLite lacks is translated at run time; the program's SQL text stays as it is.
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Date] = 7
    End Enum

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Public Class OleDbConnection
        Implements IDisposable
        Public Property ConnectionString As String = ""
        Friend Inner As SqliteConnection
        Private ReadOnly attached As New Dictionary(Of String, String)

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(JetStr))
            SqliteFunction.RegisterFunction(GetType(JetFormat))
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>Opens the file that Data Source names; a missing file fails, as with Jet.</summary>
        Public Sub Open()
            ' Only Data Source is read. Provider and any Jet database password in the string are
            ' ignored, unlike Jet, which opens a password-protected file only when given its
            ' password.
            Dim file As String = Regex.Match(ConnectionString, "Data Source\s*=\s*'?([^';]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Inner = New SqliteConnection("Data Source=" & file.Replace("\", "/") & ";FailIfMissing=True")
            Inner.Open()
        End Sub

        Public Sub Close()
            If Inner IsNot Nothing Then Inner.Close()
            Inner = Nothing
            attached.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        ''' <summary>
        ''' The isolation level is ignored.
        ''' </summary>
        Public Function BeginTransaction(Optional level As IsolationLevel = IsolationLevel.Unspecified) As OleDbTransaction
            Return New OleDbTransaction With {.Inner = Inner.BeginTransaction()}
        End Function

        ''' <summary>The file's tables, one row each with TABLE_NAME.</summary>
        Public Function GetOleDbSchemaTable(schema As Guid, restrictions As Object()) As DataTable
            ' schema and restrictions are ignored, so every call lists the tables in
            ' sqlite_master, all typed TABLE, whereas OleDb filters by the restrictions and also
            ' reports views and system tables.
            Return New OleDbCommand("SELECT name AS TABLE_NAME, 'TABLE' AS TABLE_TYPE FROM sqlite_master WHERE type='table'", Me).ToTable()
        End Function

        ''' <summary>Attaches another database file once and gives the name it is reached by.</summary>
        Friend Function Attach(file As String) As String
            file = file.Replace("\", "/")
            If Not attached.ContainsKey(file) Then
                If Not IO.File.Exists(file) Then Throw New IO.FileNotFoundException("Не найден файл " & file)
                attached(file) = "ext" & attached.Count
                Using c As SqliteCommand = Inner.CreateCommand()
                    c.CommandText = "ATTACH DATABASE ? AS " & attached(file)
                    c.Parameters.Add(New SqliteParameter With {.Value = file})
                    c.ExecuteNonQuery()
                End Using
            End If
            Return attached(file)
        End Function
    End Class

    Public Class OleDbTransaction
        Friend Inner As SqliteTransaction

        Public Sub Commit()
            Inner.Commit()
        End Sub

        Public Sub Rollback()
            Inner.Rollback()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    ''' <summary>Parameters bind to the ? marks in the order they are added; names are labels only.</summary>
    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = name, .Value = value}
            Add(p)
            Return p
        End Function

        ''' <summary>
        ''' The type is ignored here, whereas OleDb's Add sets it as the parameter's OleDbType.
        ''' </summary>
        Public Overloads Function Add(name As String, type As OleDbType) As OleDbParameter
            Return AddWithValue(name, Nothing)
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(commandText As String, Optional connection As OleDbConnection = Nothing)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Private Function Prepare(sql As String) As SqliteCommand
            Dim c As SqliteCommand = Connection.Inner.CreateCommand()
            c.CommandText = Jet.Translate(sql, Connection)
            If Transaction IsNot Nothing Then c.Transaction = Transaction.Inner
            For Each p As OleDbParameter In Parameters
                Dim v As Object = p.Value
                ' Dates are bound as text and Booleans as 1 or 0, whereas Jet stores a date as a
                ' number and True as -1, so a stored True reads back as 1. A Decimal passes
                ' through Double and can lose digits.
                If TypeOf v Is Date Then v = CDate(v).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
                If TypeOf v Is Decimal Then v = CDbl(v)
                If TypeOf v Is Boolean Then v = If(CBool(v), 1, 0)
                c.Parameters.Add(New SqliteParameter With {.Value = If(v, DBNull.Value)})
            Next
            Return c
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using c As SqliteCommand = Prepare(CommandText)
                Return c.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using c As SqliteCommand = Prepare(CommandText)
                Return c.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(New DataTableReader(ToTable()))
        End Function

        ''' <summary>The result as a table; a Jet crosstab gives one row per group and one column per pivot value.</summary>
        Friend Function ToTable() As DataTable
            ' Only a TRANSFORM that uses First() is recognised; any other TRANSFORM reaches SQLite
            ' unchanged and fails there. Rows whose pivot value is Null get no column here,
            ' whereas Jet gives them a column named <>.
            Dim m As Match = Regex.Match(CommandText, "^\s*TRANSFORM\s+First\((?<v>[^)]+)\)\s+AS\s+\S+\s+SELECT\s+(?<s>.+?)\s+FROM\s+(?<f>.+?)\s+GROUP BY\s+(?<g>.+?)\s+PIVOT\s+(?<p>.+?);?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then Return Run(CommandText)
            Dim src As DataTable = Run(String.Format("SELECT {0}, {1} AS PivotValue_, {2} AS FirstValue_ FROM {3} ORDER BY {4}", m.Groups("s").Value, m.Groups("p").Value, m.Groups("v").Value, m.Groups("f").Value, m.Groups("g").Value))
            Dim keys As Integer = src.Columns.Count - 2
            Dim res As New DataTable
            For i As Integer = 0 To keys - 1
                res.Columns.Add(src.Columns(i).ColumnName, src.Columns(i).DataType)
            Next
            Dim heads = (From r As DataRow In src.Rows Where Not IsDBNull(r(keys)) Select r(keys)).Distinct().OrderBy(Function(x) x).ToList()
            For Each h In heads
                res.Columns.Add(h.ToString(), GetType(Object))
            Next
            Dim groups As New Dictionary(Of String, DataRow)
            For Each r As DataRow In src.Rows
                Dim key As String = String.Join(ChrW(1), r.ItemArray.Take(keys).Select(Function(x) x.ToString()))
                If Not groups.ContainsKey(key) Then
                    groups(key) = res.Rows.Add(r.ItemArray.Take(keys).ToArray())
                End If
                If Not IsDBNull(r(keys)) AndAlso IsDBNull(groups(key)(r(keys).ToString())) Then groups(key)(r(keys).ToString()) = r(keys + 1)
            Next
            Return res
        End Function

        Private Function Run(sql As String) As DataTable
            Dim t As New DataTable
            Using c As SqliteCommand = Prepare(sql), r As SqliteDataReader = c.ExecuteReader()
                For i As Integer = 0 To r.FieldCount - 1
                    Dim name As String = r.GetName(i), n As String = name, k As Integer = 1
                    While t.Columns.Contains(n)
                        n = name & k
                        k += 1
                    End While
                    t.Columns.Add(n, If(String.IsNullOrEmpty(r.GetDataTypeName(i)), GetType(Object), r.GetFieldType(i)))
                Next
                Dim values(r.FieldCount - 1) As Object
                While r.Read()
                    r.GetValues(values)
                    t.Rows.Add(values)
                End While
            End Using
            Return t
        End Function
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Public Property SelectCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(selectCommandText As String, connection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, connection)
        End Sub

        Public Function Fill(table As DataTable) As Integer
            Dim src As DataTable = SelectCommand.ToTable()
            table.Load(New DataTableReader(src))
            Return src.Rows.Count
        End Function

        ''' <summary>Adds the rows to the named table, making it when the set lacks it.</summary>
        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            If Not dataSet.Tables.Contains(srcTable) Then dataSet.Tables.Add(srcTable)
            Return Fill(dataSet.Tables(srcTable))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Reads a result that the command has already fetched.</summary>
    Public Class OleDbDataReader
        Inherits DbDataReader
        Private ReadOnly r As DataTableReader

        Friend Sub New(reader As DataTableReader)
            r = reader
        End Sub

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return r(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return r(name)
            End Get
        End Property
        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return r.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return r.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return r.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return -1
            End Get
        End Property
        Public Overrides Sub Close()
            r.Close()
        End Sub
        Public Overrides Function GetSchemaTable() As DataTable
            Return r.GetSchemaTable()
        End Function
        Public Overrides Function Read() As Boolean
            Return r.Read()
        End Function
        ''' <summary>
        ''' Only one result set is fetched, so this never moves on, unlike OleDb with a batch of
        ''' statements.
        ''' </summary>
        Public Overrides Function NextResult() As Boolean
            Return False
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return r.GetEnumerator()
        End Function
        Public Overrides Function GetName(ordinal As Integer) As String
            Return r.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(name As String) As Integer
            Return r.GetOrdinal(name)
        End Function
        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return r.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return r.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return r.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(values() As Object) As Integer
            Return r.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return r.IsDBNull(ordinal)
        End Function
        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return r.GetBoolean(ordinal)
        End Function
        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return r.GetByte(ordinal)
        End Function
        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return r.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return r.GetChar(ordinal)
        End Function
        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return r.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Return r.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return r.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return r.GetDouble(ordinal)
        End Function
        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return r.GetFloat(ordinal)
        End Function
        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return r.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return r.GetInt16(ordinal)
        End Function
        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return r.GetInt32(ordinal)
        End Function
        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return r.GetInt64(ordinal)
        End Function
        Public Overrides Function GetString(ordinal As Integer) As String
            Return r.GetString(ordinal)
        End Function
    End Class

    ''' <summary>Rewrites the Jet constructs of the program's SQL that SQLite lacks.</summary>
    Friend Module Jet
        ''' <summary>
        ''' Date literals are rewritten only in the m/d/yyyy form with a four-digit year, so other
        ''' Jet date forms reach SQLite unchanged. Also, + becomes || only next to a string literal,
        ''' so + between two text columns stays an addition in SQLite.
        ''' </summary>
        Friend Function Translate(sql As String, conn As OleDbConnection) As String
            ' [MS Access;DATABASE=file;PWD=...].[Table]: the other file, attached
            sql = Regex.Replace(sql, "\[MS Access;DATABASE=([^;\]]+)[^\]]*\]\.", Function(m) conn.Attach(m.Groups(1).Value) & ".")
            ' #m/d/yyyy# date literals, in the text form dates are stored in
            sql = Regex.Replace(sql, "#(\d{1,2})/(\d{1,2})/(\d{4})#", Function(m) New Date(CInt(m.Groups(3).Value), CInt(m.Groups(1).Value), CInt(m.Groups(2).Value)).ToString("\'yyyy-MM-dd HH:mm:ss\'", CultureInfo.InvariantCulture))
            sql = Regex.Replace(sql, "DELETE\s+\*\s+FROM", "DELETE FROM", RegexOptions.IgnoreCase)
            ' UPDATE T SET T.col = ...: the SET targets lose their table name
            Dim u As Match = Regex.Match(sql, "^(\s*UPDATE\s+\S+\s+SET\s)(.*?)(\sWHERE\s.*)?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If u.Success Then sql = u.Groups(1).Value & Regex.Replace(u.Groups(2).Value, "(^|,)\s*[\w\[\]]+\.([\w\[\]]+)\s*=", "$1 $2 =") & u.Groups(3).Value
            ' + joining text next to a string literal
            sql = Regex.Replace(sql, "'\s*\+", "'||")
            sql = Regex.Replace(sql, "\+\s*'", "||'")
            ' an ORDER BY before UNION moves to the end
            sql = Regex.Replace(sql, "^(SELECT\s.*?)\s+ORDER BY\s+(\S+)\s+(UNION\s.*?);?\s*$", "$1 $3 ORDER BY $2", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Return sql
        End Function
    End Module

    ''' <summary>Jet's Str(): a number as text, with a leading space when it is not negative.</summary>
    <SqliteFunction(Name:="Str", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetStr
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Return If(IsDBNull(args(0)), args(0), Microsoft.VisualBasic.Str(args(0)))
        End Function
    End Class

    ''' <summary>Jet's FORMAT() of a number, without group separators so SQLite can reckon with it.</summary>
    <SqliteFunction(Name:="FORMAT", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetFormat
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If IsDBNull(args(0)) Then Return args(0)
            ' The format codes are .NET's, not Jet's, and the invariant culture always gives a
            ' point as decimal separator, whereas Jet follows the regional settings.
            Return CDbl(args(0)).ToString(CStr(args(1)).Replace(",", ""), CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace
