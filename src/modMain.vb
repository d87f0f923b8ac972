'起動: 伝票検索をモード 0 (単独起動) で開く
Module modMain

    Sub Main()
        Application.Run(New mFrmSK_DENP_GET)
    End Sub

End Module
