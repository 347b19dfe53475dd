' Stand-in for Oracle's ODP.NET client (namespace Oracle.DataAccess.Client), which needs Windows,
' Oracle's native client and an Oracle server, none of which run here. It is not Oracle's code:
' it holds only the members that clsYKaikei calls and hands the SQL on to SQLite through
' Microsoft.Data.Sqlite. Three things of Oracle are kept: NVL, the full-width space taken as white
' space, and a command running in its connection's open transaction.

''' <summary>
''' 接続。ConnectionString はそのまま SQLite に渡す (例: Data Source=ykaikei.db)。
''' </summary>
Public Class OracleConnection

    Public Property ConnectionString As String

    Friend mcnnSqlite As SqliteConnection
    ''' <summary>
    ''' BeginTransaction から Commit / Rollback までの間だけ保持する。
    ''' </summary>
    Friend mtrnOpen As OracleTransaction

    Public Sub Open()

        mcnnSqlite = New SqliteConnection(ConnectionString)
        mcnnSqlite.Open()

        ' Oracle の NVL(a, b): a が NULL なら b
        mcnnSqlite.CreateFunction("NVL", Function(objA As Object, objB As Object) If(objA Is Nothing, objB, objA))

    End Sub

    Public Sub Close()

        mcnnSqlite.Close()

    End Sub

    Public Function BeginTransaction() As OracleTransaction

        mtrnOpen = New OracleTransaction(Me, mcnnSqlite.BeginTransaction())
        BeginTransaction = mtrnOpen

    End Function

End Class

Public Class OracleTransaction

    Private mcnnOracle As OracleConnection
    Friend mtrnSqlite As SqliteTransaction

    Friend Sub New(ByVal cnnOracle As OracleConnection, ByVal trnSqlite As SqliteTransaction)

        mcnnOracle = cnnOracle
        mtrnSqlite = trnSqlite

    End Sub

    Public Sub Commit()

        mtrnSqlite.Commit()
        mcnnOracle.mtrnOpen = Nothing

    End Sub

    Public Sub Rollback()

        mtrnSqlite.Rollback()
        mcnnOracle.mtrnOpen = Nothing

    End Sub

End Class

