'スタンドイン: Oracle のコマンドを Npgsql のコマンドで実行する。
'Oracle サーバーと同じく、文字列リテラルの外の全角空白 (U+3000) は空白として扱う。
Imports Npgsql

Public Class OracleCommand

    Public Property CommandText() As String = ""
    Public Property Connection() As OracleConnection
    Public ReadOnly Property Parameters() As New OracleParameterCollection

    Public Sub New()
    End Sub

    Public Sub New(ByVal strCommandText As String, ByVal cnnConnection As OracleConnection)
        CommandText = strCommandText
        Connection = cnnConnection
    End Sub

    '結果はすべて読み込んでから返す (読込後は接続を占有しない)
    Public Function ExecuteReader() As OracleDataReader
        ' In this stub, every row is fetched through Npgsql into a DataTable before the reader is
        ' returned, so a large result is held in memory all at once; the System.Data.OracleClient
        ' reader instead fetches rows from the server as Read is called.
        Dim dtbData As New DataTable
        ' If Connection is left as Nothing, this stub fails here with a NullReferenceException,
        ' whereas the OracleClient ExecuteReader throws InvalidOperationException.
        Using cmdNpgsql As New NpgsqlCommand(FncSQL_Blank(CommandText), Connection.mcnnNpgsql)
            For Each objParam As KeyValuePair(Of String, Object) In Parameters.mlstParams
                cmdNpgsql.Parameters.AddWithValue(objParam.Key.TrimStart(":"c), objParam.Value)
            Next
            Using dtrNpgsql As NpgsqlDataReader = cmdNpgsql.ExecuteReader()
                dtbData.Load(dtrNpgsql)
            End Using
        End Using
        Return New OracleDataReader(dtbData)
    End Function

    Private Shared Function FncSQL_Blank(ByVal strSQL As String) As String
        Dim sbSQL As New System.Text.StringBuilder(strSQL)
        Dim blnLiteral As Boolean = False
        For intI As Integer = 0 To sbSQL.Length - 1
            If sbSQL(intI) = "'"c Then
                blnLiteral = Not blnLiteral
            ElseIf sbSQL(intI) = ChrW(&H3000) AndAlso Not blnLiteral Then
                sbSQL(intI) = " "c
            End If
        Next
        Return sbSQL.ToString()
    End Function

End Class

Public Class OracleParameterCollection

    Friend mlstParams As New List(Of KeyValuePair(Of String, Object))

    ''' <summary>
    ''' In OracleClient, AddWithValue returns the new OracleParameter; this stub returns nothing and
    ''' keeps only the name and value.
    ''' </summary>
    Public Sub AddWithValue(ByVal strName As String, ByVal objValue As Object)
        mlstParams.Add(New KeyValuePair(Of String, Object)(strName, objValue))
    End Sub

End Class

''' <summary>
''' This stub offers only the DbDataReader members, so the Oracle-typed getters of the OracleClient
''' reader, such as GetOracleString, are absent.
''' </summary>
Public Class OracleDataReader
    Inherits Common.DbDataReader

    '読み込んだ結果をそのまま DataTableReader で返す
    Private ReadOnly mdtrData As DataTableReader

    Friend Sub New(ByVal dtbData As DataTable)
        mdtrData = dtbData.CreateDataReader()
    End Sub

    Public Overrides ReadOnly Property Depth() As Integer
        Get
            Return mdtrData.Depth
        End Get
    End Property
    Public Overrides ReadOnly Property FieldCount() As Integer
        Get
            Return mdtrData.FieldCount
        End Get
    End Property
    Public Overrides ReadOnly Property HasRows() As Boolean
        Get
            Return mdtrData.HasRows
        End Get
    End Property
    Public Overrides ReadOnly Property IsClosed() As Boolean
        Get
            Return mdtrData.IsClosed
        End Get
    End Property
    Public Overrides ReadOnly Property RecordsAffected() As Integer
        Get
            Return mdtrData.RecordsAffected
        End Get
    End Property
    Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
        Get
            Return mdtrData(ordinal)
        End Get
    End Property
    Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
        Get
            Return mdtrData(name)
        End Get
    End Property
    Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
        Return mdtrData.GetBoolean(ordinal)
    End Function
    Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
        Return mdtrData.GetByte(ordinal)
    End Function
    Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
        Return mdtrData.GetChar(ordinal)
    End Function
    Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
        Return mdtrData.GetDataTypeName(ordinal)
    End Function
    Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
        Return mdtrData.GetDateTime(ordinal)
    End Function
    Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
        Return mdtrData.GetDecimal(ordinal)
    End Function
    Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
        Return mdtrData.GetDouble(ordinal)
    End Function
    Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
        Return mdtrData.GetFieldType(ordinal)
    End Function
    Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
        Return mdtrData.GetFloat(ordinal)
    End Function
    Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
        Return mdtrData.GetGuid(ordinal)
    End Function
    Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
        Return mdtrData.GetInt16(ordinal)
    End Function
    Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
        Return mdtrData.GetInt32(ordinal)
    End Function
    Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
        Return mdtrData.GetInt64(ordinal)
    End Function
    Public Overrides Function GetName(ByVal ordinal As Integer) As String
        Return mdtrData.GetName(ordinal)
    End Function
    Public Overrides Function GetString(ByVal ordinal As Integer) As String
        Return mdtrData.GetString(ordinal)
    End Function
    Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
        Return mdtrData.GetValue(ordinal)
    End Function
    Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
        Return mdtrData.IsDBNull(ordinal)
    End Function
    Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
        Return mdtrData.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function
    Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
        Return mdtrData.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function
    Public Overrides Function GetOrdinal(ByVal name As String) As Integer
        Return mdtrData.GetOrdinal(name)
    End Function
    Public Overrides Function GetValues(ByVal values() As Object) As Integer
        Return mdtrData.GetValues(values)
    End Function
    Public Overrides Function GetEnumerator() As IEnumerator
        Return mdtrData.GetEnumerator()
    End Function
    Public Overrides Function GetSchemaTable() As DataTable
        Return mdtrData.GetSchemaTable()
    End Function
    Public Overrides Function NextResult() As Boolean
        Return mdtrData.NextResult()
    End Function
    Public Overrides Function Read() As Boolean
        Return mdtrData.Read()
    End Function
    Public Overrides Sub Close()
        mdtrData.Close()
    End Sub

End Class
