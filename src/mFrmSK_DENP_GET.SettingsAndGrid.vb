' Loads the slip-search screen's labels from a Shift_JIS XML file, or writes a default file when
' none exists, and splits them into per-search-type label arrays. It also opens a calendar dialog
' that fills one of four date boxes, builds in-memory code-to-name tables for master data, and
' handles grid input. Settings flow from subLOCAL_XML_Get through the shared Xml設定 object into
' subXml_To_Array. Calendar results flow from subCalender_Syori into mclMCalender_Get. Grid keys,
' clicks, button cells and F12 all end in sub選択処理, which copies the chosen mdtbData row into
' global output variables, sets gblnOutFlag and closes the form.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelle
Imports System.Data.OracleClient
Imports System.Text
Imports System.IO

Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

#Region "変数/定数宣言(Public)"

#End Region

#Region "変数/定数宣言(Private)"
#End Region

#Region "変数/定数宣言(Friend)"

    '-- アクセス用クラスのインスタンス

    '---- グリッド列ヘッダータイトル数-----
#End Region

#Region "コントロール"
#End Region

#Region "Xmlファイル設定ロード,コンボボックスのロード"
    ''' <summary>
    ''' Fills the label arrays from the settings file if it exists, otherwise from built-in defaults
    ''' that it then saves. Xml設定 and serializer are used here without being created, so both must
    ''' exist before this runs.
    ''' </summary>
    Private Sub subLOCAL_XML_Get()

        Dim strFileName As String        'ファイル名
        Dim objReader As StreamReader = Nothing    '読込用
        Dim objWriter As StreamWriter    '書込用

        ' The file is expected in an INI folder under the application path held in gstrAPL_PATH.
        strXml_File = gstrAPL_PATH & "\" & "INI\SK_DENP_GET_伝票検索.XML"

        '***** Xmlファイル 存在チェック *****
        If System.IO.File.Exists(strXml_File) = True Then

            '***** Xmlファイル 名称チェック *****
            strFileName = Dir(strXml_File)
            ' Any failure while reading, deserializing or splitting is caught and ignored, and the
            ' file is closed. For example, a list in the file with fewer fields than the loops read
            ' ends up here. The label arrays then keep whatever they held before, possibly only
            ' partly refilled.
            If Len(strFileName) > 1 Then
                Try
                    ' Reads with the same Shift_JIS encoding the default file is written with, so
                    ' the Japanese labels survive the round trip.
                    objReader = New StreamReader(strXml_File, Shift_JIS)
                    Xml設定 = CType(serializer.Deserialize(objReader), XmlData)
                    ' Closes the file before copying the data, so the handle is released even if
                    ' the copy throws; the Catch then closes it again, which a StreamReader
                    ' allows.
                    objReader.Close()
                    Call subXml_To_Array() ' XMLデータを配列へコピー
                Catch ex As Exception
                    ' objReader is still Nothing if opening the file itself failed, so this check
                    ' avoids calling Close on nothing.
                    If Not objReader Is Nothing Then objReader.Close()
                End Try
            End If

        Else
            Xml設定.Xmlタイトル = "発注伝票検索,売上伝票検索,仕入伝票検索,移動(出庫)伝票検索,振替(部門)伝票検索,振替(マイナス)伝票検索,振替(プラス)伝票検索,棚卸伝票検索,発注ファイル検索,売掛入金伝票検索,買掛支払伝票検索,移動(入庫)伝票検索,0"
            Xml設定.Xml種別 = "発注伝票        ,売上伝票    ,仕入伝票    ,移動(出庫)        ,振替部門          ,振替(－)              ,振替(＋)            ,棚卸伝票    ,発注ﾌｧｲﾙ        ,売掛入金        ,買掛支払        ,移動(入庫)        ,0"
            Xml設定.Xml伝票区分 = "伝票区分 :  ,伝票区分 :  ,伝票区分 :  ,伝票区分 :        ,伝票区分 :        ,伝票区分 :            ,伝票区分 :          ,伝票区分 :  ,伝票区分 :  　　,伝票区分 :  　　,伝票区分 :      ,伝票区分 :        ,0"
            Xml設定.Xml処理日付 = "発注日付*:  ,売上日付*:  ,仕入日付*:  ,移動日付*:        ,振替日付*:        ,振替日付*:            ,振替日付*:          ,棚卸日付*:  ,発注日付*:  　　,伝票日付*:　　  ,伝票日付*:      ,移動日付*:        ,0"
            Xml設定.Xml伝票日付 = "            ,伝票日付*:  ,伝票日付*:  ,伝票日付*:        ,伝票日付*:        ,伝票日付*:            ,伝票日付*:          ,端末番号*:  ,納品予定日*:　　,　　　　　　　　,                ,伝票日付*:        ,1"
            Xml設定.Xml店舗 = "事業部*:        ,売上店舗*:  , 事業部*:   ,出庫店舗*:        ,移動店舗*:        ,振替店舗*:            ,振替店舗*:          ,棚卸店舗*:  ,発注店舗*:  　　,店舗*:          ,店舗*:          ,出庫店舗*:        ,1"
            Xml設定.Xmlその他 = "ブランド*:    ,カード*:    ,ブランド*:  ,入庫店舗*:        ,元部門*:          ,振替(－)*:            ,振替(＋)*:          ,棚番号 :    ,発注先*:    　　,得意先*:        ,支払先*:        ,入庫店舗*:        ,1"
            Xml設定.Xml担当者 = "担当者*:      ,担当者*:    ,担当者*:    ,担当者*:          ,担当者*:          ,  担当者*:            ,担当者*:            ,担当者*:    ,担当者*:    　　,担当者*:        ,担当者*:        ,担当者*:          ,0"
            Xml設定.Xml伝票番号 = "伝票番号 :  ,伝票番号 :  ,伝票番号 :  ,伝票番号 :        ,伝票番号 :        ,伝票番号 :            ,伝票番号 :          ,伝票番号 :  ,発注連番 :  　　,伝票番号 :      ,伝票番号 :      ,伝票番号 :        ,0"
            Xml設定.xml品番 = "　　　　品番*:  ,　　品番*:  ,　　品番*:  ,　　品番*:        ,　　     :        ,　　品番*:            ,　　品番*:          ,　　品番*:  ,    品番*:  　　,　　　   　　　　,　　　　　　　 ,　　品番*:        ,0"

            ' Each header list splits into 17 entries because of the trailing ",,,", and only
            ' entries 0 to 15 are read. Positions 6 and 7 hold 明細 and 選択, the same column numbers
            ' CellNotify treats as the detail and select buttons. Position 3 is blanks that trim
            ' to an empty label.
            Xml設定.XmlET_01 = "処理区分    ,発注日付    ,発注事業部  ,   ,発注数        ,担当者,明細,選択,伝票番号,完了日付　,発注ブランド        ,納品数  ,納品数  ,備考,,,"
            Xml設定.XmlET_02 = "処理区分    ,売上日付    ,売上店舗    ,   ,売上個数      ,担当者,明細,選択,伝票番号,伝票日付  ,得意先(カードコード),売上金額,売上金額,備考,,,"
            Xml設定.XmlET_03 = "処理区分    ,仕入日付    ,仕入事業部  ,   ,仕入個数      ,担当者,明細,選択,伝票番号,伝票日付  ,仕入ブランド        ,仕入金額,仕入金額,備考,,,"
            Xml設定.XmlET_04 = "処理区分    ,移動日付    ,出荷店舗    ,   ,入荷処理日    ,担当者,明細,選択,伝票番号,伝票日付  ,入荷店舗            ,作成区分,作成区分,備考,,,"
            Xml設定.XmlET_05 = "処理区分    ,振替日付    ,部門振替店舗,   ,              ,担当者,明細,選択,伝票番号,伝票日付  ,元部門              ,作成区分,作成区分,備考,,,"
            Xml設定.XmlET_06 = "処理区分    ,振替日付    ,振替店舗    ,   ,              ,担当者,明細,選択,伝票番号,伝票日付  ,振替種別            ,作成区分,作成区分,備考,,,"
            Xml設定.XmlET_07 = "処理区分    ,棚卸日付    ,棚卸店舗    ,   ,              ,担当者,明細,選択,伝票番号,          ,端末番号            ,        ,        ,    ,,,"
            Xml設定.XmlET_08 = "処理区分    ,処理日付    ,発注商品    ,   ,発注店舗      ,担当者,　　,選択,発注番号,納入予定日,発注先              ,発注個数,発注個数,備考,,,"
            Xml設定.XmlET_09 = "処理区分    ,処理日付    ,店舗　　　  ,   ,　　　　      ,担当者,明細,選択,伝票番号,          ,得意先              ,入金金額,入金金額,備考,,,"
            Xml設定.XmlET_10 = "処理区分    ,処理日付    ,店舗　　　　,   ,手数料        ,担当者,明細,選択,伝票番号,　　　　　,      　            ,支払金額,支払金額,備考,,,"
            Xml設定.XmlET_11 = "処理区分    ,処理日付    ,発注商品    ,   ,発注店舗      ,担当者,　　,選択,発注番号,納入予定日,発注先              ,発注個数,発注個数,備考,,,"

            ' The arrays are filled before the file is written, and the write is not inside a Try.
            ' If creating the file fails, the exception reaches the caller, but the labels are
            ' already in memory.
            Call subXml_To_Array() ' XMLデータを配列へコピー

            'Xmlファイル書き込み設定
            objWriter = New StreamWriter(strXml_File, False, Shift_JIS)
            ' Uses the same serializer that reads the file, so the next start takes the file path
            ' instead of the defaults.
            serializer.Serialize(objWriter, Xml設定)
            objWriter.Close()

        End If

    End Sub
#End Region

#Region "XMLデータを配列へコピー"
    ''' <summary>
    ''' Splits each setting on commas and stores entry N, with trailing whitespace trimmed, at index
    ''' N of the matching array. Each list needs at least C_選択 + 1 entries and each header list at
    ''' least 16, or the indexing throws.
    ''' </summary>
    Private Sub subXml_To_Array()

        Dim astrStr_Cols() As String     '項目名称
        Dim intCount As Integer          'カウント

        '***** XMLデータを配列へコピー *****
        astrStr_Cols = Split(Xml設定.Xmlタイトル, ",")
        ' The bound is inclusive, so C_選択 + 1 entries are read, starting from index 0.
        For intCount = 0 To C_選択
            strタイトル(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.Xml種別, ",")
        For intCount = 0 To C_選択
            str種別(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.Xml処理日付, ",")
        For intCount = 0 To C_選択
            str処理日付(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.Xml伝票日付, ",")
        For intCount = 0 To C_選択
            str伝票日付(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.Xml店舗, ",")
        For intCount = 0 To C_選択
            str店舗(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.Xmlその他, ",")
        For intCount = 0 To C_選択
            strその他(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.Xml担当者, ",")
        For intCount = 0 To C_選択
            str担当者(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.Xml伝票番号, ",")
        For intCount = 0 To C_選択
            str伝票番号(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.xml品番, ",")
        For intCount = 0 To C_選択
            str品番(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.XmlET_01, ",")
        ' The header lists use a fixed bound of 15 (16 entries), independent of C_選択.
        For intCount = 0 To 15
            strET_01(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.XmlET_02, ",")
        For intCount = 0 To 15
            strET_02(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        'リンク時変更
        If gintInMode_Sub = 541 Then
            ' This runs after the 売上 header list is copied, so it overrides whatever the file
            ' holds at position 10, but only when gintInMode_Sub is 541. Moving it above the loop
            ' would let the loop overwrite it.
            strET_02(10) = "得意先(顧客番号)"
        End If

        astrStr_Cols = Split(Xml設定.XmlET_03, ",")
        For intCount = 0 To 15
            strET_03(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.XmlET_04, ",")
        For intCount = 0 To 15
            strET_04(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.XmlET_05, ",")
        For intCount = 0 To 15
            strET_05(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.XmlET_06, ",")
        For intCount = 0 To 15
            strET_06(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.XmlET_07, ",")
        For intCount = 0 To 15
            strET_07(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.XmlET_08, ",")
        For intCount = 0 To 15
            strET_08(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.XmlET_09, ",")
        For intCount = 0 To 15
            strET_09(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.XmlET_10, ",")
        For intCount = 0 To 15
            strET_10(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

        astrStr_Cols = Split(Xml設定.XmlET_11, ",")
        For intCount = 0 To 15
            strET_11(intCount) = astrStr_Cols(intCount).TrimEnd
        Next

    End Sub
#End Region

#Region "カレンダー表示"
    ''' <summary>
    ''' Shows the calendar as a modal dialog at the given screen position with dtmDate preselected.
    ''' intPOS passes through unchanged to decide which date box receives the result.
    ''' </summary>
    Private Sub subCalender_Syori(ByVal intTop As Integer, ByVal intLeft As Integer, ByVal dtmDate As Date, ByVal intPOS As Integer)

        Dim objCalendarForm As New mFrmMCalender   'カレンダー画面

        With objCalendarForm
            '***** 週開始曜日設定 *****
            Select Case gintIni週開始曜日
                Case 1
                    .mclMCalender1.FirstDayOfWeek = Day.Sunday
                Case 2
                    .mclMCalender1.FirstDayOfWeek = Day.Monday
                Case 3
                    .mclMCalender1.FirstDayOfWeek = Day.Tuesday
                Case 4
                    .mclMCalender1.FirstDayOfWeek = Day.Wednesday
                Case 5
                    .mclMCalender1.FirstDayOfWeek = Day.Thursday
                Case 6
                    .mclMCalender1.FirstDayOfWeek = Day.Friday
                Case 7
                    .mclMCalender1.FirstDayOfWeek = Day.Saturday
            End Select

            .Top = intTop
            .Left = intLeft
            ' Setting SelectionEnd makes the calendar open on the date already related to the
            ' field.
            .mclMCalender1.SelectionEnd = dtmDate
            ' ShowDialog blocks until the calendar closes, so mblnOutFlag and mdtmOutDate are read
            ' only after the user has finished.
            .ShowDialog()

            If objCalendarForm.mblnOutFlag = True Then
                '--- 値の返し
                Call mclMCalender_Get(objCalendarForm.mdtmOutDate, intPOS)
            Else
                ' When no date was chosen, focus steps forward one control and then back one, so
                ' the user resumes on the form without a value being written.
                Me.SelectNextControl(ActiveControl, True, True, True, True)
                Me.SelectNextControl(ActiveControl, False, True, True, True)
            End If

        End With
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        objCalendarForm.Dispose()
        objCalendarForm = Nothing
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Writes the chosen date as yyyy/MM/dd into the box picked by intPOS: 81 txtSDate_F, 82
    ''' txtSDate_T, 83 txtDDate_F, 84 txtDDate_T. Any other value is ignored. After filling a box,
    ''' focus is placed on it and then moved to the next control.
    ''' </summary>
    Private Sub mclMCalender_Get(ByVal dtmOutdate As Date, ByVal intPOS As Integer)

        Select Case intPOS
            Case 81
                txtSDate_F.Text = Format(dtmOutdate, "yyyy/MM/dd")
                txtSDate_F.Focus()
                Me.SelectNextControl(ActiveControl, True, True, True, True)
            Case 82
                txtSDate_T.Text = Format(dtmOutdate, "yyyy/MM/dd")
                txtSDate_T.Focus()
                Me.SelectNextControl(ActiveControl, True, True, True, True)
            Case 83
                txtDDate_F.Text = Format(dtmOutdate, "yyyy/MM/dd")
                txtDDate_F.Focus()
                Me.SelectNextControl(ActiveControl, True, True, True, True)
            Case 84
                txtDDate_T.Text = Format(dtmOutdate, "yyyy/MM/dd")
                txtDDate_T.Focus()
                Me.SelectNextControl(ActiveControl, True, True, True, True)
        End Select

    End Sub
#End Region

#Region "マスタデータインデックス項目取得"
    ''' <summary>
    ''' Builds five lookup tables, each keyed on code with a name column, and each filled by its own
    ''' access object. Every builder adds columns, and adding a column name that already exists
    ''' throws, so this must run only once per set of tables.
    ''' </summary>
    Private Sub subMF_Index_Get()
        Call subMF_Index_Get_Tenpo()
        Call subMF_Index_Get_Siire()
        Call subMF_Index_Get_Tanto()
        Call subMF_Index_Get_Bumon()
        Call subMF_Index_Get_SName()
    End Sub

    '-- 店舗データテーブルのインデックス定義
    Private Sub subMF_Index_Get_Tenpo()
        Dim col(0) As DataColumn

        ' Setting CD as the primary key before loading lets rows be found by code. It also means
        ' the fetch must not return the same code twice, or the key constraint rejects the row.
        col(0) = gdtbTENPO.Columns.Add("CD", GetType(Integer))
        gdtbTENPO.PrimaryKey = col
        gdtbTENPO.Columns.Add("NM", GetType(String))

        With gobjTenpo
            '-- インスタンス設定
            .mintKAISYA = gintIni会社
            ' The company code is set on the access object before the fetch, so only that
            ' company's rows are requested.
            .fncSQL_DataTable_Index_Get(gdtbTENPO)
        End With
    End Sub

    '-- 仕入先データテーブルのインデックス定義
    Private Sub subMF_Index_Get_Siire()
        Dim col(0) As DataColumn

        col(0) = gdtbSIIRE.Columns.Add("CD", GetType(Integer))
        gdtbSIIRE.PrimaryKey = col
        gdtbSIIRE.Columns.Add("NM", GetType(String))

        With gobjSiire
            '-- インスタンス設定
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbSIIRE)
        End With
    End Sub

    '-- 担当者データテーブルのインデックス定義
    Private Sub subMF_Index_Get_Tanto()
        Dim col(0) As DataColumn

        ' The staff code uses Long where the other single-key tables use Integer, so lookups must
        ' pass a value convertible to Long.
        col(0) = gdtbTANTO.Columns.Add("CD", GetType(Long))
        gdtbTANTO.PrimaryKey = col
        gdtbTANTO.Columns.Add("NM", GetType(String))

        With gobjTanto
            '-- インスタンス設定
            .mintKAISYA = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbTANTO)
        End With
    End Sub

    '-- 部門データテーブルのインデックス定義
    Private Sub subMF_Index_Get_Bumon()
        Dim col(0) As DataColumn

        col(0) = gdtbBUMON.Columns.Add("CD", GetType(Integer))
        gdtbBUMON.PrimaryKey = col
        gdtbBUMON.Columns.Add("NM", GetType(String))

        With gobjBumon
            '-- インスタンス設定
            .mintKaisya = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbBUMON)
        End With
    End Sub

    '-- キーエラーとならないよう11ケタとする
    Private Sub subMF_Index_Get_SName()
        Dim col(1) As DataColumn

        ' The key combines MAIN and SUB, so a lookup needs both values, and the same SUB may
        ' appear under different MAIN values.
        col(0) = gdtbSNAME.Columns.Add("MAIN", GetType(Integer))
        col(1) = gdtbSNAME.Columns.Add("SUB", GetType(Long))
        gdtbSNAME.PrimaryKey = col
        gdtbSNAME.Columns.Add("NM", GetType(String))

        With gobjSName
            '-- インスタンス設定
            .mintKaisya = gintIni会社
            .fncSQL_DataTable_Index_Get(gdtbSNAME)
        End With
    End Sub

