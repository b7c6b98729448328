''' <summary>
''' ICModule's cost rate and lookups, and the database calls (with the SQL Server dialect
''' adapted for MariaDB) that every job runs through.
''' </summary>
Public Class ICModuleTests
    Inherits FormTest

    <Fact>
    Public Sub GetCostRate_WeightsLiveStockRowsLeavingOutTheVoucher()
        Exec("insert into ictran (brancode,vochtype,vochno,itemcode,qty,costamnt,drcrsign,stcktran,iscancel) values " &
             "(1,'REC','R1',201,10,1000,1,1,0),(1,'ISS','I1',201,2,200,-1,1,0),(1,'REC','R2',201,5,800,1,1,0)," &
             "(1,'REC','R3',201,50,50,1,1,1),(1,'REC','R4',201,50,50,1,0,0),(2,'REC','R5',201,50,50,1,1,0)")
        ' Only the first three rows count as live stock of branch 1 for item 201. The signed cost
        ' over the signed quantity is (1000 - 200 + 800) / (10 - 2 + 5) = 1600 / 13, expected
        ' rounded to 123.0769.
        Assert.Equal(123.0769D, GetCostRate(1, 201, "INT", "X"))
        ' Leaving out REC R2 gives (1000 - 200) / (10 - 2) = 100. Item 202 has no rows and gives
        ' 0.
        Assert.Equal(100D, GetCostRate(1, 201, "REC", "R2"))
        Assert.Equal(0D, GetCostRate(1, 202, "INT", "X"))
    End Sub

    <Fact>
    Public Sub Lookups_RunOnTheSchema()
        Assert.Equal({"Main Store", "Shop Store"}, GetLocations().Rows.Cast(Of DataRow).Select(Function(r) r("locadesc").ToString).ToArray)
        Assert.Equal({"101", "102", "103"}, GetItemCode().Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)
        Assert.Equal("Ali Raza", GetSalePersons().Rows(0)("acctdesc"))
        Assert.Equal("House Brand", GetBrands().Rows(0)("branddesc"))
        Assert.Equal("Grocery", GetCategories().Rows(0)("catedesc"))
        Assert.Equal("Finished", GetItemType().Rows(0)(0))
        Assert.Equal("Finished", GetItemType("x").Rows(0)(0))
        Assert.Equal("Food", GetItemGroup().Rows(0)(0))
        Assert.Equal("Food", GetItemGroup("x").Rows(0)(0))
        Assert.Equal("Stock Items", GetItemCtrls().Rows(0)("ctrldesc"))
        Assert.Equal("Stock Items", GetCtrlItems().Rows(0)("ctrldesc"))
        Assert.True(GetProjects().Columns.Contains("projdesc"))
        Assert.True(GetFeedBack().Columns.Contains("fbackdesc"))
        Assert.Empty(Modals.Messages)
    End Sub

    <Fact>
    Public Sub Database_AdaptsTheDialectAndReportsFailures()
        ' The query is written in SQL Server terms (top, isnull, convert with style 112) and must
        ' still return MariaDB rows, with style 112 giving the date as eight digits of year, month
        ' and day.
        Dim mRows As DataTable = getdata(dsnCompType, dsnCompStr, "select top 2 isnull(null,'x') as a,convert(varchar(8),vochdate,112) as b from ictran order by tranno")
        Assert.Equal({"x|20260701", "x|20260701"}, mRows.Rows.Cast(Of DataRow).Select(Function(r) r("a") & "|" & r("b")).ToArray)
        Assert.Equal("", getitem(dsnCompType, dsnCompStr, "select itemdesc from icitems where itemcode=999"))
        ' A failing select yields an empty table and shows the error text in a message box, which
        ' Modals records.
        Assert.Equal(0, getdata(dsnCompType, dsnCompStr, "select nocolumn from icitems").Rows.Count)
        Assert.Contains("nocolumn", Modals.Messages.Single)
        ' exec_sql returns the error text instead of raising, and an empty string on success, here
        ' for two statements run in one call.
        Assert.Contains("nocolumn", exec_sql(dsnCompType, dsnCompStr, "update icitems set nocolumn=1"))
        Assert.Equal("", exec_sql(dsnCompType, dsnCompStr, "update icitems set inactive=1 where itemcode=103;update icitems set inactive=1 where itemcode=102"))
        Assert.Equal(2, getdata(dsnCompType, dsnCompStr, "select * from icitems where inactive=1").Rows.Count)
    End Sub
End Class
