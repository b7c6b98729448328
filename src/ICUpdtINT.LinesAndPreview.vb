' Handles the line grid of an inter-location stock transfer form: it checks location and item
' codes as they are typed, works out line quantities from cartons and pieces, keeps a running
' quantity total, shows per-location stock for the current item, and builds an HTML preview of the
' document. The editing handlers act only while AddMode is 1 or more, and the branch switch acts
' only while it is 0 or less. A finished cell edit looks the code up in icloca or the year-tagged
' icitems table and copies details into both the grid row and the header text boxes. It then calls
' ShowStock, which reads itemcode.Text, and finally RefrTotal. The preview first checks that the
' document exists in the database, then renders the form's current grid and fields through
' ConvertToHtml into a modal ShowHTMLRpt window.
Imports System.Text
Partial Public Class ICUpdtINT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F2 fills the current cell from the lookup helper, but only when the cursor is in the
    ''' locacode or itemcode column. The helper is passed the numeric branch code, and whatever it
    ''' returns is written straight into the cell.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If AddMode < 1 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.F2
                With DataGridView1
                    ' An empty grid has no current cell to fill, so F2 does nothing.
                    If .Rows.Count < 1 Then
                    Else
                        If UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "LOCACODE" Then
                            DataGridView1.CurrentRow.Cells("locacode").Value = HelpModule.HelpShow("locacode", Name, "", "locacode", Val(brancode.Text), "")
                        ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then
                            DataGridView1.CurrentRow.Cells("itemcode").Value = HelpModule.HelpShow("itemcode", Name, "", "itemcode", Val(brancode.Text), "")
                        End If
                        ' Focus goes back to the grid after the lookup so data entry can continue
                        ' in the same cell.
                        .Focus()
                    End If
                End With
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Validates the edited cell by its column name and fills dependent cells and header boxes.
    ''' Quantity columns recompute the line quantity, and every path ends by refreshing the total.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If AddMode < 1 Then Exit Sub
        If DataGridView1.ReadOnly = False And DataGridView1.RowCount > 0 Then
            txtMessage.Text = " "
            With DataGridView1
            If UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "LOCACODE" Then
                ' Typing "?" asks for the lookup. Its result replaces the "?" before the query
                ' below, so validation checks the chosen code and not the question mark.
                If DataGridView1.CurrentRow.Cells("locacode").Value = "?" Then
                    DataGridView1.CurrentRow.Cells("locacode").Value = HelpModule.HelpShow("locacode", Name, "", "locacode", Val(brancode.Text), "")
                End If
                ' Only a location of the current branch that is neither cancelled nor inactive
                ' counts as valid. Val turns non-numeric text into 0, so the code is compared as a
                ' number.
                mQuery = "Select * from icloca "
                mQuery = mQuery & "where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " "
                mQuery = mQuery & "and (inactive is null or inactive<=0) "
                mQuery = mQuery & "and locacode=" & Val(DataGridView1.CurrentRow.Cells("locacode").Value) & " "
                Dim mDataSet As DataTable = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
                txtMessage.Text = " "
                If mDataSet.Rows.Count > 0 Then
                    If IsDBNull(mDataSet.Rows(0).Item("locacode")) = True Then
                        ' A row that matched but has a null code is flagged only when the cell has
                        ' text and is not on the grid's last row.
                        If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 And e.RowIndex <> .Rows.Count - 1 Then
                            txtMessage.Text = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True
                            Beep()
                        End If
                    Else
                        ' A null description in the master is shown as an empty string.
                        DataGridView1.CurrentRow.Cells("locadesc").Value = IIf(IsDBNull(mDataSet.Rows(0).Item("locadesc")) = True, "", mDataSet.Rows(0).Item("locadesc"))
                    End If
                Else
                    ' When no location matched, an empty cell is tolerated and any other text is
                    ' flagged as invalid.
                    If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 Then
                        txtMessage.Text = "Invalid Code, please enter a valid one!"
                        .CurrentCell.Selected = True
                        Beep()
                    End If
                End If
                ' The row's item is copied into the header boxes, with a null code becoming 0 and
                ' a null description becoming empty. ShowStock then reads itemcode.Text, so this
                ' copy must come first.
                If AddMode >= 1 Then
                    If IsDBNull(DataGridView1.CurrentRow.Cells("itemcode").Value) = True Then
                        itemcode.Text = 0
                    Else
                        itemcode.Text = Val(DataGridView1.CurrentRow.Cells("itemcode").Value)
                    End If
                    If IsDBNull(DataGridView1.CurrentRow.Cells("itemdesc").Value) = True Then
                        itemdesc.Text = ""
                    Else
                        itemdesc.Text = Trim(DataGridView1.CurrentRow.Cells("itemdesc").Value)
                    End If
                    ShowStock()
                End If
            ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then
                If DataGridView1.CurrentRow.Cells("itemcode").Value = "?" Then
                    DataGridView1.CurrentRow.Cells("itemcode").Value = HelpModule.HelpShow("itemcode", Name, "", "itemcode", Val(brancode.Text), "")
                End If
                ' Items come from the table named icitems plus sYearTag, with the same
                ' not-cancelled and not-inactive rules as locations.
                mQuery = "Select a.* "
                mQuery = mQuery & "from icitems" & sYearTag & " a "
                mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                mQuery = mQuery & "and a.itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "
                Dim mData As DataTable = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
                txtMessage.Text = " "
                If mData.Rows.Count > 0 Then
                    If IsDBNull(mData.Rows(0).Item("itemcode")) = True Then
                        If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 And e.RowIndex <> .Rows.Count - 1 Then
                            txtMessage.Text = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True
                            Beep()
                        End If
                    Else
                        ' Each attribute is written only when the master value is not null, so a
                        ' null leaves the existing cell and text box values in place.
                        If IsDBNull(mData.Rows(0).Item("itemdesc")) = False Then
                            itemdesc.Text = Trim(mData.Rows(0).Item("itemdesc"))
                            DataGridView1.CurrentRow.Cells("itemdesc").Value = Trim(mData.Rows(0).Item("itemdesc"))
                        End If
                        If IsDBNull(mData.Rows(0).Item("packsize")) = False Then
                            packsize.Text = Val(mData.Rows(0).Item("packsize"))
                            DataGridView1.CurrentRow.Cells("packsize").Value = Val(mData.Rows(0).Item("packsize"))
                        End If
                        If IsDBNull(mData.Rows(0).Item("pkngunit")) = False Then
                            pkngunit.Text = Trim(mData.Rows(0).Item("pkngunit"))
                            DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(mData.Rows(0).Item("pkngunit"))
                        End If
                        If IsDBNull(mData.Rows(0).Item("measunit")) = False Then
                            measunit.Text = Trim(mData.Rows(0).Item("measunit"))
                            DataGridView1.CurrentRow.Cells("measunit").Value = Trim(mData.Rows(0).Item("measunit"))
                        End If
                    End If
                Else
                    If Len(Trim(DataGridView1.CurrentRow.Cells("itemcode").Value)) > 0 Then
                        txtMessage.Text = "Invalid Code, please enter a valid one!"
                        .CurrentCell.Selected = True
                        Beep()
                    End If
                End If
                ' Same sync as after a location edit: the header boxes take the row's item so
                ' ShowStock reports stock for the item just entered.
                If AddMode >= 1 Then
                    If IsDBNull(DataGridView1.CurrentRow.Cells("itemcode").Value) = True Then
                        itemcode.Text = 0
                    Else
                        itemcode.Text = Val(DataGridView1.CurrentRow.Cells("itemcode").Value)
                    End If
                    If IsDBNull(DataGridView1.CurrentRow.Cells("itemdesc").Value) = True Then
                        itemdesc.Text = ""
                    Else
                        itemdesc.Text = Trim(DataGridView1.CurrentRow.Cells("itemdesc").Value)
                    End If
                    ShowStock()
                End If
            ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "QTYC" Then
                ' The line quantity is cartons times pack size plus loose pieces. For example,
                ' qtyc 3, packsize 12 and qtyp 5 give qty 41. Val reads blank cells as 0, so
                ' quantities entered before the item is chosen (packsize still empty) give qty
                ' equal to qtyp alone.
                DataGridView1.CurrentRow.Cells("qty").Value = Val(DataGridView1.CurrentRow.Cells("qtyc").Value) * Val(DataGridView1.CurrentRow.Cells("packsize").Value) + Val(DataGridView1.CurrentRow.Cells("qtyp").Value)
            ElseIf UCase(DataGridView1.Columns.Item(.CurrentCell.ColumnIndex).Name) = "QTYP" Then
                ' The same formula runs whichever of the two quantity columns was edited, so qty
                ' always reflects both.
                DataGridView1.CurrentRow.Cells("qty").Value = Val(DataGridView1.CurrentRow.Cells("qtyc").Value) * Val(DataGridView1.CurrentRow.Cells("packsize").Value) + Val(DataGridView1.CurrentRow.Cells("qtyp").Value)
            End If
            End With
        End If
        ' The total is recomputed after every edit in add mode, including edits to columns that
        ' none of the branches above handle.
        Call RefrTotal()
    End Sub
    ''' <summary>
    ''' Deleting a row removes its qty from the total.
    ''' </summary>
    Private Sub DataGridView1_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        RefrTotal()
    End Sub
    ''' <summary>
    ''' Recomputes the quantity total and the row counter from every grid row, so the result never
    ''' depends on earlier values.
    ''' </summary>
    Private Sub RefrTotal()
        ' With errors resumed, a failing statement for one row is skipped and the loop carries on
        ' with the rest.
        On Error Resume Next
        tqty.Text = 0
        ' mtranno ends up as the number of rows visited. For example, two rows with qty 41 and 10
        ' give tqty 51 and mtranno 2.
        mtranno = 0
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            mtranno = mtranno + 1
            tqty.Text = Val(tqty.Text) + Val(DataGridView1.Rows(i).Cells("qty").Value)
        Next
        On Error GoTo 0
    End Sub
    ''' <summary>
    ''' Shows stock per branch and location for the item in itemcode.Text, then refreshes that
    ''' item's pack and unit boxes from the item master.
    ''' </summary>
    Private Sub ShowStock()
        ' Stock is the sum of qty times drcrsign, with nulls counted as 0. Receipts of 10 with
        ' sign 1 and an issue of 4 with sign -1 give 6.
        mQuery = "select a.brancode,a.locacode,b.LocaDesc as StoreName,sum(isnull(a.qty,0)*isnull(a.drcrsign,0)) as Stock "
        mQuery = mQuery & "from (ictran" & sYearTag & " a left join icloca b on b.locacode=a.locacode) "
        ' Only stock transactions (stcktran=1) for this item dated on or before the voucher date
        ' count. There is no branch filter, so every branch's locations appear.
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.stcktran=1 and a.itemcode=" & Val(itemcode.Text) & " "
        mQuery = mQuery & "and a.vochdate<='" & Format(vochdate.Value, sDtQuery) & "' "
        mQuery = mQuery & "group by a.brancode,a.locacode,b.locadesc order by a.brancode,a.locacode "
        Dim dtStock As DataTable = getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
        ' Rebinding replaces the previous item's stock table.
        GridStock.DataSource = dtStock
        GridStock.Refresh()
        With GridStock
            ' The code columns stay in the data but are hidden, so the grid shows only the store
            ' name and stock.
            .Columns("brancode").Visible = False
            .Columns("locacode").Visible = False
            .Columns("StoreName").Width = 150
            .Columns("Stock").Width = 100
        End With
        ' A second item lookup refreshes packsize, measunit and pkngunit. When no row matches, the
        ' boxes keep their previous values.
        mQuery = "Select a.* "
        mQuery = mQuery & "from icitems" & sYearTag & " a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
        mQuery = mQuery & "and a.itemcode=" & Val(itemcode.Text) & " "
        Dim mDtSet As DataTable = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
        If mDtSet.Rows.Count > 0 Then
            If IsDBNull(mDtSet.Rows(0).Item("itemcode")) = True Then
                Exit Sub
            Else
                If IsDBNull(mDtSet.Rows(0).Item("packsize")) = False Then packsize.Text = Val(mDtSet.Rows(0).Item("packsize"))
                If IsDBNull(mDtSet.Rows(0).Item("measunit")) = False Then measunit.Text = Trim(mDtSet.Rows(0).Item("measunit"))
                If IsDBNull(mDtSet.Rows(0).Item("pkngunit")) = False Then pkngunit.Text = Trim(mDtSet.Rows(0).Item("pkngunit"))
            End If
        End If
        On Error GoTo 0
    End Sub
    '
    Private Sub cmdSwBranch_Click(sender As Object, e As EventArgs) Handles cmdSwBranch.Click
        ' Switches the working branch, but only outside add/edit mode.
        Dim mNewBranCode As String
        If AddMode > 0 Then Exit Sub
        mNewBranCode = HelpModule.HelpShow("brancode", Name, brancode.Text, "brancode", Val(brancode.Text), "")
        ' A blank helper result is treated as a cancel, and the branch stays unchanged.
        If Len(Trim(mNewBranCode)) > 0 Then
            brancode.Text = mNewBranCode
            Dim mbrancode As Integer = Val(brancode.Text)
            ' The button caption becomes "code - description", for example "2 - " followed by the
            ' adbranches description.
            Dim mbrandesc As String = getitem(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, "select brandesc from adbranches where brancode=" & Val(brancode.Text) & "")
            cmdSwBranch.Text = mbrancode & " - " & mbrandesc
            '
            AddMode = vbEmpty
            ' AddMode and CurRec go back to vbEmpty (zero) before InitReco runs, so the form is
            ' re-initialised out of add mode for the new branch.
            CurRec = vbEmpty
            InitReco()
        End If
    End Sub
    ''' <summary>
    ''' All three exit handlers simply close the form.
    ''' </summary>
    Private Sub ExitToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem2.Click
        Call Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Call Me.Close()
    End Sub

    Private Sub cmdext_Click(sender As Object, e As EventArgs) Handles cmdExt.Click
        Call Me.Close()
    End Sub
    ''' <summary>
    ''' Runs a database query for the saved document and, when it returns rows, shows an HTML
    ''' rendering of the form in a modal preview window.
    ''' </summary>
    Private Sub RefrPrnt(destout As Integer)
        Dim htmlContent As String
        TabControl1.SelectedTab = TabPage1
        Me.Cursor = Cursors.AppStarting
        '
        Dim cmdstr As String
        ' Company details are embedded as SQL string literals with single quotes doubled, so a
        ' value containing an apostrophe keeps the literal intact.
        cmdstr = "select '" & Replace(scompnameprint, "'", "''") & "' as distname,"
        cmdstr = cmdstr & "'" & Replace(sCompaddr, "'", "''") & "' as distaddr,'" & Replace(sComptelno, "'", "''") & "' as disttel,"
        cmdstr = cmdstr & "'" & Replace(sCompUrl, "'", "''") & "' as url,'" & Replace(sCompemailid, "'", "''") & "' as emailid,"
        cmdstr = cmdstr & "'" & Replace(sCompgstno, "'", "''") & "' as sregno,'" & Replace(sCompntnno, "'", "''") & "' as ntnno,"
        cmdstr = cmdstr & "a.vochtype,a.vochno,a.vochdate,a.refno,a.refdate,a.remarks,a.remarksheading,"
        cmdstr = cmdstr & "a.corrcode as PrtyCode,c.acctdesc as PrtyDesc,"
        cmdstr = cmdstr & "a.prtyname as PrtyName,"
        cmdstr = cmdstr & "a.address as address1,a.address as prtyaddr,a.telno as PrtyTel,c.strno as PrtyGST,"
        cmdstr = cmdstr & "b.tranno,b.locacode,b.itemcode,d.itemdesc,d.packsize,d.pkngunit,d.measunit,"
        cmdstr = cmdstr & "g.branddesc as itembrand,isnull(b.qty,0) as qty,isnull(b.qtyc,0) as qtyc,isnull(b.qtyp,0) as qtyp,"
        cmdstr = cmdstr & "b.rate,b.amount,b.discpct,b.discamnt,b.staxpct,b.staxamnt,b.netamnt,b.itemremarks,"
        cmdstr = cmdstr & "b.invdiscp,b.invdisca,a.cartamnt,"
        cmdstr = cmdstr & "a.shipterms,a.shipmethod,a.payterms,a.deliverydate,a.deliveryplace "
        ' The query joins the document header to its lines, the party account, the item master and
        ' the item brand. Left joins keep the header row even when a document has no lines.
        cmdstr = cmdstr & "from ((((glmast" & sYearTag & " a "
        cmdstr = cmdstr & "left join ictran" & sYearTag & " b on b.brancode=a.brancode and b.vochtype=a.vochtype and b.vochno=a.vochno) "
        cmdstr = cmdstr & "left join glaccts" & sYearTag & " c on c.brancode=a.brancode and c.acctcode=a.corrcode) "
        cmdstr = cmdstr & "left join icitems" & sYearTag & " d on d.itemcode=b.itemcode) "
        cmdstr = cmdstr & "left join icitembrands g on g.brandcode=d.brandcode) "
        cmdstr = cmdstr & "where a.brancode=" & Val(brancode.Text) & " "
        cmdstr = cmdstr & "and a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' "
        cmdstr = cmdstr & "and a.vochno='" & Replace(vochno.Text, "'", "''") & "' "
        cmdstr = cmdstr & "order by b.tranno"
        Dim dtReport As DataTable = getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, cmdstr)
        ' No rows means no document for this branch, type and number, so the user gets a message
        ' and no preview opens.
        If dtReport.Rows.Count <= 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
            Exit Sub
        End If
        Me.Cursor = Cursors.Default
        ' The query result serves only as the existence check above. The HTML itself comes from
        ' the form's current fields and grid.
        htmlContent = ConvertToHtml()
        Me.Cursor = Cursors.Default
        '
        Dim shwHtml As New ShowHTMLRpt
        ' The preview receives the document key and the HTML. ShowDialog is modal, so RefrPrnt
        ' returns only after that window closes.
        With shwHtml
            .brancode.Text = brancode.Text
            .doctype.Text = vochtype.Text
            .docno.Text = vochno.Text
            .WebBrowser1.DocumentText = htmlContent
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' Preview passes 1 as the output destination.
    ''' </summary>
    Private Sub cmdPrvw_Click(sender As Object, e As EventArgs) Handles cmdPrvw.Click
        Call RefrPrnt(1)
    End Sub

    ''' <summary>
    ''' Choosing a "from" location in add mode copies the list's selected value into the code box
    ''' and looks up that location's prefix.
    ''' </summary>
    Private Sub fromlocadesc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles fromlocadesc.SelectedIndexChanged
        If AddMode < 1 Then Exit Sub
        fromlocacode.Text = Me.fromlocadesc.SelectedValue
        ' isnull makes an existing location without a prefix yield an empty string, and top 1
        ' keeps the lookup to a single value.
        fromlocaprefix.Text = getitem(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, "select top 1 isnull(locaprefix,'') as locaprefix from icloca where isnull(iscancel,0)<=0 and locacode=" & Val(fromlocacode.Text) & "")
    End Sub
    '
    Private Sub tolocadesc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tolocadesc.SelectedIndexChanged
        ' Mirrors the "from" handler for the destination location.
        If AddMode < 1 Then Exit Sub
        tolocacode.Text = Me.tolocadesc.SelectedValue
        tolocaprefix.Text = getitem(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, "select top 1 isnull(locaprefix,'') as locaprefix from icloca where isnull(iscancel,0)<=0 and locacode=" & Val(tolocacode.Text) & "")
    End Sub
    '
    Private Sub cmdPrnt_Click(sender As Object, e As EventArgs)
        ' Passes 2 as the output destination.
        Call RefrPrnt(2)
    End Sub
    ''' <summary>
    ''' Builds the preview page: a title block, a header table with document, date, locations and
    ''' remarks, a table of the grid's lines, and a total row.
    ''' </summary>
    Private Function ConvertToHtml() As String
        Dim i As Integer
        Dim strBuilder As New StringBuilder
        '
        strBuilder.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        '
        strBuilder.Append("<head>")
        strBuilder.Append("<title>")
        strBuilder.Append("</title>")
        strBuilder.Append("<style>")
        strBuilder.Append("p.ex1 {")
        strBuilder.Append("padding-bottom: 25px;")
        strBuilder.Append("}")
        strBuilder.Append("</style>")
        strBuilder.Append("</head>")
        '
        strBuilder.Append("<body>")
        '
        strBuilder.Append("<br />")
        ' The company name from the same value used in the report query heads the page.
        strBuilder.Append("<center><h1>" & scompnameprint & "</center></h1>")
        strBuilder.Append("<center><h3>InterLocation Transfer</center></h3>")
        strBuilder.Append("</p>")
        strBuilder.Append("</p>")
        '
        strBuilder.Append("<table width='100%' align='center' cellpadding='5' cellspacing='0' style='font-size:x-small;'>")
        strBuilder.Append("<tr align='left' valign='top'>")
        strBuilder.Append("<td width='90px' align='left' valign='top'>Document :</td>")
        strBuilder.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' The document is identified as type, branch and number. For example, type IT, branch 1
        ' and number 25 print as "IT - 1-25".
        strBuilder.Append(vochtype.Text & " - " & brancode.Text & "-" & vochno.Text)
        strBuilder.Append("</td>")
        strBuilder.Append("<td width='90px' align='right' valign='top'>Date :</td>")
        strBuilder.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' The date always prints as day, short month name and four-digit year, whatever the
        ' database date format.
        strBuilder.Append(Format(vochdate.Value, "dd-MMM-yyyy"))
        strBuilder.Append("</td>")
        strBuilder.Append("</tr>")
        strBuilder.Append("<tr></tr>")
        '
        strBuilder.Append("<tr align='left' valign='top'>")
        strBuilder.Append("<td width='90px' align='left' valign='top'>From :</td>")
        strBuilder.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' Each location prints as description then code, read from the combo and text boxes.
        strBuilder.Append(fromlocadesc.Text & " - " & fromlocacode.Text)
        strBuilder.Append("</td>")
        strBuilder.Append("<td width='90px' align='right' valign='top'>To :</td>")
        strBuilder.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        strBuilder.Append(tolocadesc.Text & " - " & tolocacode.Text)
        strBuilder.Append("</td>")
        strBuilder.Append("</tr>")
        strBuilder.Append("<tr></tr>")
        '
        strBuilder.Append("<tr align='left' valign='top'>")
        strBuilder.Append("<td width='90px' align='left' valign='top'>Remarks :</td>")
        strBuilder.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        strBuilder.Append(remarks.Text)
        strBuilder.Append("</td>")
        strBuilder.Append("<td width='90px' align='right' valign='top'></td>")
        strBuilder.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        strBuilder.Append("</td>")
        strBuilder.Append("</tr>")
        '
        strBuilder.Append("</table>")

        strBuilder.Append("</p>")
        strBuilder.Append("</p>")
        '
        strBuilder.Append("<table width='100%' align='center' border='1px' cellpadding='5' cellspacing='0' ")
        strBuilder.Append("style='border: solid 1px Silver; font-size: x-small;'>")
        strBuilder.Append("<tr align='left' valign='top'>")
        ' Header cells are written only for visible columns whose header text is neither blank nor
        ' ">".
        For i = 0 To DataGridView1.Columns.Count - 1
            If DataGridView1.Columns(i).Visible = True Then
                If Len(Trim(DataGridView1.Columns(i).HeaderText)) > 0 And Trim(DataGridView1.Columns(i).HeaderText) <> ">" Then
                    strBuilder.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
                    strBuilder.Append(DataGridView1.Columns(i).HeaderText)
                    strBuilder.Append("</td>")
                End If
            End If
        Next
        strBuilder.Append("</tr>")
        '
        For j As Integer = 0 To DataGridView1.Rows.Count - 1
            strBuilder.Append("<tr align='left' valign='top'>")
            '
            For k As Integer = 0 To DataGridView1.Columns.Count - 1
                ' Each row uses exactly the same column filter as the header, so its cells line up
                ' under the right headings.
                If DataGridView1.Columns(k).Visible = True Then
                    If Len(Trim(DataGridView1.Columns(k).HeaderText)) > 0 And Trim(DataGridView1.Columns(k).HeaderText) <> ">" Then
                        strBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                        ' Null cells become a non-breaking space so the bordered cell still
                        ' renders.
                        If IsDBNull(DataGridView1.Rows(j).Cells(k).Value) Then
                            strBuilder.Append("&nbsp;")
                        Else
                            strBuilder.Append(DataGridView1.Rows(j).Cells(k).Value)
                        End If
                        strBuilder.Append("</td>")
                    End If
                End If
            Next
            strBuilder.Append("</tr>")
        Next
        ' The footer always has five cells, with "Total :" in the third and the total in the
        ' fifth, however many grid columns are visible.
        strBuilder.Append("<tr align='left' valign='top'>")
        strBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        strBuilder.Append("</td>")
        '
        strBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        strBuilder.Append("</td>")
        strBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        strBuilder.Append("Total : ")
        strBuilder.Append("</td>")
        strBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        strBuilder.Append("</td>")
        strBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        ' The total is rounded to two decimals. A total of 51.456 prints as 51.46.
        strBuilder.Append(Math.Round(Val(tqty.Text), 2))
        strBuilder.Append("</td>")
        strBuilder.Append("</tr>")
        strBuilder.Append("</table>")
        strBuilder.Append("<br />")
        strBuilder.Append("<br />")
        strBuilder.Append("<br />")
        strBuilder.Append("<br />")
        strBuilder.Append("</body>")

        strBuilder.Append("</html>")


        Return strBuilder.ToString()
    End Function

End Class
