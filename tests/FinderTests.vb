''' <summary>
''' The voucher finders: FindGL from the transfer form's Find, and FindVoch and FindVoucher, the
''' same search under other names.
''' </summary>
Public Class FinderTests
    Inherits FormTest

    ''' <summary>
    ''' Returns one column of the grid as strings, row by row, so tests can compare the listed
    ''' voucher numbers in order.
    ''' </summary>
    Private Shared Function Column(ByVal mGrid As DataGridView, ByVal mCol As Integer) As String()
        Return mGrid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(mCol).Value.ToString).ToArray
    End Function

    <Fact>
    Public Sub Find_ListsTheBranchVouchersAndOpensTheDoubleClickedOne()
        Open()
        Dim mFirst As String = SaveNew("101")
        Dim mSecond As String = SaveNew("102")
        Dim mListed As String() = Nothing
        ' Each action queued on Modals.Windows is the user's part in the next modal window. Here
        ' it records the list and double-clicks the first cell.
        Modals.Windows.Enqueue(Sub(w)
                                   mListed = Column(DirectCast(w, FindGL).FindGrid, 0)
                                   Raise(DirectCast(w, FindGL).FindGrid, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
                               End Sub)
        Form.cmdFind.PerformClick()
        ' Each saved voucher appears twice, in saving order. Double-clicking the first row opens
        ' the first voucher, with its item 101 on the grid.
        Assert.Equal({mFirst, mFirst, mSecond, mSecond}, mListed)
        Assert.Equal(mFirst, Form.vochno.Text)
        Assert.Equal("101", Form.DataGridView1.Rows(0).Cells("itemcode").Value)

        ' Closing the finder without a pick leaves the shown voucher as it was and uses up the
        ' queued action.
        Modals.Windows.Enqueue(Sub(w) w.Close())
        Form.cmdFind.PerformClick()
        Assert.Equal(mFirst, Form.vochno.Text)
        Assert.Empty(Modals.Windows)
    End Sub

    <Fact>
    Public Sub FindGL_FiltersCapsTheFirstSearchAndLimitsDays()
        Open()
        Dim mFirst As String = SaveNew("101")
        Dim mSecond As String = SaveNew("102")
        Exec("update gltran set refno='R-7',remarks='late stock, lot 3 kept' where vochno='" & mFirst & "' and drcrtype='C'")
        Exec("insert into glmast (brancode,vochtype,vochno,vochdate) values (1,'INT','MS0000001','" & Format(Today.AddDays(-60), "yyyy-MM-dd") & "')")
        ' The cap "3 ", trailing space included, limits only the opening list to 3 rows. FindNow
        ' then lists all 5: two rows for each saved voucher and the header-only MS0000001.
        DLLModule.stopfindnumbers = "3 "
        Using mFind As New FindGL
            mFind.vochtype.Text = "INT"
            mFind.brancode.Text = "1"
            mFind.Show()
            Assert.Equal(3, mFind.FindGrid.Rows.Count)
            mFind.FindNow.PerformClick()
            Assert.Equal(5, mFind.FindGrid.Rows.Count)
            ' The account filter "Shop" leaves one row per saved voucher, and the header-only
            ' voucher drops out.
            mFind.FindAcct.Text = "Shop"
            Assert.Equal({mFirst, mSecond}, Column(mFind.FindGrid, 0))
            mFind.FindAcct.Text = ""
            mFind.findvoch.Text = mSecond
            Assert.Equal(2, mFind.FindGrid.Rows.Count)
            mFind.findvoch.Text = ""
            mFind.findrefno.Text = "R-7"
            Assert.Equal({mFirst}, Column(mFind.FindGrid, 0))
            mFind.findrefno.Text = ""
            mFind.findremarks.Text = "late"
            Assert.Equal({mFirst}, Column(mFind.FindGrid, 0))
            ' The cap's digits in a search text stay as typed.
            mFind.findremarks.Text = "lot 3 kept"
            Assert.Equal({mFirst}, Column(mFind.FindGrid, 0))
            mFind.findremarks.Text = ""
            Assert.Contains("MS0000001", Column(mFind.FindGrid, 0))
        End Using
        ' An ordinary user ("U") with a 30-day limit no longer sees the voucher dated 60 days
        ' back, so only the two saved vouchers remain.
        DLLModule.sUserType = "U"
        DLLModule.sReportLimitDays = 30
        Using mFind As New FindGL
            mFind.vochtype.Text = "INT"
            mFind.brancode.Text = "1"
            mFind.Show()
            mFind.FindNow.PerformClick()
            Assert.Equal({mFirst, mFirst, mSecond, mSecond}, Column(mFind.FindGrid, 0))
        End Using
    End Sub

    <Theory>
    <InlineData(GetType(FindVoch))>
    <InlineData(GetType(FindVoucher))>
    Public Sub FindVoch_ReturnsThePickedVoucherOrNothing(ByVal mType As Type)
        ' Runs the same checks against both finders, with "INT" handed to them as the voucher type
        ' through sHelpCurrValu.
        Open()
        Dim mFirst As String = SaveNew("101")
        Dim mSecond As String = SaveNew("102")
        HelpModule.sHelpCurrValu = "INT"
        Dim mListed As New List(Of String())
        ' Opens the finder as a dialog, as its callers do, and does the user's part in it.
        Dim Run = Sub(mUser As Action(Of Form))
                      Modals.Windows.Enqueue(Sub(w)
                                                 mListed.Add(Column(w.Controls.Find("DataGridView1", True)(0), 1))
                                                 mUser(w)
                                             End Sub)
                      Using mFind As Form = Activator.CreateInstance(mType)
                          mFind.ShowDialog()
                      End Using
                  End Sub
        Dim Grid = Function(w As Form) DirectCast(w.Controls.Find("DataGridView1", True)(0), DataGridView)

        Run(Sub(w)
                w.Controls.Find("TextBox1", True)(0).Text = "Shop"
                mListed.Add(Column(Grid(w), 1))
                ' After filtering on "Shop", row 1 is the second voucher, so OK returns it with
                ' sHelpSele set.
                Grid(w).CurrentCell = Grid(w).Rows(1).Cells(0)
                DirectCast(w.Controls.Find("cmdOK", True)(0), Button).PerformClick()
            End Sub)
        Assert.Equal({mFirst, mFirst, mSecond, mSecond}, mListed(0))
        Assert.Equal({mFirst, mSecond}, mListed(1))
        Assert.True(sHelpSele)
        Assert.Equal(mSecond, sHelpText)

        ' Escape returns no pick and clears sHelpText; Enter returns the first listed voucher.
        Run(Sub(w) Raise(w.Controls.Find("TextBox1", True)(0), "OnKeyDown", New KeyEventArgs(Keys.Escape)))
        Assert.False(sHelpSele)
        Assert.Equal("", sHelpText)

        Run(Sub(w) Raise(w.Controls.Find("TextBox1", True)(0), "OnKeyDown", New KeyEventArgs(Keys.Enter)))
        Assert.True(sHelpSele)
        Assert.Equal(mFirst, sHelpText)

        ' The double-clicked voucher is returned even when its number also stands in another
        ' entry's account description.
        Exec("update glaccts set acctdesc=concat(acctdesc,' " & mSecond & "') where acctcode=1101")
        Run(Sub(w)
                Grid(w).Rows(2).Selected = True
                Raise(Grid(w), "OnDoubleClick", EventArgs.Empty)
            End Sub)
        Assert.Equal(mSecond, sHelpText)

        ' Scrolling after selecting row 2 does not change the pick, so OK still returns the second
        ' voucher.
        Run(Sub(w)
                Grid(w).Rows(2).Selected = True
                Raise(Grid(w), "OnScroll", New ScrollEventArgs(ScrollEventType.SmallIncrement, 1))
                DirectCast(w.Controls.Find("cmdOK", True)(0), Button).PerformClick()
            End Sub)
        Assert.Equal(mSecond, sHelpText)

        Run(Sub(w) DirectCast(w.Controls.Find("cmdCan", True)(0), Button).PerformClick())
        Assert.False(sHelpSele)

        ' Only FindVoch has the voucher-number box TextBox3. Typing a number there lists just that
        ' voucher's two rows.
        If mType Is GetType(FindVoch) Then
            Run(Sub(w)
                    w.Controls.Find("TextBox3", True)(0).Text = mSecond
                    mListed.Add(Column(Grid(w), 1))
                End Sub)
            Assert.Equal({mSecond, mSecond}, mListed.Last)
        End If
    End Sub
End Class
