' Reads SNAMF's MAIN, SUB and NM rows for the company in mintKAISYA through the common DB class
' and merges them into a caller's table; set all three public fields before calling.
Imports System.Data.OracleClient

'名称マスタのクラス
Public Class mclsSNAME

    Public mcnnMate As OracleConnection          'DB接続
    Public mobjcommDB As clsCommDB.mclsCommDB    '共通クラス
    Public mintKAISYA As Integer                 '会社

    '==================================================
    ' 機能：会社の名称を、コード順に (MAIN, SUB, NM) 表へ追加する
    '==================================================
    Public Function fncSQL_DataTable_Index_Get(ByVal dtbIndex As DataTable) As Boolean
        Dim dtbData As DataTable = mobjcommDB.FncSQL_DataTable(mcnnMate, _
            "SELECT MAIN, SUB, NM FROM SNAMF WHERE KAISYA = :P0 ORDER BY MAIN, SUB", mintKAISYA)
        ' Rows already in dtbIndex are kept, so a second call without clearing it adds the same
        ' rows again unless the table has a primary key.
        dtbIndex.Merge(dtbData)
        Return dtbData.Rows.Count > 0
    End Function

End Class
