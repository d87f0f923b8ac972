' Reads TENMF's CD and NM rows for the company in mintKAISYA through the common DB class and
' merges them into a caller's table; set all three public fields before calling.
Imports System.Data.OracleClient

'店舗マスタのクラス
Public Class mclsTENPO

    Public mcnnMate As OracleConnection          'DB接続
    Public mobjcommDB As clsCommDB.mclsCommDB    '共通クラス
    Public mintKAISYA As Integer                 '会社

    '==================================================
    ' 機能：会社の店舗を、コード順に (CD, NM) 表へ追加する
    '==================================================
    Public Function fncSQL_DataTable_Index_Get(ByVal dtbIndex As DataTable) As Boolean
        Dim dtbData As DataTable = mobjcommDB.FncSQL_DataTable(mcnnMate, _
            "SELECT CD, NM FROM TENMF WHERE KAISYA = :P0 ORDER BY CD", mintKAISYA)
        dtbIndex.Merge(dtbData)
        ' True only if the company had at least one row in TENMF.
        Return dtbData.Rows.Count > 0
    End Function

End Class
