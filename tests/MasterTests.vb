Imports NUnit.Framework

''' <summary>
''' Each test rebuilds its tables with subExec, and the rows for company 2 are decoys that the
''' lookups for company 1 must skip.
''' </summary>
<TestFixture>
Public Class MasterTests
    Inherits DbTest

    ''' <summary>
    ''' Builds an empty table keyed by CD, with a column type that depends on the master, and points
    ''' the master at the shared connection and company 1 before filling the table. The primary key
    ''' is what lets Rows.Find work.
    ''' </summary>
    Private Function FncIndex(ByVal objMaster As Object, ByVal strKeyType As String) As DataTable
        Dim dtb As New DataTable
        dtb.PrimaryKey = {dtb.Columns.Add("CD", Type.GetType(strKeyType))}
        dtb.Columns.Add("NM", GetType(String))
        ' objMaster is typed Object, so these members are resolved at run time, and a wrong member
        ' name fails only when the test runs.
        objMaster.mcnnMate = mobjCommDB.mcnnMate
        objMaster.mobjcommDB = mobjCommDB
        objMaster.mintKAISYA = 1
        objMaster.fncSQL_DataTable_Index_Get(dtb)
        Return dtb
    End Function

    <Test>
    Public Sub 索引は会社の行をコード順に()
        Dim aobjMasters() As Object = {New clsTENPO.mclsTENPO, New clsTANTO.mclsTANTO, New clsSIIRE.mclsSIIRE, New clsBUMON.mclsBUMON}
        Dim astrTables() As String = {"TENMF", "TANMF", "SIRMF", "BUMMF"}
        Dim astrTypes() As String = {"System.Int32", "System.Int64", "System.Int32", "System.Int32"}
        For intI As Integer = 0 To 3
            ' Only codes 30 and 10 belong to company 1, and they are inserted out of order.
            ' Getting 2 rows with 10 first therefore proves both the company filter and the
            ' ordering by code.
            subExec("DELETE FROM " & astrTables(intI), _
                    "INSERT INTO " & astrTables(intI) & " (KAISYA, CD, NM) VALUES (1, 30, 'C'), (2, 20, 'X'), (1, 10, 'A')")
            Dim dtb As DataTable = FncIndex(aobjMasters(intI), astrTypes(intI))
            Assert.That(dtb.Rows.Count, [Is].EqualTo(2), astrTables(intI))
            Assert.That(dtb.Rows(0)("CD"), [Is].EqualTo(10), astrTables(intI))
            Assert.That(dtb.Rows.Find(30)("NM"), [Is].EqualTo("C"), astrTables(intI))
        Next
    End Sub

    <Test>
    Public Sub 名称の索引は種別とコードの順()
        subExec("DELETE FROM SNAMF", _
                "INSERT INTO SNAMF (KAISYA, MAIN, SUB, NM) VALUES (1, 10, 1, '振替+'), (1, 9, 2, '振替-2'), (1, 9, 1, '振替-1'), (2, 9, 1, '他社')")
        Dim dtb As New DataTable
        ' The key is composite, so Find below passes MAIN and then SUB, with SUB given as Long.
        dtb.PrimaryKey = {dtb.Columns.Add("MAIN", GetType(Integer)), dtb.Columns.Add("SUB", GetType(Long))}
        dtb.Columns.Add("NM", GetType(String))
        Dim objSName As New clsSNAME.mclsSNAME With {.mcnnMate = mobjCommDB.mcnnMate, .mobjcommDB = mobjCommDB, .mintKaisya = 1}
        objSName.fncSQL_DataTable_Index_Get(dtb)

        ' The (9, 1) row of company 2 is excluded, so the order must be (9,1), (9,2), (10,1). This
        ' is why the first row and the last row are checked.
        Assert.That(dtb.Rows.Count, [Is].EqualTo(3))
        Assert.That(dtb.Rows(0)("NM"), [Is].EqualTo("振替-1"))
        Assert.That(dtb.Rows(2)("NM"), [Is].EqualTo("振替+"))
        Assert.That(dtb.Rows.Find(New Object() {9, 2L})("NM"), [Is].EqualTo("振替-2"))
    End Sub

    <Test>
    Public Sub 顧客はカードコードと顧客番号で引け_無ければ空()
        subExec("DELETE FROM KMF", "INSERT INTO KMF (KAISYA, CD, CCD, NM) VALUES (1, 100, 9000, '山田'), (2, 100, 9001, '他社')")
        Dim objKmf As New clsKMF.mclsKMF With {.mcnnMate = mobjCommDB.mcnnMate, .mobjcommDB = mobjCommDB, .mintKaisya = 1}

        ' 9000 matches CCD in company 1, while 100 matches only CD. Check2 is expected to fail on
        ' 100 and empty the name, and the MAXCCD call is then expected to find the company 1 row.
        objKmf.mlngCd = 9000
        Assert.That(objKmf.fncKmf_Check2(), [Is].True)
        Assert.That(objKmf.mstrKmf_Name, [Is].EqualTo("山田"))
        objKmf.mlngCd = 100
        Assert.That(objKmf.fncKmf_Check2(), [Is].False)
        Assert.That(objKmf.mstrKmf_Name, [Is].EqualTo(""))
        Assert.That(objKmf.fncKmf_Check_MAXCCD(), [Is].True)
        Assert.That(objKmf.mstrKmf_Name, [Is].EqualTo("山田"))

        ' Clearing first means CD comes only from this lookup. 9001 belongs to company 2, so the
        ' failed lookup must leave CD at the cleared 0.
        objKmf.sub顧客_Clear_All()
        Assert.That(objKmf.fncGetByCCD(9000), [Is].True)
        Assert.That(objKmf.mudtKMF(0).mlngCD, [Is].EqualTo(100))
        objKmf.sub顧客_Clear_All()
        Assert.That(objKmf.fncGetByCCD(9001), [Is].False)
        Assert.That(objKmf.mudtKMF(0).mlngCD, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub システム行の締め日()
        subExec("DELETE FROM SYSTM", "INSERT INTO SYSTM (KAISYA, URILOCK, SIRLOCK) VALUES (1, 20260531, 20260430), (2, 1, 1)")
        Dim objSystm As New clsSYSTM.mclsSYSTM With {.mcnnMate = mobjCommDB.mcnnMate, .mobjcommDB = mobjCommDB}
        objSystm.subシステム_Clear_All()
        ' The company is given through record 0 after the clear, not through a property on the
        ' object.
        objSystm.mudtSYSTM(0).mintKAISYA = 1
        Assert.That(objSystm.fncシステム_get(), [Is].True)
        Assert.That(objSystm.mudtSYSTM(0).mintURILOCK, [Is].EqualTo(20260531))
        Assert.That(objSystm.mudtSYSTM(0).mintSIRLOCK, [Is].EqualTo(20260430))
    End Sub

    <Test>
    Public Sub 商品名は店舗とJANで引く()
        subExec("DELETE FROM SYOHN", "INSERT INTO SYOHN (KAISYA, TENPO, JAN, HINBAN, NM) VALUES (1, 5, 4901234567890, 'H-1', 'ノート')")
        Dim objSyohn As New clsSYOHN.mclsSYOHN With {.mcnnMate = mobjCommDB.mcnnMate, .mobjcommDB = mobjCommDB, _
                                                    .mintKaisya = 1, .mintTenpo = 5, .mlngCd = 4901234567890}
        Assert.That(objSyohn.fncSyohn_Check(), [Is].True)
        Assert.That(objSyohn.mstrSyohn_Name, [Is].EqualTo("ノート"))
        ' The key is company, store and JAN, so changing only the store must make the lookup fail
        ' and empty the name.
        objSyohn.mintTenpo = 6
        Assert.That(objSyohn.fncSyohn_Check(), [Is].False)
        Assert.That(objSyohn.mstrSyohn_Name, [Is].EqualTo(""))
    End Sub

End Class