#End Region

#Region "その他のセル反映処理(見ファイル表示時)"
    Private Sub subMF_Index_To_DENP_Disp()
    End Sub
#End Region

#Region "マルチセルでのキー押下時"
    ''' <summary>
    ''' Enter on a button cell runs select or detail for the active row, and the paging and arrow
    ''' keys call their own routines. Handled is set for every key, not only the listed ones.
    ''' </summary>
    Private Sub mrsDENP_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mrsDENP.KeyDown
        Dim intGyoNum As Integer            '行番号

        ' ActiveMRowIndex can be -1 with no active row. It is passed on as is, and sub選択処理 treats
        ' -1 as no row.
        intGyoNum = mrsDENP.ActiveMRowIndex

        If e.KeyCode = Keys.Enter Then                      'Enterキー押下時
            If mrsDENP.ActiveCellKey = "btnSELECT" Then        '選択ボタン
                Call sub選択処理(intGyoNum)
            ElseIf mrsDENP.ActiveCellKey = "btnMEISAI" Then    '詳細ボタン
                Call sub表示処理(intGyoNum)
            End If
        ElseIf e.KeyCode = Keys.PageUp Then                 'PageUpキー押下時
            subPageUp_syori()
        ElseIf e.KeyCode = Keys.PageDown Then               'PageDownキー押下時
            subPageDown_syori()
        ElseIf e.KeyCode = Keys.Up Then                     '↑キーの場合
            Call subUp_syori()
        ElseIf e.KeyCode = Keys.Down Then                   '↓キーの場合
            Call subDown_syori()
        ElseIf e.KeyCode = Keys.Left Then                   '←キーの場合
            subLeft_syori()
        ElseIf e.KeyCode = Keys.Right Then                  '→キーの場合
            subRIGHT_syori()
        End If
        e.Handled = True

    End Sub
