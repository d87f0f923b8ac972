' Runs the voucher search for a lookup form. Caller-set gintIn fields pick the voucher kind and
' the starting filters, the label arrays hold per-kind captions, and subCboKUBN_Set fills the
' category range combos for the kind in gintInDenpNo. FncGet_Exec runs the query through
' FncSQL_DataTable_EXEC into mdtbData. Then, by row count, it either reports no data, asks before
' showing 2000 rows or more, or calls a kind-specific routine that fills the grid. Function-key
' state lives in the Fkey array, and Fkey_Function copies it to the CntFP key bar. subEnable_True
' and subEnable_False switch the search inputs, the grid and the keys together.
Partial Public Class mFrmSK_DENP_GET

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' FncGet_Exec reads this after a result is shown: in mode 1 it turns the select key on, and in
    ''' any other mode the key stays off.
    ''' </summary>
    Public gintInMode As Integer = 0      '0はNOMAL,1はMUSTモード
    Public gintInMode_Sub As Integer = 0  'MODE
    ''' <summary>
    ''' FncGet_Exec and subCboKUBN_Set branch on this value (32, 33, 35, 37, 38 or 83, 39, 40, 41).
    ''' Any other value fills no grid and adds no category items. The default of 33 gives the single
    ''' 発注単品 category.
    ''' </summary>
    Public gintInDenpNo As Integer = 33

    Public gintInIKaisya As Integer = 0

    ''' <summary>
    ''' Only read for kinds 38 and 83, where it picks the one category item (1, 2, 3, 11 or 12).
    ''' Values 4 to 10 leave the list empty.
    ''' </summary>
    Public gintIn区分 As Integer = 0
    Public gintIn処理日付 As Integer = 0
    Public gintIn伝票日付 As Integer = 0
    Public gintIn店舗 As Integer = 0
    Public glngIn担当者 As Long = 0
    Public gintIn伝票番号 As Integer = 0

    Public gintIn店舗in As Integer = 0
    Public gintIn仕入先 As Integer = 0
    Public gintIn部門 As Integer = 0
    Public glngIn振替Sub As Long = 0
    Public glngIn顧客 As Long = 0

    Public gintIn棚番号 As Integer = 0
    Public gintIn端末番号 As Integer = 0

    Public gintOut仕入先 As Integer = 0
    Public glngOut顧客 As Long = 0
    Public gintOut部門 As Integer = 0
    Public glngOut振替 As Long = 0

    Public gintOutレジ番号 As Integer = 0

    Public gdtbTENPO As New DataTable
    Public gdtbSIIRE As New DataTable
    Public gdtbTANTO As New DataTable
    Public gdtbBUMON As New DataTable
    Public gdtbSNAME As New DataTable

    ''' <summary>
    ''' Holds the rows of the latest query. FncSQL_DataTable_EXEC clears it before each run, so no
    ''' rows from an earlier search remain, and its row count decides which branch FncGet_Exec
    ''' takes.
    ''' </summary>
    Private mdtbData As New DataTable

    Public gstrName As String = "NNS_MATE"        'DBタイトル
    Public gstrVER As String = ""         'DBのVER
    Public gstrPGMID As String = "SK_DENP_GET"    'PGID

    Public Shift_JIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
    Public Xml設定 As XmlData = New XmlData

    Public serializer As New System.Xml.Serialization.XmlSerializer(GetType(XmlData))

    Public gobjCommDB As New clsCommDB.mclsCommDB 'DBｱｸｾｽｸﾗｽ
    Public mcnnMate As New OracleClient.OracleConnection  'DB接続
    ''' <summary>
    ''' One command object is reused for every query; its text and connection are set again on each
    ''' call.
    ''' </summary>
    Private mcmdMate As New OracleClient.OracleCommand    'DBコマンド

    Public gobjTenpo As New clsTENPO.mclsTENPO
    Public gobjTanto As New clsTANTO.mclsTANTO
    Public gobjSiire As New clsSIIRE.mclsSIIRE
    Public gobjKmf As New clsKMF.mclsKMF
    Public gobjBumon As New clsBUMON.mclsBUMON
    Public gobjSName As New clsSNAME.mclsSNAME '0111 顧客名

    Public gobjSystm As New clsSYSTM.mclsSYSTM
    Public gobjSyohn As New clsSYOHN.mclsSYOHN   '0309 商品名
    Public gobjMs_Get As New frmMASTER_GET.mfrmMASTER_GET '0316
    '------

    Public strタイトル() As String = {"発注明細伝票検索", "売上明細伝票検索", "仕入明細伝票検索", "移動(店間移動)伝票検索", "移動(部門振替)伝票検索", "移動(振替－)伝票検索", "移動(振替＋)伝票検索", "棚卸伝票検索", _
                                     "発注ファイル検索", "", "", "", "0"}

    ''' <summary>
    ''' Kind names. subCboKUBN_Set appends entries 3 to 7, 9 and 10 after a code prefix such as "
    ''' 1:".
    ''' </summary>
    Public str種別() As String = {"発注明細", "売上明細", "仕入明細", "移動明細", "移動部門", "移動振替(－)", "移動振替(＋)", "棚卸", _
                                     "発注ファイル", "", "", "", "0"}
    Public str伝票区分() As String = {"伝票区分*:", "伝票区分*:", "伝票区分*:", "伝票区分*:", "伝票区分*:", "伝票区分*:", "伝票区分*:", "伝票区分*:", _
                                      "", "", "", "", ""}
    Public str処理日付() As String = {"処理日付*:", "処理日付*:", "処理日付*:", "処理日付*:", "処理日付*:", "処理日付*:", "処理日付*:", "棚卸日付*:", _
                                     "", "", "", "0", ""}
    Public str伝票日付() As String = {"伝票日付*:", "伝票日付*:", "伝票日付*:", "伝票日付*:", "伝票日付*:", "処理日付*:", "処理日付*:", "端末番号*:", _
                                     "", "", "", "0", ""}
    Public str店舗() As String = {"発注店舗*:", "売上店舗*:", "仕入店舗*:", "出荷店舗*:", "振替店舗*:", "振替店舗*:", "振替店舗*:", "棚卸店舗*:", _
                                     "", "", "", "0", ""}

    '2008/06/20 振分ＣＤ追加により・・・
    Public strその他() As String = {"  発注先*:", "  得意先*:", "  仕入先*:", "入荷店舗*:", "  元部門*:", "振替種別*:", "振替種別*:", "  棚番号 :", _
                                     "", "", "", "0", ""}
    Public str担当者() As String = {"  担当者*:", "  担当者*:", "  担当者*:", "  担当者*:", "  担当者*:", "  担当者*:", "  担当者*:", "  担当者*:", _
                                     "", "", "", "0", ""}
    Public str伝票番号() As String = {"伝票番号 :", "伝票番号 :", "伝票番号 :", "伝票番号 :", "伝票番号 :", "伝票番号 :", "伝票番号 :", "伝票番号 :", _
                                     "", "", "", "0", ""}

    Public str品番() As String = {"伝票番号 :", "伝票番号 :", "伝票番号 :", "伝票番号 :", "伝票番号 :", "伝票番号 :", "伝票番号 :", "伝票番号 :", _
                                     "", "", "", "0", ""}

    ''' <summary>
    ''' Each strET array holds 17 column headings in the same position order, e.g. position 5 is 担当者
    ''' and position 8 is 伝票番号 in every array. Blank or space-only entries mark unused columns.
    ''' </summary>
    Public strET_01() As String = {"処理区分", "発注日付", "店舗", "", "発注数", "担当者", "明細", "選択", "伝票番号", "納入日付", "発注先", "納品数", "    ", "備考", "", "", ""}
    Public strET_02() As String = {"処理区分", "処理日付", "店舗", "", "売上個数", "担当者", "明細", "選択", "伝票番号", "伝票日付", "得意先", "売上金額", "", "備考", "", "", ""}
    Public strET_03() As String = {"処理区分", "処理日付", "店舗", "", "仕入個数", "担当者", "明細", "選択", "伝票番号", "伝票日付", "仕入先", "仕入金額", "", "備考", "", "", ""}
    Public strET_04() As String = {"処理区分", "処理日付", "出荷店舗", "", "入荷日付", "担当者", "明細", "選択", "伝票番号", "伝票日付", "入荷店舗", "", "作成区分", "備考", "", "", ""}
    Public strET_05() As String = {"処理区分", "処理日付", "店舗", "", " 明細数 ", "担当者", "明細", "選択", "伝票番号", "伝票日付", "    ", "", "作成区分", "備考", "", "", ""}
    Public strET_06() As String = {"処理区分", "処理日付", "　店舗　", "", " 明細数 ", "担当者", "明細", "選択", "伝票番号", "伝票日付", "振替種別", "", "作成区分", "備考", "", "", ""}
    '2008/06/20 １項目追加端末番号により・・・
    Public strET_07() As String = {"処理区分", "棚卸日付", "店舗", "", "　　　", "担当者", "明細", "選択", "伝票番号", "　　　　", "端末番号", "　　　", "　　　", "　　", "", "", ""}
    Public strET_08() As String = {"処理区分", "棚卸日付", "店舗", "", "　　　", "担当者", "明細", "選択", "伝票番号", "　　　　", "端末番号", "　　　", "　　　", "　　", "", "", ""}
    Public strET_09() As String = {"処理区分", "棚卸日付", "店舗", "", "　　　", "担当者", "明細", "選択", "伝票番号", "　　　　", "端末番号", "　　　", "　　　", "　　", "", "", ""}
    Public strET_10() As String = {"処理区分", "棚卸日付", "店舗", "", "　　　", "担当者", "明細", "選択", "伝票番号", "　　　　", "        ", "　　　", "　　　", "　　", "", "", ""}
    Public strET_11() As String = {"処理区分", "棚卸日付", "店舗", "", "　　　", "担当者", "明細", "選択", "伝票番号", "　　　　", "        ", "　　　", "　　　", "　　", "", "", ""}

    ''' <summary>
    ''' Indexes 1 to 24 match the function keys; Fkey_Function copies only those, never index 0.
    ''' Setting a flag changes nothing on screen until a key-bar update runs.
    ''' </summary>
    Private Fkey(24) As Boolean
    Private mbln強制終了 As Boolean = False

    '*******************************

