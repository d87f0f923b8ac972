Imports Npgsql

'テスト用: データベースへの行の投入と、共通クラスの開始
Public Module TestDb

    Public Const C_ORACLE As String = "Data Source=127.0.0.1:5432/mate;User Id=mate;Password=mate"
    Private Const C_NPGSQL As String = "Host=127.0.0.1;Port=5432;Database=mate;Username=mate;Password=mate"

    Public Sub subExec(ByVal ParamArray astrSQL() As String)
        ' Each call opens its own connection and runs the statements in order without a
        ' transaction. Each statement commits on its own, and a failing one throws while the
        ' earlier ones stay applied.
        Using cnn As New NpgsqlConnection(C_NPGSQL)
            cnn.Open()
            For Each strSQL As String In astrSQL
                Using cmd As New NpgsqlCommand(strSQL, cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    '設定ファイルを読み、データベースを開いた共通クラス
    Public Function FncCommDB() As clsCommDB.mclsCommDB
        Dim objCommDB As New clsCommDB.mclsCommDB
        ' The path is set before the start call, so that call works from the test output
        ' directory.
        objCommDB.mstrPATH = NUnit.Framework.TestContext.CurrentContext.TestDirectory
        objCommDB.pfc共通開始(Nothing)
        objCommDB.pfcDBOpen()
        Return objCommDB
    End Function

End Module

'データベースを開いた共通クラスを持つテスト
Public MustInherit Class DbTest

    Protected mobjCommDB As clsCommDB.mclsCommDB

    <NUnit.Framework.SetUp>
    Public Sub subDBOpen()
        mobjCommDB = FncCommDB()
    End Sub

    <NUnit.Framework.TearDown>
    Public Sub subDBClose()
        ' Only the connection is closed. SetUp builds a new common object before every test, so no
        ' object is shared between tests.
        mobjCommDB.mcnnMate.Close()
    End Sub

End Class
