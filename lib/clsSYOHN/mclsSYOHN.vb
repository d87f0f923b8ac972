Imports System.Data.OracleClient

'商品マスタのクラス
Public Class mclsSYOHN

    Public mcnnMate As OracleConnection          'DB接続
    Public mobjcommDB As clsCommDB.mclsCommDB    '共通クラス
    Public mintKaisya As Integer                 '会社
    Public mintTenpo As Integer                  '店舗
    Public mlngCd As Long                        'JAN
    Public mstrSyohn_Name As String = ""         '商品名

    '==================================================
    ' 機能：店舗と JAN から商品名を取得
    '==================================================
    Public Function fncSyohn_Check() As Boolean
        ' Products are keyed by company, store and JAN, so all three fields must be set before the
        ' call.
        Dim dtbSYOHN As DataTable = mobjcommDB.FncSQL_DataTable(mcnnMate, _
            "SELECT NM FROM SYOHN WHERE KAISYA = :P0 AND TENPO = :P1 AND JAN = :P2", mintKaisya, mintTenpo, mlngCd)
        ' Clearing first means a miss leaves the name empty instead of holding the previous
        ' product's name.
        mstrSyohn_Name = ""
        If dtbSYOHN.Rows.Count = 0 Then Return False
        mstrSyohn_Name = CStr(dtbSYOHN.Rows(0)("NM"))
        Return True
    End Function

End Class