#End Region

#Region "マルチセルのセル内で左ボタンをクリックしたとき"
    ''' <summary>
    ''' A click on any cell makes column 7 of that row active, the column CellNotify treats as the
    ''' select button.
    ''' </summary>
    Private Sub mrsDENP_CellClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.MClickEventArgs) Handles mrsDENP.CellClick
        Dim intRow As Integer

        ' The row index goes through ToString and back to Integer, which compiles only because
        ' Option Strict is Off.
        intRow = e.Position.MRow.ToString()

        '選択ボタン列をアクティブにする
        mrsDENP.ActivePosition = New MPosition(intRow, 7, 0)

    End Sub
#End Region

#Region "マルチセルのセル内でマウスの左ボタンをダブルクリックしたとき"
    ''' <summary>
    ''' A double-click selects the row immediately, without going through the button cell.
    ''' </summary>
    Private Sub mrsDENP_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.MClickEventArgs) Handles mrsDENP.CellDoubleClick
        Dim intRow As Integer

        intRow = e.Position.MRow.ToString()

        Call sub選択処理(intRow)

    End Sub
#End Region

#Region "マルチセルのセル内でボタンをクリックしたとき"
    ''' <summary>
    ''' Only button presses in columns 6 (detail) and 7 (select) do anything; notifications from
    ''' other columns are ignored.
    ''' </summary>
    Private Sub mrsDENP_CellNotify(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelle.MCellNotifyEventArgs) Handles mrsDENP.CellNotify
        Dim intCol As Integer                   '列番号
        Dim intRow As Integer                   '行番号
        intCol = e.Position.Column.ToString()
        intRow = e.Position.MRow.ToString()

        Select Case intCol
            Case 6      '詳細ボタン押下

                Call sub表示処理(intRow)

            Case 7      '選択ボタン押下

                Call sub選択処理(intRow)

        End Select

    End Sub
#End Region

#Region "F12キー押下時処理"
    ''' <summary>
    ''' F12 does the same as pressing Enter on the select button, using whichever row is active.
    ''' </summary>
    Private Sub subF12_Key_Syori()
        Dim intGyoNum As Integer                   '行番号

        intGyoNum = mrsDENP.ActiveMRowIndex

        Call sub選択処理(intGyoNum)

    End Sub