#Region " Windows フォーム デザイナで生成されたコード "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#End Region
    '*************************************************
    'スプレッド表示実行
    '*************************************************
    Private Function FncGet_Exec() As Boolean

        ' The result is False when nothing is shown because the query failed, no rows matched or the
        ' user declined a large result.
        FncGet_Exec = False

        ' Repaints the form before the query runs synchronously on the UI thread.
        Refresh()

        '抽出データ取得
        If FncSQL_DataTable_EXEC(mstrSQL) = False Then
            ' A failed query returns here, before the grid is cleared, so the previous grid
            ' contents stay on screen.
            Return False
        End If

        'SPREDクリアー
        mrsDENP.MaxMRows = 0

        ' The select key stays off from here on; only the end of this function can turn it on
        ' again, and only in mode 1.
        Fkey(C_選択) = False
        Call subFkey_Function()

        ' Once a query succeeds this stays disabled; subEnable_True and subEnable_False enable it
        ' again.
        cboDENP.Enabled = False

        '結果に対する処理
        Select Case mdtbData.Rows.Count

            ' No rows: clears the status message, moves focus back to the first category combo and
            ' returns False.
            Case 0
                '----------------
                '該当データ無しの場合
                '----------------

                Fkey(C_選択) = False

                'メッセージ表示
                MsgBox("対象データは見つかりませんでした")
                CntFP.mcntFPstrMsg = ""
                CntFP.cntsubFP_Disp(5)
                cboKUBN_F.Focus()
                Exit Function

            ' The test includes exactly 2000 rows. The count is shown zero-padded, e.g. 2345 rows
            ' appears as "0002345". Choosing No runs subProc_Cancel and returns False.
            Case Is >= 2000
                gobjCommDB.FncGET_MSG(18, 19) '２０００行を超えました。このまま表示しますか？？
                Select Case MsgBox(gobjCommDB.mstrMsg_1 & vbCrLf & _
                                    vbCrLf & _
                                    "抽出データ数は  : " & Format(mdtbData.Rows.Count, "0000000") & vbCrLf & _
                                    "２０００行を超えました。 " & gobjCommDB.mstrMsg_2 & vbCrLf & _
                                    vbCrLf & _
                                    "このまま表示しますか？？  ", MsgBoxStyle.YesNo, "！！警告！！")
                    Case vbYes
                    Case vbNo
                        subProc_Cancel()
                        Exit Function
                End Select
                ' Jumps into the Case Else branch, so a confirmed large result uses the same fill
                ' path as a normal one.
                GoTo Sub_Exec
            Case Else

                '----------------
                '該当データ有りの場合
                '----------------