Public Class OracleCommand

    Public Property CommandText As String
    Public Property CommandType As CommandType = CommandType.Text
    Public Property Connection As OracleConnection
    ''' <summary>
    ''' ODP.NET と同じく参照しない: コマンドは常に接続の開いているトランザクションで実行する。
    ''' </summary>
    Public Property Transaction As OracleTransaction

    Public Function ExecuteNonQuery() As Integer

        ExecuteNonQuery = FncSqlite_Command().ExecuteNonQuery()

    End Function

    Public Function ExecuteReader() As OracleDataReader

        ExecuteReader = New OracleDataReader(FncSqlite_Command().ExecuteReader())

    End Function

    Private Function FncSqlite_Command() As SqliteCommand

        FncSqlite_Command = Connection.mcnnSqlite.CreateCommand()
        ' SqliteCommand accepts only CommandType.Text and throws for any other value, where
        ' ODP.NET would run a stored procedure.
        FncSqlite_Command.CommandType = CommandType
        ' 全角空白は Oracle では空白、SQLite では名前の一部になる
        FncSqlite_Command.CommandText = Replace(CommandText, ChrW(&H3000), " ")
        If Not Connection.mtrnOpen Is Nothing Then
            FncSqlite_Command.Transaction = Connection.mtrnOpen.mtrnSqlite
        End If

    End Function

End Class

''' <summary>
''' DataTable.Load にも渡されるので DbDataReader を継承し、各メンバーを SQLite のリーダーに渡す。
''' </summary>
Public Class OracleDataReader
    Inherits DbDataReader

    Private mdrdSqlite As SqliteDataReader

    Friend Sub New(ByVal drdSqlite As SqliteDataReader)

        mdrdSqlite = drdSqlite

    End Sub

    Public Overrides Sub Close()
        mdrdSqlite.Close()
    End Sub

    Public Overrides Function GetSchemaTable() As DataTable
        GetSchemaTable = mdrdSqlite.GetSchemaTable()
    End Function

    Public Overrides ReadOnly Property Depth As Integer
        Get
            Depth = mdrdSqlite.Depth
        End Get
    End Property

    Public Overrides ReadOnly Property FieldCount As Integer
        Get
            FieldCount = mdrdSqlite.FieldCount
        End Get
    End Property

    Public Overrides ReadOnly Property HasRows As Boolean
        Get
            HasRows = mdrdSqlite.HasRows
        End Get
    End Property

    Public Overrides ReadOnly Property IsClosed As Boolean
        Get
            IsClosed = mdrdSqlite.IsClosed
        End Get
    End Property

    Public Overrides ReadOnly Property RecordsAffected As Integer
        Get
            RecordsAffected = mdrdSqlite.RecordsAffected
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(ByVal intOrdinal As Integer) As Object
        Get
            Item = mdrdSqlite(intOrdinal)
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(ByVal strName As String) As Object
        Get
            Item = mdrdSqlite(strName)
        End Get
    End Property

    Public Overrides Function Read() As Boolean
        Read = mdrdSqlite.Read()
    End Function

    Public Overrides Function NextResult() As Boolean
        NextResult = mdrdSqlite.NextResult()
    End Function

    Public Overrides Function GetBoolean(ByVal intOrdinal As Integer) As Boolean
        GetBoolean = mdrdSqlite.GetBoolean(intOrdinal)
    End Function

    Public Overrides Function GetByte(ByVal intOrdinal As Integer) As Byte
        GetByte = mdrdSqlite.GetByte(intOrdinal)
    End Function

    Public Overrides Function GetBytes(ByVal intOrdinal As Integer, ByVal lngDataOffset As Long, ByVal bytBuffer() As Byte, ByVal intBufferOffset As Integer, ByVal intLength As Integer) As Long
        GetBytes = mdrdSqlite.GetBytes(intOrdinal, lngDataOffset, bytBuffer, intBufferOffset, intLength)
    End Function

    Public Overrides Function GetChar(ByVal intOrdinal As Integer) As Char
        GetChar = mdrdSqlite.GetChar(intOrdinal)
    End Function

    Public Overrides Function GetChars(ByVal intOrdinal As Integer, ByVal lngDataOffset As Long, ByVal chrBuffer() As Char, ByVal intBufferOffset As Integer, ByVal intLength As Integer) As Long
        GetChars = mdrdSqlite.GetChars(intOrdinal, lngDataOffset, chrBuffer, intBufferOffset, intLength)
    End Function

    Public Overrides Function GetDataTypeName(ByVal intOrdinal As Integer) As String
        GetDataTypeName = mdrdSqlite.GetDataTypeName(intOrdinal)
    End Function

    Public Overrides Function GetDateTime(ByVal intOrdinal As Integer) As Date
        GetDateTime = mdrdSqlite.GetDateTime(intOrdinal)
    End Function

    Public Overrides Function GetDecimal(ByVal intOrdinal As Integer) As Decimal
        GetDecimal = mdrdSqlite.GetDecimal(intOrdinal)
    End Function

    Public Overrides Function GetDouble(ByVal intOrdinal As Integer) As Double
        GetDouble = mdrdSqlite.GetDouble(intOrdinal)
    End Function

    Public Overrides Function GetEnumerator() As IEnumerator
        GetEnumerator = mdrdSqlite.GetEnumerator()
    End Function

    Public Overrides Function GetFieldType(ByVal intOrdinal As Integer) As Type
        GetFieldType = mdrdSqlite.GetFieldType(intOrdinal)
    End Function

    Public Overrides Function GetFloat(ByVal intOrdinal As Integer) As Single
        GetFloat = mdrdSqlite.GetFloat(intOrdinal)
    End Function

    Public Overrides Function GetGuid(ByVal intOrdinal As Integer) As Guid
        GetGuid = mdrdSqlite.GetGuid(intOrdinal)
    End Function

    Public Overrides Function GetInt16(ByVal intOrdinal As Integer) As Short
        GetInt16 = mdrdSqlite.GetInt16(intOrdinal)
    End Function

    Public Overrides Function GetInt32(ByVal intOrdinal As Integer) As Integer
        GetInt32 = mdrdSqlite.GetInt32(intOrdinal)
    End Function

    Public Overrides Function GetInt64(ByVal intOrdinal As Integer) As Long
        GetInt64 = mdrdSqlite.GetInt64(intOrdinal)
    End Function

    Public Overrides Function GetName(ByVal intOrdinal As Integer) As String
        GetName = mdrdSqlite.GetName(intOrdinal)
    End Function

    Public Overrides Function GetOrdinal(ByVal strName As String) As Integer
        GetOrdinal = mdrdSqlite.GetOrdinal(strName)
    End Function

    Public Overrides Function GetString(ByVal intOrdinal As Integer) As String
        GetString = mdrdSqlite.GetString(intOrdinal)
    End Function

    Public Overrides Function GetValue(ByVal intOrdinal As Integer) As Object
        GetValue = mdrdSqlite.GetValue(intOrdinal)
    End Function

    Public Overrides Function GetValues(ByVal objValues() As Object) As Integer
        GetValues = mdrdSqlite.GetValues(objValues)
    End Function

    Public Overrides Function IsDBNull(ByVal intOrdinal As Integer) As Boolean
        IsDBNull = mdrdSqlite.IsDBNull(intOrdinal)
    End Function

End Class
