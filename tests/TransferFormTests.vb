Imports System.IO

''' <summary>
''' The Inter-Location Transfer form, opened as the menu opens it, job by job (shared/JOBS.md).
''' </summary>
Public Class TransferFormTests
    Inherits FormTest

    ''' <summary>
    ''' Voucher numbers put the two-digit year between the store prefix and a five-digit serial, as
    ''' in MS, then Yy, then 00001.
    ''' </summary>
    Private Shared ReadOnly Yy As String = Format(Today, "yy")

    ''' <summary>
    ''' The store combos are bound to table rows, so each item is a DataRowView whose locadesc is
    ''' its shown text.
    ''' </summary>
    Private Shared Function Items(ByVal mCombo As ComboBox) As String()
        Return mCombo.Items.Cast(Of DataRowView).Select(Function(r) r("locadesc").ToString).ToArray
    End Function

    ''' <summary>
    ''' Numeric cells go through Val so that a value held as 12.000 compares as 12; other text comes
    ''' back unchanged, and an empty cell comes back as an empty string.
    ''' </summary>
    Private Shared Function Cell(ByVal mGrid As DataGridView, ByVal mRow As Integer, ByVal mCol As String) As String
        Dim mValue As String = Convert.ToString(mGrid.Rows(mRow).Cells(mCol).Value)
        Return If(IsNumeric(mValue), Val(mValue).ToString, mValue)
    End Function

    ''' <summary>Chooses a code in the pick list of HelpShow.</summary>
    Private Shared Sub Pick(ByVal mWindow As Form, ByVal mCode As String)
        ' First throws when no row has the code in its first column, which fails the test. OK then
        ' closes the list with that row chosen.
        With DirectCast(mWindow, HelpWindow)
            .DataGridView1.CurrentCell = .DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value.ToString = mCode).Cells(0)
            .cmdOK.PerformClick()
        End With
    End Sub

    <Fact>
    Public Sub Open_ShowsSessionBranchLiveStoresAndAccess()
        Exec("insert into icloca (locacode,locadesc,brancode,locaprefix,iscancel) values (9,'Closed Store',1,'XS',1)")
        ' Going by these tests, the four flags of sAccess govern New, Edit, Delete and Preview in
        ' that order: 0111 turns New off, and 1001 leaves only New and Preview on.
        DLLModule.sAccess = "0111"
        Open()
        Assert.Equal("Inter-Location Transfer @ Sample Traders (ADMIN) Rel. " & CStr(File.GetLastWriteTime(GetType(ICUpdtINT).Assembly.Location)), Form.Text)
        Assert.Equal("1 - Head Office", Form.cmdSwBranch.Text)
        Assert.Equal({"Main Store", "Shop Store"}, Items(Form.fromlocadesc))
        Assert.Equal({"Main Store", "Shop Store"}, Items(Form.tolocadesc))
        Assert.Equal("", Form.vochno.Text)
        Assert.False(Form.cmdNew.Enabled)
    End Sub

    <Fact>
    Public Sub Open_OnTheLinkedVoucherWithItsAccess()
        Open()
        Dim mVochNo As String = SaveNew("101", "102")
        Form.Dispose()
        DLLModule.sAccess = "1001"
        Open(mVochNo)
        Assert.Equal(mVochNo, Form.vochno.Text)
        Assert.Equal(2, Form.DataGridView1.Rows.Count)
        Assert.Equal("Shop Store", Form.tolocadesc.Text)
        Assert.True(Form.cmdNew.Enabled)
        Assert.False(Form.cmdEdt.Enabled)
        Assert.False(Form.cmdDel.Enabled)
        Assert.True(Form.cmdPrvw.Enabled)
    End Sub

    <Fact>
    Public Sub Open_AndDelete_AVoucherNumberHoldingAQuote()
        ' The doubled quote stores the number MS'7, so loading and cancelling succeed only if the
        ' form's own queries cope with a quote inside the voucher number.
        Exec("insert into glmast (brancode,vochtype,vochno,vochdate,remarks,iscancel) values (1,'INT','MS''7','" & Format(Today, "yyyy-MM-dd") & "','kept',0)")
        Exec("insert into ictran (brancode,vochtype,vochno,tranno,itemcode,qty,drcrtype,iscancel) values (1,'INT','MS''7',1,101,4,'C',0)")
        Open("MS'7")
        Assert.Equal("kept", Form.remarks.Text)
        Assert.Equal(1, Form.DataGridView1.Rows.Count)
        Form.cmdDel.PerformClick()
        Assert.Equal({"Are You Sure, Cancel this document ?", "Document Cancelled Seccessfully!"}, Modals.Messages)
        Assert.Equal("1|1|ADMIN", Rows("select concat(a.iscancel,'|',b.iscancel,'|',a.cancuser) from glmast a join ictran b on b.vochno=a.vochno").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub New_ShowsNewNumberTodayAndEditableLines()
        Open()
        Form.cmdNew.PerformClick()
        Assert.Equal("**NEW**", Form.vochno.Text)
        Assert.Equal(Today, Form.vochdate.Value.Date)
        Assert.False(Form.DataGridView1.ReadOnly)
        Assert.False(Form.remarks.ReadOnly)
        Assert.True(Form.cmdSav.Enabled)
        Assert.False(Form.cmdNew.Enabled)
    End Sub

    <Fact>
    Public Sub Lines_FillItemQuantityTotalAndStock()
        Open()
        Form.cmdNew.PerformClick()
        AddLine("101", 3, 5)
        AddLine("102", 1, 0)
        Dim mGrid As DataGridView = Form.DataGridView1
        ' Quantity is cartons times pack size plus loose units: 3 × 12 + 5 = 41.
        Assert.Equal("1|101|Cooking Oil 1L|12|CTN|BTL|41", String.Join("|", {"tranno", "itemcode", "itemdesc", "packsize", "pkngunit", "measunit", "qty"}.Select(Function(c) Cell(mGrid, 0, c))))
        Assert.Equal("2", Cell(mGrid, 1, "tranno"))
        ' Item 102 has a pack size of 4, so its line holds 1 × 4 = 4 and the total is 41 + 4 = 45.
        Assert.Equal(45, Val(Form.tqty.Text))

        mGrid.CurrentCell = mGrid.Rows(0).Cells("itemdesc")
        ' The click, raised through OnClick, shows the current row's item and its stock per store.
        Raise(mGrid, "OnClick", EventArgs.Empty)
        Assert.Equal("101", Form.itemcode.Text)
        ' The grid's new-row placeholder is left out.
        Assert.Equal("Main Store|240", String.Join(";", Form.GridStock.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells("StoreName").Value & "|" & Val(r.Cells("Stock").Value))))

        ' BDel1 removes the current row, which the click above left on the first line, so only
        ' item 102 and its 4 units remain.
        Form.BDel1.PerformClick()
        Assert.Equal(1, mGrid.Rows.Count)
        Assert.Equal(4, Val(Form.tqty.Text))

        Form.BAdd1.PerformClick()
        TypeCell(1, "itemcode", "999")
        ' An unknown code shows its message in the form's status text and leaves the description
        ' empty.
        Assert.Equal("Invalid Code, please enter a valid one!", Form.txtMessage.Text)
        Assert.Equal("", Cell(mGrid, 1, "itemdesc"))
    End Sub

    <Fact>
    Public Sub Lines_ItemListOnQuestionMarkAndF2()
        Open()
        Form.cmdNew.PerformClick()
        Form.BAdd1.PerformClick()
        ' The action is queued before typing because ? opens the item list as a modal window, and
        ' TypeCell does not return until that window closes. The watcher runs the action
        ' meanwhile: it filters by sug down to one row and accepts that row with Enter.
        Modals.Windows.Enqueue(Sub(w)
                                   DirectCast(w, HelpWindow).TextBox1.Text = "sug"
                                   Assert.Equal(1, DirectCast(w, HelpWindow).DataGridView1.Rows.Count)
                                   Raise(w, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                               End Sub)
        TypeCell(0, "itemcode", "?")
        Assert.Equal("103", Cell(Form.DataGridView1, 0, "itemcode"))
        Assert.Equal("Sugar 1KG", Cell(Form.DataGridView1, 0, "itemdesc"))

        Modals.Windows.Enqueue(Sub(w) Pick(w, "102"))
        Form.DataGridView1.CurrentCell = Form.DataGridView1.Rows(0).Cells("itemcode")
        Raise(Form.DataGridView1, "OnKeyDown", New KeyEventArgs(Keys.F2))
        Assert.Equal("102", Cell(Form.DataGridView1, 0, "itemcode"))

        ' Escape closes the list without a choice, and the code cell is then empty.
        Modals.Windows.Enqueue(Sub(w) Raise(w, "OnKeyDown", New KeyEventArgs(Keys.Escape)))
        Form.DataGridView1.CurrentCell = Form.DataGridView1.Rows(0).Cells("itemcode")
        Raise(Form.DataGridView1, "OnKeyDown", New KeyEventArgs(Keys.F2))
        Assert.Equal("", Cell(Form.DataGridView1, 0, "itemcode"))
        ' An empty queue shows that each of the three lists opened and took its action.
        Assert.Empty(Modals.Windows)
    End Sub

    <Fact>
    Public Sub Stores_ChoosingOneFillsCodeAndPrefix()
        Open()
        Form.cmdNew.PerformClick()
        Form.tolocadesc.SelectedIndex = 1
        Assert.Equal("2", Form.tolocacode.Text)
        Assert.Equal("SS", Form.tolocaprefix.Text)
        ' Index 0 may already be selected, and setting the same index raises no change. The combo
        ' therefore moves to 1 and back, so the form fills code 1 and prefix MS.
        Form.fromlocadesc.SelectedIndex = 1
        Form.fromlocadesc.SelectedIndex = 0
        Assert.Equal("1", Form.fromlocacode.Text)
        Assert.Equal("MS", Form.fromlocaprefix.Text)
    End Sub

    <Fact>
    Public Sub Save_WritesHeaderLinesBatchesAndLedgerThenViews()
        Open()
        Dim mVochNo As String = SaveNew("101", "102")
        ' The first voucher takes the from-store prefix MS, the year and serial 00001.
        Assert.Equal("MS" & Yy & "00001", mVochNo)
        Dim mHead As DataRow = Rows("select * from glmast where vochno='" & mVochNo & "'").Rows(0)
        Assert.Equal("1|MS|2|SS|ADMIN|OPEN|" & Format(Today, "yyyy-MM-dd"), String.Join("|", mHead("locacode"), mHead("locaprefix"), mHead("tolocacode"), mHead("tolocaprefix"), mHead("entruser"), mHead("docstatus"), Format(mHead("vochdate"), "yyyy-MM-dd")))
        ' Each line writes a credit out of store 1 (sign -1) and a debit into store 2 (sign 1),
        ' with the quantity repeated in crqty or drqty. Item 101 gives 2 × 12 + 1 = 25, and item
        ' 102 gives 2 × 4 + 1 = 9.
        Assert.Equal({"1|1|C|-1|25|0|25", "1|2|D|1|25|25|0", "2|1|C|-1|9|0|9", "2|2|D|1|9|9|0"},
                     Rows("select * from ictran where vochtype='INT' order by tranno,drcrtype").Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r("tranno"), r("locacode"), r("drcrtype"), r("drcrsign"), Val(r("qty")), Val(r("drqty")), Val(r("crqty")))).ToArray)
        ' One live batch row matches each of the four ictran rows by batch and store.
        Assert.Equal(4, Rows("select a.* from icbatchmast a join ictran b on b.batchid=a.batchid and b.locacode=a.locacode where a.vochno='" & mVochNo & "' and a.iscancel=0").Rows.Count)
        ' The ledger gets two rows per line: account 1101 on the credit side and 1102 on the debit
        ' side.
        Assert.Equal({"1|1101|C", "1|1102|D", "2|1101|C", "2|1102|D"},
                     Rows("select * from gltran where vochno='" & mVochNo & "' order by tranno,drcrtype").Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r("tranno"), r("acctcode"), r("drcrtype"))).ToArray)
        Assert.True(Form.cmdEdt.Enabled)
        Assert.False(Form.cmdSav.Enabled)
        Assert.True(Form.DataGridView1.ReadOnly)
        Assert.Empty(Modals.Messages)
    End Sub

    <Fact>
    Public Sub Save_IntoTheTaggedYearsTables()
        ' With a year tag the form reads and writes tables named with the tag as a suffix. LIKE
        ' copies each table's layout, and the items are copied so the codes resolve.
        For Each mTable As String In {"glmast", "gltran", "ictran", "icbatchmast", "icbatchtran", "icitems"}
            Exec("create table " & mTable & "25 like " & mTable)
        Next
        Exec("insert into icitems25 select * from icitems")
        DLLModule.sYearTag = "25"
        Open()
        Dim mVochNo As String = SaveNew("101")
        Assert.Equal("1|2", Rows("select concat(locacode,'|',tolocacode) from glmast25 where vochno='" & mVochNo & "'").Rows(0)(0))
        Assert.Equal(0, Rows("select * from glmast").Rows.Count)
        Assert.Equal(2, Rows("select * from ictran25").Rows.Count)
    End Sub

    <Fact>
    Public Sub Save_NumbersOnePastTheHighestOfItsBranchTypeYearAndPrefix()
        ' Only the first row shares branch 1, type INT, this year and prefix MS. Branch 2's 20,
        ' type XFR's 30 and prefix SS's 40 are ignored, so numbering continues at 8 and then 9.
        Exec("insert into glmast (brancode,vochtype,vochno) values (1,'INT','MS" & Yy & "00007'),(2,'INT','MS" & Yy & "00020'),(1,'XFR','MS" & Yy & "00030'),(1,'INT','SS" & Yy & "00040')")
        Open()
        Assert.Equal("MS" & Yy & "00008", SaveNew("101"))
        Assert.Equal("MS" & Yy & "00009", SaveNew("102"))
    End Sub

    <Fact>
    Public Sub Save_ChecksStopWithAMessageAndAFixedVoucherSaves()
        Open()
        Form.cmdNew.PerformClick()
        ' Each Save below fails one check in turn, and the messages show the order: no lines, a
        ' date past the year end, a posted period, then an empty store prefix.
        Form.cmdSav.PerformClick()
        AddLine("101", 1, 0)
        Form.vochdate.Value = DLLModule.dYearEnd.AddDays(1)
        Form.cmdSav.PerformClick()
        ' The posting date is held as yyyyMMdd text. A voucher dated on or before it, here
        ' yesterday on yesterday, falls in the posted period, while today's date passes.
        Exec("update adposting set postdate='" & Format(Today.AddDays(-1), "yyyyMMdd") & "'")
        Form.vochdate.Value = Today.AddDays(-1)
        Form.cmdSav.PerformClick()
        Form.vochdate.Value = Today
        Exec("update icloca set locaprefix='' where locacode=1")
        Form.cmdSav.PerformClick()
        Assert.Equal({"No Child Transactions exist, save will not process further", "Invalid Date",
                      "Cannot delete transactions in Posted Period", "Invalid Location Prefix Selected, Document cannot be Saved!"}, Modals.Messages)
        Assert.Equal(0, Rows("select * from glmast where vochtype='INT'").Rows.Count)

        Exec("update icloca set locaprefix='MS' where locacode=1")
        Form.cmdSav.PerformClick()
        Assert.Equal("MS" & Yy & "00001", Form.vochno.Text)

        Form.Dispose()
        ' With every store of branch 1 cancelled, the combos are empty and Save refuses the
        ' location.
        Exec("update icloca set iscancel=1 where brancode=1")
        Open()
        Form.cmdNew.PerformClick()
        AddLine("101", 1, 0)
        Form.cmdSav.PerformClick()
        Assert.Equal("Invalid Location / Store Selected, Document cannot be Saved!", Modals.Messages.Last)
    End Sub

    <Fact>
    Public Sub Edit_SaveAgainReplacesTheLines()
        Open()
        Dim mVochNo As String = SaveNew("101", "102")
        Form.cmdEdt.PerformClick()
        ' Five cartons of item 101 plus the 1 loose unit from SaveNew gives 5 × 12 + 1 = 61.
        TypeCell(0, "qtyc", "5")
        Form.remarks.Text = "second count"
        ' The current row moves to the second line so that BDel1 removes item 102.
        Form.DataGridView1.CurrentCell = Form.DataGridView1.Rows(1).Cells("itemcode")
        Form.BDel1.PerformClick()
        Form.cmdSav.PerformClick()
        ' Saving again replaces the lines rather than adding to them: only item 101's credit and
        ' debit remain, with two batch rows and two ledger rows.
        Assert.Equal({"C|61", "D|61"}, Rows("select * from ictran where vochno='" & mVochNo & "' order by drcrtype").Rows.Cast(Of DataRow).Select(Function(r) r("drcrtype") & "|" & Val(r("qty"))).ToArray)
        Assert.Equal(2, Rows("select * from icbatchmast where vochno='" & mVochNo & "'").Rows.Count)
        Assert.Equal(2, Rows("select * from gltran where vochno='" & mVochNo & "'").Rows.Count)
        Assert.Equal("second count", Rows("select remarks from glmast where vochno='" & mVochNo & "'").Rows(0)(0))
        Assert.Equal(1, Form.DataGridView1.Rows.Count)
    End Sub

    <Fact>
    Public Sub Undo_LeavesAddAndEditWithoutSaving()
        Open()
        Form.cmdNew.PerformClick()
        AddLine("101", 1, 0)
        Form.cmdRev.PerformClick()
        Assert.Equal("", Form.vochno.Text)
        Assert.Equal(0, Form.DataGridView1.Rows.Count)
        Assert.True(Form.cmdNew.Enabled)
        Assert.Equal(0, Rows("select * from glmast").Rows.Count)

        Dim mVochNo As String = SaveNew("101", "102")
        Form.cmdEdt.PerformClick()
        Form.BDel1.PerformClick()
        ' Undo during an edit reloads the saved voucher, so the deleted line is back and the grid
        ' is read-only again.
        Form.cmdRev.PerformClick()
        Assert.Equal(mVochNo, Form.vochno.Text)
        Assert.Equal(2, Form.DataGridView1.Rows.Count)
        Assert.True(Form.DataGridView1.ReadOnly)
    End Sub

    <Fact>
    Public Sub Delete_CancelsTheVoucherAfterYes()
        Open()
        Dim mVochNo As String = SaveNew("101")
        ' With the default Yes reply the cancel goes ahead. The header and lines are marked
        ' cancelled with the user, the ledger rows are removed and the form clears.
        Form.cmdDel.PerformClick()
        Assert.Equal({"Are You Sure, Cancel this document ?", "Document Cancelled Seccessfully!"}, Modals.Messages)
        Assert.Equal("", Form.vochno.Text)
        Assert.Equal("1|ADMIN", Rows("select concat(iscancel,'|',cancuser) from glmast where vochno='" & mVochNo & "'").Rows(0)(0))
        Assert.Equal(0, Rows("select * from ictran where vochno='" & mVochNo & "' and iscancel<>1").Rows.Count)
        Assert.Equal(0, Rows("select * from icbatchmast where vochno='" & mVochNo & "' and iscancel<>1").Rows.Count)
        Assert.Equal(0, Rows("select * from gltran where vochno='" & mVochNo & "'").Rows.Count)

        Form.Dispose()
        Open(mVochNo)
        Assert.True(Form.isCancel.Visible)
        Assert.False(Form.cmdEdt.Enabled)
        Assert.False(Form.cmdDel.Enabled)
    End Sub

    <Fact>
    Public Sub Delete_RefusedOnNoInAPostedPeriodAndOnAFailedStep()
        Open()
        Dim mVochNo As String = SaveNew("101")
        Modals.Reply = "No"
        Form.cmdDel.PerformClick()
        ' With the posting date set to today, the voucher's date falls in the posted period. The
        ' second message shows that this check comes before the question is asked.
        Exec("update adposting set postdate='" & Format(Today, "yyyyMMdd") & "'")
        Modals.Reply = "Yes"
        Form.cmdDel.PerformClick()
        Assert.Equal({"Are You Sure, Cancel this document ?", "Cannot delete transactions in Posted Period"}, Modals.Messages)
        Assert.Equal(mVochNo, Form.vochno.Text)
        Assert.Equal(0, Rows("select * from ictran where vochno='" & mVochNo & "' and iscancel=1").Rows.Count)
        Assert.Equal(2, Rows("select * from gltran where vochno='" & mVochNo & "'").Rows.Count)

        ' After the refusal the question comes again; a step that then fails leaves the voucher,
        ' its lines and its ledger lines as they were.
        Exec("update adposting set postdate=''")
        ' Dropping iscancel from icbatchtran makes the cancel fail.
        Exec("alter table icbatchtran drop column iscancel")
        Form.cmdDel.PerformClick()
        Assert.Equal("Are You Sure, Cancel this document ?", Modals.Messages(2))
        Assert.StartsWith("Cancellation Failed ...... ", Modals.Messages(3))
        Assert.Equal(0, Rows("select * from ictran where vochno='" & mVochNo & "' and iscancel=1").Rows.Count)
        Assert.Equal(0, Rows("select * from glmast where vochno='" & mVochNo & "' and iscancel=1").Rows.Count)
        Assert.Equal(2, Rows("select * from gltran where vochno='" & mVochNo & "'").Rows.Count)
    End Sub

    <Fact>
    Public Sub PreviousNext_StepThroughTheBranchVouchers()
        Open()
        Dim mFirst As String = SaveNew("101")
        Dim mSecond As String = SaveNew("102")
        ' After the second save the form shows the last voucher, so Next stays on it. Prev moves
        ' to the first and loads its lines, and at either end a further step leaves the voucher
        ' shown.
        Form.cmdNext.PerformClick()
        Assert.Equal(mSecond, Form.vochno.Text)
        Form.cmdPrev.PerformClick()
        Assert.Equal(mFirst, Form.vochno.Text)
        Assert.Equal("101", Cell(Form.DataGridView1, 0, "itemcode"))
        Form.cmdPrev.PerformClick()
        Assert.Equal(mFirst, Form.vochno.Text)
        Form.cmdNext.PerformClick()
        Assert.Equal(mSecond, Form.vochno.Text)
    End Sub

    <Fact>
    Public Sub Preview_ShowsTheVoucherAsAPage()
        Open()
        Dim mVochNo As String = SaveNew("101")
        Dim mDocNo As String = ""
        ' Preview opens the report window modally. The action reads its document number and closes
        ' it so that PerformClick returns.
        Modals.Windows.Enqueue(Sub(w)
                                   mDocNo = DirectCast(w, ShowHTMLRpt).docno.Text
                                   w.Close()
                               End Sub)
        Form.cmdPrvw.PerformClick()
        Assert.Equal(mVochNo, mDocNo)
        ' Mono's WebBrowser keeps no page without an HTML engine, so the page is read where the
        ' preview builds it.
        Dim mPage As String = GetType(ICUpdtINT).GetMethod("ConvertToHtml", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form, Nothing)
        ' The heading joins type, branch and number, and each store appears with its code. The
        ' single line's 25 units close the table as its total.
        For Each mPart As String In {"Sample Traders", "INT - 1-" & mVochNo, "Main Store - 1", "Shop Store - 2", "Cooking Oil 1L", "Total : </td>"}
            Assert.Contains(mPart, mPage)
        Next
        Assert.Contains(">25</td></tr></table>", mPage)
    End Sub

    <Fact>
    Public Sub SwitchBranch_PicksABranchButNotWhileAdding()
        Open()
        ' Switching branch opens a pick list of branches, and choosing 2 updates the button and
        ' the branch code.
        Modals.Windows.Enqueue(Sub(w) Pick(w, "2"))
        Form.cmdSwBranch.PerformClick()
        Assert.Equal("2 - City Branch", Form.cmdSwBranch.Text)
        Assert.Equal("2", Form.brancode.Text)

        Form.cmdNew.PerformClick()
        Modals.Windows.Enqueue(Sub(w) Pick(w, "1"))
        ' While a new voucher is open the button opens no list, so the queued action is never used
        ' and the branch stays 2.
        Form.cmdSwBranch.PerformClick()
        Assert.Equal("2 - City Branch", Form.cmdSwBranch.Text)
        Assert.Single(Modals.Windows)
    End Sub

    <Fact>
    Public Sub LockedAndConsumed_TurnEditAndDeleteOff()
        ' The posting date and the voucher date are both yesterday, so the voucher opens locked
        ' with Edit and Delete off.
        Exec("update adposting set postdate='" & Format(Today.AddDays(-1), "yyyyMMdd") & "'")
        Exec("insert into glmast (brancode,vochtype,vochno,vochdate,iscancel) values (1,'INT','MS" & Yy & "00090','" & Format(Today.AddDays(-1), "yyyy-MM-dd") & "',0)")
        Open("MS" & Yy & "00090")
        Assert.True(Form.islocked.Visible)
        Assert.False(Form.cmdEdt.Enabled)
        Assert.False(Form.cmdDel.Enabled)
        Form.Dispose()

        Open()
        Dim mVochNo As String = SaveNew("101")
        Form.Dispose()
        ' A sale drawing on the batches received into the destination marks the voucher consumed.
        ' Edit stays on while sStockCheck is 0, and turns off along with Delete once it is 1.
        Exec("insert into icbatchtran (brancode,vochtype,vochno,itemcode,batchid,qty,iscancel) select 1,'SAL','SL1',itemcode,batchid,1,0 from ictran where vochno='" & mVochNo & "' and drcrtype='D'")
        Open(mVochNo)
        Assert.True(Form.isConsumed.Visible)
        Assert.True(Form.cmdEdt.Enabled)
        Form.Dispose()
        DLLModule.sStockCheck = 1
        Open(mVochNo)
        Assert.False(Form.cmdEdt.Enabled)
        Assert.False(Form.cmdDel.Enabled)
    End Sub

    <Fact>
    Public Sub Close_FromToolbarFileMenuAndExit()
        For Each mClose In New Func(Of ICUpdtINT, ToolStripItem)() {Function(f) f.cmdExt, Function(f) f.ExitToolStripMenuItem, Function(f) f.ExitToolStripMenuItem2}
            Open()
            mClose(Form).PerformClick()
            Assert.True(Form.IsDisposed)
        Next
    End Sub
    <Fact>
    Public Sub Enter_InAFieldIsTakenAsTab()
        ' The Tab itself goes out through SendKeys, which Mono delivers only to the window that a
        ' window manager made active; the test checks that Enter is taken for it.
        Open()
        ' Calls the form's ProcessCmdKey with a key-down message (&H100) for Return aimed at the
        ' given control; True means the form took the key.
        Dim ProcessKey = Function(mControl As Control) Form.GetType.GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form, New Object() {Message.Create(mControl.Handle, &H100, New IntPtr(Keys.Return), IntPtr.Zero), Keys.Return})
        ' Before any field has the focus, Enter is left to the form.
        Assert.False(ProcessKey(Form))
        Form.cmdNew.PerformClick()
        Form.remarks.Focus()
        Assert.True(ProcessKey(Form.remarks))
        Form.DataGridView1.Focus()
        ' In the grid the form returns False, leaving Enter to the grid.
        Assert.False(ProcessKey(Form.DataGridView1))
    End Sub
End Class
