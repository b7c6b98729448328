' Supplies inventory lookups. One function works out an item's average cost rate from stock
' transactions, and the others return sorted lists of items, controls, types, groups, brands,
' categories, projects, feedback types, sales persons and locations. Every function builds SQL
' text, passes it with the shared dsnCompType and dsnCompStr values to getdata, and returns that
' DataTable. Several table names take the sYearTag suffix, and two lists are filtered by the
' current sBranCode.
Option Strict Off
Option Explicit On 

Imports MySql.Data.MySqlClient
Imports VB = Microsoft.VisualBasic
Module ICModule
    ''' <summary>
    ''' Shared query buffer that each function building its SQL in steps overwrites from scratch, so
    ''' nothing carries between calls.
    ''' </summary>
    Private mQuery As String
    ''' <summary>
    ''' Nets signed cost amount and quantity over all matching stock rows of one branch and item,
    ''' except the given voucher type and number, then divides them for a rate.
    ''' </summary>
    Public Function GetCostRate(ByVal m_brancode As Double, ByVal m_itemcode As Double, ByVal m_vochtype As String, ByVal m_vochno As String) As Decimal
        Dim mn_CostRate As Double
        Dim mf_costamnt As Double
        Dim mn_costqty As Double
        Dim dttable As DataTable
        mn_CostRate = 0
        mf_costamnt = 0
        mn_costqty = 0
        ' Each row adds its absolute value times drcrsign, so the stored sign is ignored and
        ' drcrsign alone sets direction; missing values count as zero.
        mQuery = "select sum(abs(isnull(costamnt,0))*isnull(drcrsign,0)) as costamnt,"
        mQuery = mQuery & "sum(abs(isnull(qty,0))*isnull(drcrsign,0)) as costqty "
        mQuery = mQuery & "from ictran" & sYearTag & " "
        ' Only rows not cancelled (iscancel null or at most 0) and with stcktran of 1 or more take
        ' part.
        mQuery = mQuery & "where (iscancel is null or iscancel<=0) and isnull(stcktran,0)>=1 "
        mQuery = mQuery & "and brancode=" & m_brancode & " and itemcode=" & m_itemcode & " "
        ' Doubling single quotes keeps voucher values containing apostrophes inside their string
        ' literals.
        mQuery = mQuery & "and not (vochtype='" & Replace(m_vochtype, "'", "''") & "' and vochno='" & Replace(m_vochno, "'", "''") & "') "
        dttable = getdata(dsnCompType, dsnCompStr, mQuery)
        ' No row, or NULL sums when nothing matches, leave amount and quantity at zero.
        If dttable.Rows.Count < 1 Then
        Else
            If IsDBNull(dttable.Rows(0).Item("costamnt")) = True Then
            Else
                ' VB.Val reads the value's text form and yields 0 when it is not numeric.
                mf_costamnt = VB.Val(dttable.Rows(0).Item("costamnt"))
            End If
            If IsDBNull(dttable.Rows(0).Item("costqty")) = True Then
            Else
                mn_costqty = VB.Val(dttable.Rows(0).Item("costqty"))
            End If
        End If
        ' Example: amount 1234.567 rounds to 1234.57 and quantity 10.0004 to 10.000 before
        ' Calc_Divide; its result is rounded to four places and returned as Decimal.
        mn_CostRate = Calc_Divide(Math.Round(mf_costamnt, 2), Math.Round(mn_costqty, 3))
        mn_CostRate = Math.Round(mn_CostRate, 4)
        GetCostRate = mn_CostRate
    End Function
    Public Function GetCtrlItems() As DataTable
        Dim dtable As DataTable
        ' Returns every column, while GetItemCtrls reads the same table for code and description
        ' only.
        dtable = getdata(dsnCompType, dsnCompStr, "select * from icitemctrl" & sYearTag & " order by ctrldesc ")
        GetCtrlItems = dtable
    End Function
    Public Function GetItemType() As DataTable
        Dim dtable As DataTable
        dtable = getdata(dsnCompType, dsnCompStr, "select itemType from icitemType order by itemtype")
        GetItemType = dtable
    End Function
    Public Function GetFeedBack() As DataTable
        Dim dtable As DataTable
        mQuery = "select fbackdesc from OPFeedbacktypes "
        mQuery = mQuery & "order by fbackdesc "
        dtable = getdata(dsnCompType, dsnCompStr, mQuery)
        GetFeedBack = dtable
    End Function
    Public Function GetItemCode() As DataTable
        Dim dtable As DataTable
        dtable = getdata(dsnCompType, dsnCompStr, "select Itemcode from icitems" & sYearTag & " order by itemcode")
        GetItemCode = dtable
    End Function
    Public Function GetProjects() As DataTable
        Dim dtable As DataTable
        mQuery = "select * from CRMProjects order by projdesc "
        dtable = getdata(dsnCompType, dsnCompStr, mQuery)
        GetProjects = dtable
    End Function
    Public Function GetSalePersons() As DataTable
        Dim dtable As DataTable
        ' Sales persons are accounts of type SALES PERSONS with ctrldetl equal to 2 in the current
        ' branch.
        mQuery = "select acctdesc,acctcode from glaccts" & sYearTag & " "
        mQuery = mQuery & "where accttype='SALES PERSONS' "
        mQuery = mQuery & "and ctrldetl=2 and brancode=" & sBranCode & " "
        mQuery = mQuery & "order by acctdesc"
        dtable = getdata(dsnCompType, dsnCompStr, mQuery)
        GetSalePersons = dtable
    End Function
    Public Function GetBrands() As DataTable
        Dim dtable As DataTable
        mQuery = "select brandcode,branddesc from ICItemBrands "
        mQuery = mQuery & "order by branddesc "
        dtable = getdata(dsnCompType, dsnCompStr, mQuery)
        GetBrands = dtable
    End Function
    Public Function GetCategories() As DataTable
        Dim dtable As DataTable
        mQuery = "select catecode,catedesc from ICItemCate "
        mQuery = mQuery & "order by catedesc "
        dtable = getdata(dsnCompType, dsnCompStr, mQuery)
        GetCategories = dtable
    End Function
    Public Function GetItemGroup() As DataTable
        Dim dtable As DataTable
        dtable = getdata(dsnCompType, dsnCompStr, "select itemgroup from icitemgroup order by itemgroup")
        GetItemGroup = dtable
    End Function
    Public Function GetItemCtrls() As DataTable
        Dim dtable As DataTable
        dtable = getdata(dsnCompType, dsnCompStr, "select ctrlcode,ctrldesc from icitemctrl" & sYearTag & " order by ctrldesc")
        GetItemCtrls = dtable
    End Function
    Public Function GetItemGroup(ByVal code) As DataTable
        Dim dtable As DataTable
        dtable = getdata(dsnCompType, dsnCompStr, "select itemgroup from icitemgroup order by itemgroup")
        GetItemGroup = dtable
    End Function
    Public Function GetItemType(ByVal code) As DataTable
        Dim dtable As DataTable
        dtable = getdata(dsnCompType, dsnCompStr, "select itemType from icitemType order by itemtype")
        GetItemType = dtable
    End Function
    Public Function GetLocations() As DataTable
        Dim dtable As DataTable
        ' Cancelled locations are left out, and only the current sBranCode's rows are listed.
        mQuery = "select locacode,locadesc from icloca where (iscancel is null or iscancel<=0) and brancode=" & sBranCode & " order by locadesc "
        dtable = getdata(dsnCompType, dsnCompStr, mQuery)
        GetLocations = dtable
    End Function
End Module
