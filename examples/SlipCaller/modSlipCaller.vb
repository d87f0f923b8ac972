'呼出し例: 伝票入力画面の役をして、伝票検索をモード 1 で開き、選ばれた伝票のキーを表示する
'使い方: SlipCaller.exe 伝票No [541 | 区分]   (例: SlipCaller.exe 35 541、SlipCaller.exe 38 1)
'        35 の 2 つ目は副モード 541、38 の 2 つ目は移動の区分 (1:出庫 3:部門 11:振替－ 12:振替＋)
Module modSlipCaller

    ''' <summary>
    ''' Exactly one or two arguments are expected; the first (the slip number) is required, because
    ''' astrArgs(0) is read without a length check.
    ''' </summary>
    Sub Main(ByVal astrArgs() As String)
        Dim objCommDB As New clsCommDB.mclsCommDB
        objCommDB.mstrPATH = Application.StartupPath
        ' OrElse stops at the first failure, so the database is opened only after the settings
        ' file has been read; pfcDBOpen takes its connection string from Xml初期設定.
        If Not objCommDB.pfc共通開始(Nothing) OrElse Not objCommDB.pfcDBOpen() Then
            Console.WriteLine("開始できませんでした")
            Exit Sub
        End If

        Dim frmDENP As New frmSK_DENP_GET.mFrmSK_DENP_GET
        With frmDENP
            .gintInMode = 1
            .gintInDenpNo = CInt(astrArgs(0))
            ' For slip 38 the second argument becomes the 区分, and for any other slip it becomes
            ' the sub mode; for example "38 1" sets 区分 to 1 and leaves gintInMode_Sub at its
            ' default, while "35 541" sets the sub mode to 541.
            If astrArgs.Length > 1 AndAlso .gintInDenpNo = 38 Then
                .gintIn区分 = CInt(astrArgs(1))
            ElseIf astrArgs.Length > 1 Then
                .gintInMode_Sub = CInt(astrArgs(1))
            End If
            If .gintInMode_Sub = 541 Then
                '-- 副モード 541 は範囲をすべて呼出し元から受け取る: 処理日付はサーバー日付の 1 か月前から当日、ほかは全範囲
                objCommDB.pfcGetSysdate()
                ' The yyyymmdd integer is masked into a slashed string, parsed, moved back one
                ' month and reformatted as yyyyMMdd; AddMonths clamps the day, so a 31st becomes
                ' the last day of a shorter previous month.
                .gintInS_DATE_F = CInt(Format(CDate(Format(objCommDB.mintSYSDATE, "0000/00/00")).AddMonths(-1), "yyyyMMdd"))
                .gintInS_DATE_T = objCommDB.mintSYSDATE
                ' Each upper bound is the largest value with that field's digit count: 5 digits
                ' for store, 13 for customer and staff, 8 for slip and 4 for register.
                .gintInTENPO_F = 0 : .gintInTENPO_T = 99999
                .glngInKYAKU_F = 0 : .glngInKYAKU_T = 9999999999999
                .glngInTANTO_F = 0 : .glngInTANTO_T = 9999999999999
                .gintInDENP_F = 0 : .gintInDENP_T = 99999999
                .gintInREGNO_F = 0 : .gintInREGNO_T = 9999
            End If
            ' The form is given the same common object and the same open connection, so all of its
            ' queries run on the connection opened above.
            .gobjCommDB = objCommDB
            .mcnnMate = objCommDB.mcnnMate

            ' Each call gives a name table its key columns and an NM column, then fills it from
            ' one master; staff uses a Long key, and the name master uses the two-column key MAIN
            ' plus SUB.
            subIndex(.gdtbTENPO, New clsTENPO.mclsTENPO, objCommDB, New DataColumn("CD", GetType(Integer)))
            subIndex(.gdtbSIIRE, New clsSIIRE.mclsSIIRE, objCommDB, New DataColumn("CD", GetType(Integer)))
            subIndex(.gdtbTANTO, New clsTANTO.mclsTANTO, objCommDB, New DataColumn("CD", GetType(Long)))
            subIndex(.gdtbBUMON, New clsBUMON.mclsBUMON, objCommDB, New DataColumn("CD", GetType(Integer)))
            subIndex(.gdtbSNAME, New clsSNAME.mclsSNAME, objCommDB, New DataColumn("MAIN", GetType(Integer)), New DataColumn("SUB", GetType(Long)))

            ' ShowDialog blocks until the form closes, so the Out fields read below already hold
            ' the result.
            .ShowDialog()

            Console.WriteLine("gblnOutFlag=" & .gblnOutFlag)
            Console.WriteLine("区分=" & .gintOut区分 & " 処理日付=" & .gintOut処理日付 & " 伝票日付=" & .gintOut伝票日付 & _
                              " 店舗=" & .gintOut店舗 & " 連番=" & .gintOut連番 & " 伝票番号=" & .gintOut伝票番号)
            Console.WriteLine("店舗in=" & .gintOut店舗in & " 端末番号=" & .gintOut端末番号 & " 仕入先=" & .gintOut仕入先 & _
                              " 顧客=" & .glngOut顧客 & " 部門=" & .gintOut部門 & " 振替=" & .glngOut振替 & " レジ番号=" & .gintOutレジ番号)
        End With
        objCommDB.mcnnMate.Close()
    End Sub

    '-- subMF_Index_Get と同じく、キーと名称 (NM) の表をマスタクラスで埋める
    Private Sub subIndex(ByVal dtbIndex As DataTable, ByVal objMaster As Object, ByVal objCommDB As clsCommDB.mclsCommDB, _
                         ByVal ParamArray colKeys() As DataColumn)
        ' The key columns must belong to the table before they can be made its primary key.
        dtbIndex.Columns.AddRange(colKeys)
        dtbIndex.PrimaryKey = colKeys
        dtbIndex.Columns.Add("NM", GetType(String))
        ' objMaster is an Object, so these members are bound at run time; any master class passed
        ' in must expose mcnnMate, mobjcommDB, mintKAISYA and fncSQL_DataTable_Index_Get.
        With objMaster
            .mcnnMate = objCommDB.mcnnMate
            .mobjcommDB = objCommDB
            ' The company code is kept as a string in the settings, and CInt throws if it is not
            ' numeric.
            .mintKAISYA = CInt(objCommDB.Xml初期設定.Xml会社)
            .fncSQL_DataTable_Index_Get(dtbIndex)
        End With
    End Sub

End Module
