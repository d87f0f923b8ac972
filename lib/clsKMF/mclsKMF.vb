Imports System.Data.OracleClient

'顧客マスタのクラス
Public Class mclsKMF

    Public Structure KMF_Data
        Dim mlngCD As Long                       '顧客番号
    End Structure

    Public mcnnMate As OracleConnection          'DB接続
    Public mobjcommDB As clsCommDB.mclsCommDB    '共通クラス
    Public mintKaisya As Integer                 '会社
    Public mlngCd As Long                        '検索するコード
    Public mstrKmf_Name As String = ""           '顧客名
    ''' <summary>
    ''' The array has a single element, and fncGetByCCD fills element 0.
    ''' </summary>
    Public mudtKMF(0) As KMF_Data                '読込んだ顧客

    '==================================================
    ' 機能：カードコード (伝票の CCD) から顧客名を取得
    '==================================================
    Public Function fncKmf_Check2() As Boolean
        Return FncName_Get("CCD")
    End Function

    '==================================================
    ' 機能：顧客番号から顧客名を取得
    '==================================================
    Public Function fncKmf_Check_MAXCCD() As Boolean
        ' Callers set mlngCd first; this matches it against the customer number column.
        Return FncName_Get("CD")
    End Function

    Public Sub sub顧客_Clear_All()
        mstrKmf_Name = ""
        ReDim mudtKMF(0)
    End Sub

    '==================================================
    ' 機能：カードコードから顧客を読み mudtKMF(0) へ
    '==================================================
    Public Function fncGetByCCD(ByVal lngCCD As Long) As Boolean
        ' Unlike the name lookups, a miss here returns False without clearing mstrKmf_Name or
        ' mudtKMF, and when several rows share a card code, the first row returned is used.
        Dim dtbKMF As DataTable = mobjcommDB.FncSQL_DataTable(mcnnMate, _
            "SELECT CD, NM FROM KMF WHERE KAISYA = :P0 AND CCD = :P1", mintKaisya, lngCCD)
        If dtbKMF.Rows.Count = 0 Then Return False
        mudtKMF(0).mlngCD = CLng(dtbKMF.Rows(0)("CD"))
        mstrKmf_Name = CStr(dtbKMF.Rows(0)("NM"))
        Return True
    End Function

    Private Function FncName_Get(ByVal strColumn As String) As Boolean
        Dim dtbKMF As DataTable = mobjcommDB.FncSQL_DataTable(mcnnMate, _
            "SELECT NM FROM KMF WHERE KAISYA = :P0 AND " & strColumn & " = :P1", mintKaisya, mlngCd)
        ' The name is cleared before the check, so a miss always leaves it empty.
        mstrKmf_Name = ""
        If dtbKMF.Rows.Count = 0 Then Return False
        mstrKmf_Name = CStr(dtbKMF.Rows(0)("NM"))
        Return True
    End Function

End Class
