Imports System.IO
Imports NUnit.Framework

''' <summary>
''' Each test works in its own temporary folder that holds only an INI subfolder with a copy of the
''' settings file, so settings written back by psb共通終了 and the ERR.LOG appended by the log test
''' never reach the copy in the test directory.
''' </summary>
<TestFixture>
Public Class CommDBTests

    Private mstrDir As String

    <SetUp>
    Public Sub subSetUp()
        ' The "N" format gives 32 hex digits with no hyphens, so every test gets a fresh folder
        ' name.
        mstrDir = Path.Combine(Path.GetTempPath(), "commdb_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(mstrDir, "INI"))
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "INI", clsCommDB.mclsCommDB.C_XML_FILE), _
                  Path.Combine(mstrDir, "INI", clsCommDB.mclsCommDB.C_XML_FILE))
    End Sub

    <TearDown>
    Public Sub subTearDown()
        Directory.Delete(mstrDir, True)
    End Sub

    <Test>
    Public Sub 設定を読み書き戻す()
        ' The first object reads 会社 1 and 名称 本部, changes only 担当者, and psb共通終了 writes it back. A
        ' second object over the same folder then sees "00042" while 名称 is still 本部, so the write
        ' keeps the other fields.
        Dim objCommDB As New clsCommDB.mclsCommDB With {.mstrPATH = mstrDir}
        Assert.That(objCommDB.pfc共通開始(Nothing), [Is].True)
        Assert.That(objCommDB.Xml初期設定.Xml会社, [Is].EqualTo("1"))
        Assert.That(objCommDB.Xml初期設定.Xml名称, [Is].EqualTo("本部"))

        objCommDB.Xml初期設定.Xml担当者 = "00042"
        objCommDB.psb共通終了()

        Dim objAgain As New clsCommDB.mclsCommDB With {.mstrPATH = mstrDir}
        objAgain.pfc共通開始(Nothing)
        Assert.That(objAgain.Xml初期設定.Xml担当者, [Is].EqualTo("00042"))
        Assert.That(objAgain.Xml初期設定.Xml名称, [Is].EqualTo("本部"))
    End Sub

    <Test>
    Public Sub 設定ファイルが無ければ開始できず書戻しもしない()
        ' The folder "none" is never created, so pfc共通開始 returns False, and the later check proves
        ' that psb共通終了 does not create it after a failed start.
        Dim objCommDB As New clsCommDB.mclsCommDB With {.mstrPATH = Path.Combine(mstrDir, "none")}
        Assert.That(objCommDB.pfc共通開始(Nothing), [Is].False)
        objCommDB.psb共通終了()
        Assert.That(Directory.Exists(Path.Combine(mstrDir, "none")), [Is].False)
    End Sub

    <Test>
    Public Sub 接続を開き断られれば偽を返す()
        Dim objCommDB As New clsCommDB.mclsCommDB With {.mstrPATH = mstrDir}
        objCommDB.pfc共通開始(Nothing)
        Assert.That(objCommDB.pfcDBOpen(), [Is].True)
        Assert.That(objCommDB.mcnnMate.State, [Is].EqualTo(ConnectionState.Open))
        objCommDB.mcnnMate.Close()

        ' Only the password differs from a working string in the same host:port/database form, so
        ' a False result with a Closed connection shows that a refused login is reported rather
        ' than thrown.
        Dim objRefused As New clsCommDB.mclsCommDB With {.mstrPATH = mstrDir}
        objRefused.pfc共通開始(Nothing)
        objRefused.Xml初期設定.Xmlオラクル = "Data Source=127.0.0.1:5432/mate;User Id=mate;Password=wrong"
        Assert.That(objRefused.pfcDBOpen(), [Is].False)
        Assert.That(objRefused.mcnnMate.State, [Is].EqualTo(ConnectionState.Closed))
    End Sub

    <Test>
    Public Sub サーバーの日付と時刻()
        Dim objCommDB As clsCommDB.mclsCommDB = FncCommDB()
        objCommDB.pfcGetSysdate()
        ' Both values are integers in digit form, e.g. 20260105 and 103015; the range of 100 below
        ' now lets the server clock read up to one minute earlier in HHmmss terms.
        Assert.That(objCommDB.mintSYSDATE, [Is].EqualTo(CInt(Format(Now, "yyyyMMdd"))))
        Dim intNow As Integer = CInt(Format(Now, "HHmmss"))
        Assert.That(objCommDB.mintSYSDATE_Time, [Is].InRange(intNow - 100, intNow))
        objCommDB.mcnnMate.Close()
    End Sub

    <Test>
    Public Sub メッセージは番号ごと_0は空()
        Dim objCommDB As clsCommDB.mclsCommDB = FncCommDB()
        objCommDB.FncGET_MSG(45, 46)
        Assert.That(objCommDB.mstrMsg_1, [Is].EqualTo("抽出件数は"))
        Assert.That(objCommDB.mstrMsg_2, [Is].EqualTo("件です。"))

        ' Number 0 yields an empty text, so only the second slot is filled; the panel message in
        ' the form tests puts a count between the texts of 45 and 46.
        objCommDB.FncGET_MSG(0, 16)
        Assert.That(objCommDB.mstrMsg_1, [Is].EqualTo(""))
        Assert.That(objCommDB.mstrMsg_2, [Is].EqualTo("は不正な範囲指定です。"))
        objCommDB.mcnnMate.Close()
    End Sub

    <Test>
    Public Sub エラーログに時刻とプログラムとSQLを追記する()
        Dim objCommDB As New clsCommDB.mclsCommDB With {.mstrPATH = mstrDir}
        objCommDB.pfc共通開始(Nothing)
        objCommDB.psbログ出力ERR("FrmDENP_GET", "SELECT 1", Nothing)
        objCommDB.psbログ出力ERR("FrmDENP_GET", "SELECT 2", Nothing)

        ' Each call appends one Shift_JIS line holding time, program name and SQL separated by
        ' tabs, and the fresh folder guarantees exactly two lines.
        Dim astrLines() As String = File.ReadAllLines(Path.Combine(mstrDir, "ERR.LOG"), Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.That(astrLines.Length, [Is].EqualTo(2))
        Assert.That(astrLines(1), Does.Match("^\d{4}/\d\d/\d\d \d\d:\d\d:\d\d\tFrmDENP_GET\tSELECT 2$"))
    End Sub

    <Test>
    Public Sub 元のSQLの形で読める_NVLと全角空白()
        ' MEMO1 is NULL in slip 7 and a full-width space in slip 8. The query keeps Oracle's NVL
        ' and a full-width space before AND, and both rows must still pass DELDATE = 0, which the
        ' inserts leave to the table default.
        subExec("DELETE FROM URTZT", _
                "INSERT INTO URTZT (KAISYA, S_DATE, TENPO, KUBN, DENP, MEMO1) VALUES (1, 20260101, 1, 1, 7, NULL)", _
                "INSERT INTO URTZT (KAISYA, S_DATE, TENPO, KUBN, DENP, MEMO1) VALUES (1, 20260101, 1, 1, 8, '　')")
        Dim objCommDB As clsCommDB.mclsCommDB = FncCommDB()
        Dim cmd As New OracleClient.OracleCommand With {.Connection = objCommDB.mcnnMate, _
            .CommandText = " SELECT NVL(A.DENP , 0 ) AS DENP ,NVL(A.MEMO1 ,' ') AS MEMO FROM URTZT A " & _
                           " WHERE A.KAISYA = 1 　AND A.DELDATE = 0 ORDER BY A.DENP"}
        Dim dtb As New DataTable
        Using dtr As OracleClient.OracleDataReader = cmd.ExecuteReader()
            dtb.Load(dtr, LoadOption.OverwriteChanges)
        End Using

        Assert.That(dtb.Rows.Count, [Is].EqualTo(2))
        Assert.That(dtb.Rows(0)("MEMO"), [Is].EqualTo(" "))
        Assert.That(dtb.Rows(1)("MEMO"), [Is].EqualTo("　"))
        objCommDB.mcnnMate.Close()
    End Sub

End Class
