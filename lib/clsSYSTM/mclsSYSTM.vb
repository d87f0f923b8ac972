Imports System.Data.OracleClient

'システムマスタのクラス
Public Class mclsSYSTM

    Public Structure SYSTM_Data
        Dim mintKAISYA As Integer                '会社
        Dim mintURILOCK As Integer               '売上締め日 yyyymmdd
        Dim mintSIRLOCK As Integer               '仕入締め日 yyyymmdd
    End Structure

    Public mcnnMate As OracleConnection          'DB接続
    Public mobjcommDB As clsCommDB.mclsCommDB    '共通クラス
    ''' <summary>
    ''' The caller puts the company into element 0 before calling fncシステム_get, which fills the lock
    ''' dates of that same element.
    ''' </summary>
    Public mudtSYSTM(0) As SYSTM_Data

    Public Sub subシステム_Clear_All()
        ' ReDim also clears the company, so it must be set again before the next read.
        ReDim mudtSYSTM(0)
    End Sub

    '==================================================
    ' 機能：mudtSYSTM(0).mintKAISYA の会社のシステム行を読む
    '==================================================
    Public Function fncシステム_get() As Boolean
        Dim dtbSYSTM As DataTable = mobjcommDB.FncSQL_DataTable(mcnnMate, _
            "SELECT URILOCK, SIRLOCK FROM SYSTM WHERE KAISYA = :P0", mudtSYSTM(0).mintKAISYA)
        ' When the company has no row, the lock dates keep their earlier values.
        If dtbSYSTM.Rows.Count = 0 Then Return False
        mudtSYSTM(0).mintURILOCK = CInt(dtbSYSTM.Rows(0)("URILOCK"))
        mudtSYSTM(0).mintSIRLOCK = CInt(dtbSYSTM.Rows(0)("SIRLOCK"))
        Return True
    End Function

End Class