#End Region

#Region "選択処理"
    ''' <summary>
    ''' Selection does something only in mode 1 and only when a row exists. It copies the key
    ''' columns for the current slip type into global output variables, sets gblnOutFlag, empties
    ''' the grid and closes the form, and the caller reads the outputs.
    ''' </summary>
    Private Sub sub選択処理(ByVal intGyo As Integer)
        Dim drSel As DataRow

        If intGyo <> -1 Then        'データが存在する場合

            ' The grid row number is used directly as the DataTable row index, so the grid rows
            ' must be in the same order as mdtbData.
            drSel = mdtbData.Rows(intGyo)       'データ

            If gintInMode = 1 Then      '選択モードの場合

                ' If gintInDenpNo matches none of these cases, no output is assigned, but the flag
                ' is still set and the form still closes. Each column read must hold a value that
                ' converts to its target variable.
                Select Case gintInDenpNo        '伝票区分
                    Case 32     '計生確認(検品)伝票
                        gintOut店舗 = drSel("TENPO")    '店舗
                        gintOut伝票番号 = drSel("SEQ")  '伝票番号

                    Case 33     '発注伝票
                        gintOut処理日付 = drSel("SDATE")    '処理日付
                        gintOut店舗 = drSel("TENPO")        '事業部
                        gintOut区分 = drSel("KUBN")         '区分
                        gintOut仕入先 = drSel("SIIRE")      '仕入先
                        gintOut伝票番号 = drSel("DENP")     '伝票番号

                    Case 35     '売上伝票
                        gintOut処理日付 = drSel("SDATE")    '処理日付
                        gintOut店舗 = drSel("TENPO")        '店舗
                        gintOut区分 = drSel("KUBN")         '区分
                        glngOut顧客 = drSel("KMF")          '顧客
                        gintOut伝票日付 = drSel("DDATE")    '伝票日付
                        gintOut伝票番号 = drSel("DENP")     '伝票番号
                        gintOutレジ番号 = drSel("REG")      'レジ番号

                    Case 37     '仕入伝票
                        gintOut処理日付 = drSel("SDATE")    '処理日付
                        gintOut店舗 = drSel("TENPO")        '店舗
                        gintOut区分 = drSel("KUBN")         '区分
                        gintOut仕入先 = drSel("SIIRE")      '仕入先
                        gintOut連番 = drSel("SEQ")          '連番
                        gintOut伝票日付 = drSel("DDATE")    '伝票日付
                        gintOut伝票番号 = drSel("DENP")     '伝票番号

                    Case 38, 83     '移動（出庫）伝票、発注ファイル
                        gintOut処理日付 = drSel("SDATE")    '処理日付
                        gintOut店舗 = drSel("TENPO")        '店舗
                        gintOut区分 = drSel("KUBN")         '区分
                        gintOut連番 = drSel("SEQ")          '連番
                        gintOut伝票日付 = drSel("DDATE")    '伝票日付
                        gintOut伝票番号 = drSel("DENP")     '伝票番号

                        ' The extra field depends on the combo position. Positions 3 and 11 add
                        ' the receiving store, 4 adds the department, and 5 and 6 add the transfer
                        ' kind. These positions match 移動(出庫), 移動(入庫), 振替(部門) and the two 振替
                        ' entries in the default title list.
                        Select Case Me.cboDENP.SelectedIndex
                            Case 3, 11    '移動の場合
                                gintOut店舗in = drSel("ATEN")       '入庫店舗
                            Case 4
                                gintOut部門 = drSel("BUMON")        '部門
                            Case 5, 6
                                glngOut振替 = drSel("FRKUBN")       '振替区分
                        End Select

                    Case 39     '移動（入庫）伝票
                        gintOut処理日付 = drSel("SDATE")    '処理日付
                        gintOut店舗 = drSel("TENPO")    '事業部
                        gintOut区分 = drSel("KUBN")     '区分
                        gintOut端末番号 = drSel("HTNO")    '端末番号
                        gintOut連番 = drSel("SEQ")          '連番
                        gintOut伝票番号 = drSel("DENP")     '伝票番号

                    Case 40     '売掛入金入力
                        gintOut処理日付 = drSel("SDATE")    '処理日付
                        gintOut店舗 = drSel("TENPO")    '店舗
                        ' The category here is the constant 30, not a value from the row.
                        gintOut区分 = 30                    '区分
                        glngOut顧客 = drSel("KMF")          '顧客
                        gintOut伝票番号 = drSel("DENP")    '伝票番号

                    Case 41     '買掛支払入力
                        gintOut処理日付 = drSel("SDATE")    '処理日付
                        gintOut店舗 = drSel("TENPO")    '店舗
                        gintOut連番 = drSel("SEQ")          '連番
                        gintOut伝票番号 = drSel("DENP")    '伝票番号

                End Select

                ' The flag is set before Close, so it is already true when the calling code
                ' regains control.
                gblnOutFlag = True

                ' Setting MaxMRows to 0 empties the grid before the form closes.
                mrsDENP.MaxMRows = 0

                Me.Close()

            End If

        End If

    End Sub
#End Region

End Class
