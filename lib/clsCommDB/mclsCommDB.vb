Imports System.IO
Imports System.Data.OracleClient

'共通設定とデータベースの共通クラス
Public Class mclsCommDB

    '初期設定 (INI\共通初期設定.XML)
    Public Structure XmlSyokiData
        ''' <summary>
        ''' XmlSerializer maps each field to an element of the same name; every setting is a string,
        ''' so numeric ones such as Xml会社 are converted by callers.
        ''' </summary>
        Dim Xml会社 As String
        Dim Xml店舗 As String
        Dim Xml名称 As String
        Dim Xml端末 As String
        Dim Xml端末名称 As String
        Dim Xml担当者 As String
        Dim Xml複数起動 As String
        Dim Xmlオラクル As String
        Dim XmlCSV_READ_PATH As String
        Dim XmlCSV_READ_PATHLast As String
        Dim XmlCSV_READ_Last As String
        Dim XmlCSV_WRITE_PATH As String
        Dim XmlCSV_WRITE_PATHLast As String
        Dim XmlCSV_WRITE_Last As String
        Dim XmlEXCEL_PATH As String
        Dim XmlPDF_PATH As String
        Dim XmlLOG_PATH As String
        Dim XmlLOG As String
        Dim Xml端末Level As String
        Dim Xml担当Level As String
        Dim XmlメンテMode As String
        Dim Xml実行チェック As String
        Dim XmlSuperPassWord As String
        Dim XmlPrintNo As String
        Dim Xml検索 As String
        Dim Xml処理店舗 As String
        Dim Xml週開始曜日 As String
    End Structure

    Public Const C_XML_FILE As String = "共通初期設定.XML"

    ''' <summary>
    ''' This must be set before pfc共通開始, which looks for the settings file in its INI subfolder.
    ''' </summary>
    Public mstrPATH As String = ""              'プログラムのフォルダ
    Public Xml初期設定 As XmlSyokiData           '初期設定
    ''' <summary>
    ''' The connection is created once here and opened by pfcDBOpen; forms and master classes are
    ''' handed this same object.
    ''' </summary>
    Public mcnnMate As New OracleConnection      'DB接続

    ''' <summary>
    ''' This is filled only by pfcGetSysdate.
    ''' </summary>
    Public mintSYSDATE As Integer                'サーバー日付 yyyymmdd
    Public mintSYSDATE_Time As Integer           'サーバー時刻 hhmmss

    Public mstrMsg_1 As String = ""              'メッセージ1
    Public mstrMsg_2 As String = ""              'メッセージ2

    ''' <summary>
    ''' This holds a path only after a successful read, and psb共通終了 writes only when it does.
    ''' </summary>
    Private mstrXml_File As String = ""          '読込んだ設定ファイル
    ''' <summary>
    ''' The same Shift_JIS encoding is used to read and write the settings and to append the log.
    ''' </summary>
    Private ReadOnly mobjShift_JIS As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
    Private ReadOnly mobjSerializer As New Xml.Serialization.XmlSerializer(GetType(XmlSyokiData))

    '==================================================
    ' 機能：共通開始 (初期設定ファイルの読込)
    '==================================================
    Public Function pfc共通開始(ByVal objCaller As Object) As Boolean
        Dim strFile As String = Path.Combine(mstrPATH, "INI", C_XML_FILE)

        ' Any failure, such as a missing file or bad XML, returns False without recording the
        ' path.
        Try
            Using objReader As New StreamReader(strFile, mobjShift_JIS)
                Xml初期設定 = CType(mobjSerializer.Deserialize(objReader), XmlSyokiData)
            End Using
        Catch ex As Exception
            Return False
        End Try
        mstrXml_File = strFile
        Return True
    End Function

    '==================================================
    ' 機能：共通終了 (初期設定ファイルへ書戻し)
    '==================================================
    Public Sub psb共通終了()
        ' If the settings were never read, nothing is written, so a failed start does not create
        ' or overwrite the file.
        If mstrXml_File = "" Then Exit Sub
        ' False overwrites the file, and every field goes back out, including values changed in
        ' memory.
        Using objWriter As New StreamWriter(mstrXml_File, False, mobjShift_JIS)
            mobjSerializer.Serialize(objWriter, Xml初期設定)
        End Using
    End Sub

    '==================================================
    ' 機能：データベース接続
    '==================================================
    Public Function pfcDBOpen() As Boolean
        Try
            ' Any failure to open, including an empty or bad connection string, is reported as
            ' False.
            mcnnMate.ConnectionString = Xml初期設定.Xmlオラクル
            mcnnMate.Open()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    '==================================================
    ' 機能：サーバーの日付・時刻を取得
    '==================================================
    Public Sub pfcGetSysdate()
        ' Both values come from one statement on the server, so date and time agree; CInt drops
        ' leading zeros, so a server time of 09:05:07 is stored as 90507.
        Dim dtbDate As DataTable = FncSQL_DataTable(mcnnMate, _
            "SELECT TO_CHAR(SYSDATE, 'YYYYMMDD') AS SDATE, TO_CHAR(SYSDATE, 'HH24MISS') AS STIME FROM DUAL")
        mintSYSDATE = CInt(dtbDate.Rows(0)("SDATE"))
        mintSYSDATE_Time = CInt(dtbDate.Rows(0)("STIME"))
    End Sub

    '==================================================
    ' 機能：メッセージの取得 (0 はメッセージ無し)
    '==================================================
    Public Function FncGET_MSG(ByVal intMsg1 As Integer, ByVal intMsg2 As Integer) As Boolean
        ' Both numbers are looked up in one query; a number with no row leaves its message empty.
        Dim dtbMsg As DataTable = FncSQL_DataTable(mcnnMate, _
            "SELECT MSGNO, MSG FROM MSGMF WHERE MSGNO IN (:P0, :P1)", intMsg1, intMsg2)

        ' The old messages are cleared first, so a miss never leaves text from an earlier call.
        mstrMsg_1 = ""
        mstrMsg_2 = ""
        For Each drwMsg As DataRow In dtbMsg.Rows
            ' Both tests run on each row, so when the two numbers are equal, both messages get the
            ' same text.
            If CInt(drwMsg("MSGNO")) = intMsg1 Then mstrMsg_1 = CStr(drwMsg("MSG"))
            If CInt(drwMsg("MSGNO")) = intMsg2 Then mstrMsg_2 = CStr(drwMsg("MSG"))
        Next
        ' This is True when at least one message was found, even if the other was not.
        Return dtbMsg.Rows.Count > 0
    End Function

    '==================================================
    ' 機能：エラーログ出力 (時刻・プログラムID・SQL)
    '==================================================
    Public Sub psbログ出力ERR(ByVal strPGMID As String, ByVal strSQL As String, ByVal objEx As Exception)
        Dim strFolder As String = Xml初期設定.XmlLOG_PATH
        ' When no log folder is configured, ERR.LOG goes in the program folder.
        If strFolder = "" Then strFolder = mstrPATH
        Dim strLine As String = Format(Now, "yyyy/MM/dd HH:mm:ss") & vbTab & strPGMID & vbTab & strSQL
        If objEx IsNot Nothing Then strLine &= vbTab & objEx.Message

        ' AppendAllText creates the file if it does not exist and adds one tab-separated line for
        ' each call.
        File.AppendAllText(Path.Combine(strFolder, "ERR.LOG"), strLine & vbCrLf, mobjShift_JIS)
    End Sub

    '==================================================
    ' 機能：SQL の結果を DataTable で返す (値は :P0, :P1 … の順にパラメータで渡す)
    '==================================================
    Public Function FncSQL_DataTable(ByVal cnnMate As OracleConnection, ByVal strSQL As String, _
                                     ByVal ParamArray objValues() As Object) As DataTable
        Dim dtbData As New DataTable
        Dim cmdMate As New OracleCommand(strSQL, cnnMate)
        ' Parameters are named :P0, :P1 … in array order, so the SQL must use exactly these names;
        ' an empty array adds none.
        For intI As Integer = 0 To objValues.Length - 1
            cmdMate.Parameters.AddWithValue(":P" & intI, objValues(intI))
        Next

        ' The connection must already be open, and Load takes its column names from the query's
        ' aliases.
        Using dtrData As OracleDataReader = cmdMate.ExecuteReader()
            dtbData.Load(dtrData)
        End Using
        Return dtbData
    End Function

End Class