Sub_Exec:
                ' When blnDataGrid_set is already True, no fill routine runs and the count message
                ' is not updated, but the focus, key and True-return steps below still run.
                If blnDataGrid_set = False Then  'Up一回のみ展開
                    Select Case gintInDenpNo
                        Case 32
                            sub発注ファイル_Data_32()
                        Case 33
                            sub発注伝票_Data_33()
                        Case 35
                            sub売上伝票_Data_35()
                        Case 37
                            sub37仕入伝票_Data()
                        ' Kinds 38 and 83 share one fill routine, just as they share one branch in
                        ' subCboKUBN_Set.
                        Case 38, 83
                            sub38移動伝票_Data()
                        Case 39
                            sub39棚卸伝票_Data()
                        Case 40
                            sub売掛入金伝票_Data_40()
                        Case 41
                            sub買掛支払伝票_Data_41()
                    End Select

                    'メッセージ表示
                    gobjCommDB.FncGET_MSG(45, 46) '件数
                    ' The count sits between the two message parts from FncGET_MSG(45, 46).
                    ' "######0" prints it without padding but with at least one digit, e.g. 2345
                    ' gives "2345".
                    CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1 & " " & Format(mdtbData.Rows.Count, "######0") & gobjCommDB.mstrMsg_2
                    CntFP.cntsubFP_Disp(5)
                End If
        End Select

        mrsDENP.Focus()
        ' Reached only when rows exist and the user accepted any large-result warning.
        If gintInMode = 1 Then  'Mustモード
            Fkey(C_選択) = True
        End If
        Call subFkey_Function()

        Return True

    End Function

    ''' <summary>
    ''' Runs strSQL on the shared connection and loads every returned row into mdtbData. It returns
    ''' False after logging if anything throws. The connection must already be open, because
    ''' ExecuteReader does not open it.
    ''' </summary>
    Private Function FncSQL_DataTable_EXEC(ByVal strSQL As String) As Boolean

        FncSQL_DataTable_EXEC = True

        Dim dtrData As OracleClient.OracleDataReader = Nothing

        mdtbData.Clear()

        Try
            With mcmdMate
                .CommandText = strSQL
                .Connection = mcnnMate
            End With

            dtrData = mcmdMate.ExecuteReader
            ' Load reads the reader to its end. The table was just cleared, so OverwriteChanges
            ' has no earlier rows to merge with.
            mdtbData.Load(dtrData, LoadOption.OverwriteChanges)
        Catch ex As Exception
            ' The log gets the program id and the failing SQL text, but not the exception.
            gobjCommDB.psbログ出力ERR(mstrPGMID, strSQL, Nothing)
            FncSQL_DataTable_EXEC = False
        Finally
            ' The reader stays Nothing when ExecuteReader threw. Otherwise it is closed here
            ' whether or not Load succeeded.
            If dtrData Is Nothing Then

            Else
                dtrData.Close()
            End If
        End Try
    End Function

    '------------------------------------------------------------
    '           ＦｋｅｙのＳｕｂルーチン
    '------------------------------------------------------------
    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse
        ' False restores normal behaviour: field exit checks run and the cancel flag is cleared.
        ' True with the end or stop key skips the exit check and sets the cancel flag. True with
        ' any other key changes neither flag.
        If e = False Then
            NnsTextBox.NnsTextBox.NnsExitCheckSh = True
            mblnChk_Cancel = False
        ElseIf C_終了 = intI Or C_中止 = intI Then
            NnsTextBox.NnsTextBox.NnsExitCheckSh = False  '終了時のチェックを行わない
            mblnChk_Cancel = True  '中断フラグON
        End If
    End Sub

    ''' <summary>
    ''' Enables the range inputs, shows the grid and turns the search key on, then updates the key
    ''' bar.
    ''' </summary>
    Private Sub subEnable_True()

        cboDENP.Enabled = True
        CntFP.Enabled = True

        cboKUBN_F.Enabled = True
        cboKUBN_T.Enabled = True
        txtSDate_F.Enabled = True
        txtSDate_T.Enabled = True
        txtDDate_F.Enabled = True
        txtDDate_T.Enabled = True
        txtHTNO_F.Enabled = True
        txtHTNO_T.Enabled = True
        txtTenpo_F.Enabled = True
        txtTenpo_T.Enabled = True
        txtCond1_F.Enabled = True
        txtCond1_T.Enabled = True
        txtTANTO_F.Enabled = True

        txtTANTO_T.Enabled = True
        txtDENP_F.Enabled = True
        txtDENP_T.Enabled = True
        txtHinban.Enabled = True

        mrsDENP.Visible = True
        '制御キー
        Fkey(C_検索) = True
        Call Fkey_Function()

    End Sub
    ''' <summary>
    ''' The kind combo and the key bar stay usable. Every range input and its combos are disabled,
    ''' the grid is hidden, the status message is cleared, and the search and select keys are turned
    ''' off.
    ''' </summary>
    Private Sub subEnable_False()

        cboDENP.Enabled = True
        CntFP.Enabled = True

        cboKUBN_F.Enabled = False
        cboKUBN_T.Enabled = False

        txtSDate_F.Enabled = False
        txtSDate_T.Enabled = False
        txtDDate_F.Enabled = False
        txtDDate_T.Enabled = False
        txtHTNO_F.Enabled = False
        txtHTNO_T.Enabled = False
        txtTenpo_F.Enabled = False
        txtTenpo_T.Enabled = False

        txtCond1_F.Enabled = False
        txtCond1_T.Enabled = False
        txtTANTO_F.Enabled = False

        txtTANTO_T.Enabled = False
        txtDENP_F.Enabled = False
        txtDENP_T.Enabled = False
        txtHinban.Enabled = False '070207 追加

        cboTenpo_F.Enabled = False
        cboTenpo_T.Enabled = False

        cboCond1_F.Enabled = False
        cboCond1_T.Enabled = False
        cboTanto_F.Enabled = False
        cboTanto_T.Enabled = False
        mrsDENP.Visible = False

        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)


        '制御キー
        Fkey(C_検索) = False
        Fkey(C_選択) = False
        Call Fkey_Function()
    End Sub

    'Fkeyファンクション
    Private Sub Fkey_Function()
        Dim intI As Integer
        '制御キー
        For intI = 1 To 24
            CntFP.mcntFPintF_FUNC(intI) = Fkey(intI)
        Next intI
        Call CntFP.cntsubFP_Disp(1) 'ボタン表示
    End Sub

    Private Sub subCboKUBN_Set()

        ' Both lists are cleared first, so repeated calls do not pile up items. For kinds 38 and
        ' above the To list is left empty.
        cboKUBN_F.Items.Clear()
        cboKUBN_T.Items.Clear()
        Select Case gintInDenpNo
            Case 32
                cboKUBN_F.Enabled = True
                ' Each item is a two-character code, a colon and a name, e.g. " 1:発注伝票" or
                ' "11:売上取消", so the codes line up.
                cboKUBN_F.Items.Add(" 1:発注伝票")
                cboKUBN_F.Items.Add(" 2:発注ＥＯＳ")
                cboKUBN_F.Items.Add(" 3:発注ＦＡＸ")
                cboKUBN_T.Items.Add(" 1:発注伝票")
                cboKUBN_T.Items.Add(" 2:発注ＥＯＳ")
                cboKUBN_T.Items.Add(" 3:発注ＦＡＸ")
            Case 33
                cboKUBN_F.Enabled = True
                cboKUBN_F.Items.Add(" 1:発注単品")
                cboKUBN_T.Items.Add(" 1:発注単品")

            Case 35
                cboKUBN_F.Enabled = True

                cboKUBN_F.Items.Add(" 1:売上")
                cboKUBN_F.Items.Add(" 2:返品")
                cboKUBN_F.Items.Add("11:売上取消")
                cboKUBN_F.Items.Add("12:返品取消")
                cboKUBN_T.Items.Add(" 1:売上")
                cboKUBN_T.Items.Add(" 2:返品")
                cboKUBN_T.Items.Add("11:売上取消")
                cboKUBN_T.Items.Add("12:返品取消")
            Case 37
                cboKUBN_F.Enabled = True
                cboKUBN_F.Items.Add(" 1:仕入品番")
                cboKUBN_F.Items.Add(" 2:返品")
                cboKUBN_F.Items.Add(" 3:値引")
                cboKUBN_F.Items.Add(" 4:売価変更")
                cboKUBN_F.Items.Add("11:現金仕入")
                cboKUBN_F.Items.Add("12:現金返品")
                cboKUBN_T.Items.Add(" 1:仕入品番")
                cboKUBN_T.Items.Add(" 2:返品")
                cboKUBN_T.Items.Add(" 3:値引")
                cboKUBN_T.Items.Add(" 4:売価変更")
                cboKUBN_T.Items.Add("11:現金仕入")
                cboKUBN_T.Items.Add("12:現金返品")
            Case 38, 83
                ' The From combo is disabled and gets one fixed item chosen by gintIn区分. For
                ' example, 11 adds "11:" & str種別(5), giving "11:移動振替(－)".
                cboKUBN_F.Enabled = False
                Select Case gintIn区分
                    Case 1
                        cboKUBN_F.Items.Add(" 1:" & str種別(3))
                        '６項目が 一番 下にするための パッチ
                    Case 2
                        cboKUBN_F.Items.Add(" 2:" & str種別(C_検索))
                    Case 3
                        cboKUBN_F.Items.Add(" 3:" & str種別(4))
                    Case 11
                        cboKUBN_F.Items.Add("11:" & str種別(5))
                    Case 12
                        cboKUBN_F.Items.Add("12:" & str種別(6))
                    ' Codes 4 to 10 add nothing, leaving the From list empty.
                    Case 4, 5, 6, 7, 8, 9, 10
                End Select
            ' Kinds 39, 40 and 41 each fix one disabled item taken from str種別 entry 7, 9 or 10.
            Case 39   '棚卸伝票検索処理
                cboKUBN_F.Enabled = False
                cboKUBN_F.Items.Add(" 1:" & str種別(7))
            Case 40
                cboKUBN_F.Enabled = False
                cboKUBN_F.Items.Add(" 1:" & str種別(9))
            Case 41
                cboKUBN_F.Enabled = False
                cboKUBN_F.Items.Add(" 1:" & str種別(10))
        End Select
    End Sub

End Class
