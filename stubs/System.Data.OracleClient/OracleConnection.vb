'スタンドイン: Oracle クライアントの代わりに Npgsql で PostgreSQL へ接続する。
'Oracle の接続文字列 (Data Source=ホスト[:ポート]/サービス;User Id=..;Password=..) を
'Npgsql のホスト・ポート・データベース・ユーザー・パスワードに読み替える。
Imports Npgsql

Public Class OracleConnection

    Private mstrConnectionString As String = ""
    Friend mcnnNpgsql As NpgsqlConnection

    Public Sub New()
    End Sub

    Public Sub New(ByVal strConnectionString As String)
        mstrConnectionString = strConnectionString
    End Sub

    Public Property ConnectionString() As String
        Get
            Return mstrConnectionString
        End Get
        Set(ByVal value As String)
            mstrConnectionString = value
        End Set
    End Property

    Public ReadOnly Property State() As ConnectionState
        Get
            If mcnnNpgsql Is Nothing Then Return ConnectionState.Closed
            Return mcnnNpgsql.State
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Oracle client, reopening replaces the connection instead of throwing, and a Data
    ''' Source lacking "/service" fails rather than naming a net service alias.
    ''' </summary>
    Public Sub Open()
        Dim objBuilder As New NpgsqlConnectionStringBuilder
        Dim objOracle As New Common.DbConnectionStringBuilder
        objOracle.ConnectionString = mstrConnectionString

        Dim astrSource() As String = CStr(objOracle("Data Source")).Split("/"c)
        Dim astrHost() As String = astrSource(0).Split(":"c)
        With objBuilder
            .Host = astrHost(0)
            If astrHost.Length > 1 Then .Port = CInt(astrHost(1))
            .Database = astrSource(1)
            .Username = CStr(objOracle("User Id"))
            .Password = CStr(objOracle("Password"))
        End With

        mcnnNpgsql = New NpgsqlConnection(objBuilder.ConnectionString)
        mcnnNpgsql.Open()
    End Sub

    Public Sub Close()
        If mcnnNpgsql IsNot Nothing Then mcnnNpgsql.Close()
    End Sub

End Class
