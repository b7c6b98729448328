' Saves a stock transfer voucher between two locations: it writes a header row and paired
' inventory rows to year-suffixed tables, rebuilds batch rows, then calls GenrGLLink. cmdsav_Click
' does all the work. It checks the date, the posted period, the grid and the source location,
' assigns a voucher number when needed, then inserts or updates the glmast header. The voucher's
' existing ictran rows are flagged cancelled, new rows are inserted from the grid, and only then
' are the flagged rows deleted. ICBatchMast is flagged, rebuilt from the new ictran rows and
' purged of flagged rows, while ICBatchTran is only flagged and purged.
Partial Public Class ICUpdtINT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The save runs in a fixed order. Each failing step shows a message and exits, so later steps
    ''' never run after an earlier one failed. Nothing in this method rolls back statements that
    ''' already ran, because each statement goes through its own exec_sql call.
    ''' </summary>
    Private Sub cmdsav_Click(sender As Object, e As EventArgs) Handles cmdSav.Click
        ' Location codes come from the combo boxes' SelectedValue, and each prefix is read from
        ' icloca for that code among rows not cancelled. Val turns the code into a number before
        ' it goes into the SQL text, so a blank code becomes 0.
        fromlocacode.Text = fromlocadesc.SelectedValue
        fromlocaprefix.Text = getitem(dsnCompType, dsnCompStr, "select top 1 isnull(locaprefix,'') as locaprefix from icloca where isnull(iscancel,0)<=0 and locacode=" & Val(fromlocacode.Text) & "")

        ' The destination prefix is fetched the same way but, unlike the source prefix, is not
        ' checked below before saving.
        tolocacode.Text = tolocadesc.SelectedValue
        tolocaprefix.Text = getitem(dsnCompType, dsnCompStr, "select top 1 isnull(locaprefix,'') as locaprefix from icloca where isnull(iscancel,0)<=0 and locacode=" & Val(tolocacode.Text) & "")

        RefrTotal()

        Dim cansave As Boolean
        ' A count left by an earlier refused save or delete must not stop this one.
        misErrors = 0
        ' ChckPerd decides whether the voucher date is acceptable; on False the save stops here
        ' before any database write.
        cansave = ChckPerd(vochdate.Value)
        If cansave = False Then
            MsgBox("Invalid Date", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors > 0 Then Exit Sub

        Dim curdt As String = Format(vochdate.Value, "yyyyMMdd")
        ' Gets the latest posting date across adposting. An empty result skips the check. curdt
        ' and the trimmed value are compared as strings, so the test orders like dates only when
        ' postdate is stored in the same eight-digit yyyyMMdd form.
        Dim PostDate As String = getitem(dsnCompType, dsnCompStr, "select max(postdate) as postdate from adposting ")
        If IsDBNull(PostDate) = True Then
        Else
            If Len(Trim(PostDate)) > 0 Then

                ' Equal counts as posted, so a voucher dated on the last posted day itself is
                ' refused.
                If curdt <= Trim(PostDate) Then
                    MsgBox("Cannot delete transactions in Posted Period", MsgBoxStyle.OkOnly, "WARNING")
                    misErrors = misErrors + 1
                End If
            End If
        End If
        If misErrors > 0 Then Exit Sub
        misErrors = 0

        If misErrors <= 0 And IsDBNull(vochdate.Value) = True Then
            MsgBox("Date not properly entered!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If

        If misErrors <= 0 And DataGridView1.Rows.Count <= 0 Then
            MsgBox("No Child Transactions exist, save will not process further", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        ' Only the source location and its prefix are required. The prefix matters because it is
        ' passed to ChckOEVno when a new voucher number is generated.
        If misErrors <= 0 And Val(fromlocacode.Text) <= 0 Then
            MsgBox("Invalid Location / Store Selected, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If

        If misErrors <= 0 And Len(Trim(fromlocaprefix.Text)) <= 0 Then
            MsgBox("Invalid Location Prefix Selected, Document cannot be Saved!", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        ' Any failed check returns focus to the date picker, whichever check it was.
        If misErrors > 0 Then
            vochdate.Focus()
            Exit Sub
        End If
        ' From here on, mErrMessage holds the text returned by the latest exec_sql, and an empty
        ' value means that step succeeded.
        txtMessage.Text = ""
        misErrors = 0
        mErrMessage = ""


        ' A blank or **NEW** number is replaced by ChckOEVno, given the branch, voucher type,
        ' two-digit voucher year and source prefix. An existing number is kept, so saving again
        ' rewrites the same voucher.
        If Len(Trim(vochno.Text)) <= 0 Or vochno.Text = "**NEW**" Then vochno.Text = ChckOEVno(Val(brancode.Text), vochtype.Text, Format(vochdate.Value, "yy"), Trim(fromlocaprefix.Text))

        ' Branch, type and number together identify the voucher in every table below. sYearTag is
        ' appended to each table name, so all reads and writes go to the same year's set of
        ' tables.
        mQuery = "brancode=" & Val(brancode.Text) & " and  vochtype='" & SqlLiteral(Trim(vochtype.Text)) & "' "
        mQuery = mQuery & "and vochno='" & SqlLiteral(Trim(vochno.Text)) & "' "


        ' The header row is inserted only when absent, with just its key, status OPEN and creator
        ' fields. The Update that follows fills every other column, so new and existing vouchers
        ' are both completed by the same statement.
        If check_tranexist(dsnCompType, dsnCompStr, "glmast" & sYearTag, mQuery) = True Then
        Else
            mQuery = "Insert Into glmast" & sYearTag & "(brancode,vochtype,vochno,"
            mQuery = mQuery & "iscancel,cancuser,cancdate,entruser,entrdate,docstatus) "
            mQuery = mQuery & "Values(" & Val(brancode.Text) & ",'" & SqlLiteral(vochtype.Text) & "',"
            mQuery = mQuery & "'" & SqlLiteral(Trim(vochno.Text)) & "',"
            mQuery = mQuery & "0,'','','" & SqlLiteral(sUserId) & "','" & Format(Now, "yyyyMMdd HH:mm") & "','OPEN'"
            mQuery = mQuery & ")"

            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mQuery & " - " & mErrMessage)
                Exit Sub
            Else
                CurRec = vbNull
            End If
        End If

        If Len(Trim(mErrMessage)) = 0 Then

            ' Clears any cancel mark so a saved voucher is active again, and records the updating
            ' user and time. Location descriptions have their quotes doubled, but remarks have
            ' them removed: it's becomes its.
            mQuery = "Update glmast" & sYearTag & " Set "
            mQuery = mQuery & "vochdate='" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
            mQuery = mQuery & "locacode=" & Val(fromlocacode.Text) & ","
            mQuery = mQuery & "locadesc='" & Replace(Trim(fromlocadesc.Text), "'", "''") & "',"
            mQuery = mQuery & "locaprefix='" & SqlLiteral(fromlocaprefix.Text) & "',"
            mQuery = mQuery & "tolocacode=" & Val(tolocacode.Text) & ","
            mQuery = mQuery & "tolocadesc='" & Replace(Trim(tolocadesc.Text), "'", "''") & "',"
            mQuery = mQuery & "tolocaprefix='" & SqlLiteral(tolocaprefix.Text) & "',"
            mQuery = mQuery & "remarks='" & Trim(Replace(remarks.Text, "'", "")) & "',"

            mQuery = mQuery & "iscancel=0,cancuser='',cancdate=null,"
            mQuery = mQuery & "updtuser='" & SqlLiteral(sUserId) & "',"
            mQuery = mQuery & "updtdate='" & Format(Now, "yyyy/MM/dd HH:mm") & "' where "
            mQuery = mQuery & "brancode=" & Val(brancode.Text) & " and vochtype='" & SqlLiteral(vochtype.Text) & "' and vochno='" & SqlLiteral(vochno.Text) & "' "

            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

        If Len(Trim(mErrMessage)) = 0 Then
            ' Flags every existing line of the voucher as cancelled instead of deleting it. The
            ' flagged rows are deleted only after the new lines insert, so if that insert fails
            ' the old lines remain in the table with iscancel=1.
            mQuery = "update ictran" & sYearTag & " set iscancel=1 where brancode=" & Val(brancode.Text) & " and vochtype='" & SqlLiteral(vochtype.Text) & "' and vochno='" & SqlLiteral(vochno.Text) & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If


        Dim mInsertSql As String = ""
        If Len(Trim(mErrMessage)) = 0 Then
            ' Each qualifying grid row adds two INSERT statements to mInsertSql, ended by
            ' semicolons. The whole batch runs in one exec_sql call after the loop.
            mtranno = 0
            Dim j As Int32
            For j = 0 To DataGridView1.Rows.Count - 1

                ' A row writes nothing when itemcode is DBNull, when Val of the item code is 0
                ' (non-numeric text included), or when qty is DBNull or Val of it is 0.
                If IsDBNull(DataGridView1.Rows(j).Cells("itemcode").Value) = True Then
                    Continue For
                End If

                If Val(DataGridView1.Rows(j).Cells("itemcode").Value) = 0 Then
                ElseIf IsDBNull(DataGridView1.Rows(j).Cells("qty").Value) = True Then
                ElseIf Val(DataGridView1.Rows(j).Cells("qty").Value) = 0 Then
                Else

                    Dim litemcode As Double = 0
                    Dim lqty As Double = 0
                    Dim lcostrate As Double = 0
                    Dim lamount As Double = 0

                    If IsDBNull(DataGridView1.Rows(j).Cells("itemcode").Value) = True Then
                    Else
                        litemcode = Val(DataGridView1.Rows(j).Cells("itemcode").Value)
                    End If

                    If IsDBNull(DataGridView1.Rows(j).Cells("QTY").Value) = True Then
                    Else
                        lqty = Val(DataGridView1.Rows(j).Cells("QTY").Value)
                    End If

                    ' The rate comes from Calc_Divide of the amount rounded to 2 places and the
                    ' quantity rounded to 3 places. Math.Round without a mode rounds halves to
                    ' even, so 2.5 becomes 2.
                    lcostrate = Calc_Divide(Math.Round(lamount, 2), Math.Round(lqty, 3))
                    lcostrate = Math.Round(lcostrate, 4)

                    ' Both rows written for a grid line share the tranno read from the grid, or 0
                    ' when that cell is DBNull.
                    mtranno = 0
                    If IsDBNull(DataGridView1.Rows(j).Cells("tranno").Value) = True Then
                    Else
                        mtranno = Val(DataGridView1.Rows(j).Cells("tranno").Value)
                    End If

                    ' The batch id joins item code, branch, location, current time to the second,
                    ' voucher type plus number, and tranno with underscores. Str puts a leading
                    ' space before positive numbers, which Trim removes. Example: item 1001,
                    ' branch 1, location 3, type TR, number 0012 and tranno 2 give
                    ' 1001_1_3_<time>_TR0012_2.
                    Dim batchid1 As String = Trim(Str(litemcode)) & "_" & Trim(brancode.Text) & "_" & Trim(fromlocacode.Text) & "_"
                    batchid1 = batchid1 & Format(Now, "yyyyMMddhhmmss") & "_"
                    batchid1 = batchid1 & Trim(vochtype.Text) & Trim(vochno.Text) & "_"
                    batchid1 = batchid1 & Trim(Str(mtranno))

                    ' Source-location row: locacode is the from code, drcrtype is 'C' with
                    ' drcrsign -1, and quantity and amount go to crqty and cramount while drqty
                    ' and dramount are 0.
                    mInsertSql = mInsertSql & "Insert Into ictran" & sYearTag & "(brancode,vochtype,vochno,tranno,"
                    mInsertSql = mInsertSql & "vochdate,locacode,itemcode,itemdesc,"
                    mInsertSql = mInsertSql & "porqty,qty,qtyc,qtyp,rate,amount,"
                    mInsertSql = mInsertSql & "discpct,discamnt,staxpct,staxamnt,netamnt,"
                    mInsertSql = mInsertSql & "calccost,costqty,costrate,costamnt,"
                    mInsertSql = mInsertSql & "stcktran,drcrtype,drcrsign,"
                    mInsertSql = mInsertSql & "drqty,dramount,crqty,cramount,"
                    mInsertSql = mInsertSql & "porno,itemremarks,batchid,"
                    mInsertSql = mInsertSql & "iscancel) "
                    mInsertSql = mInsertSql & "Values(" & Val(brancode.Text) & ",'" & SqlLiteral(vochtype.Text) & "','" & SqlLiteral(vochno.Text) & "',"
                    mInsertSql = mInsertSql & mtranno & ","
                    mInsertSql = mInsertSql & "'" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
                    mInsertSql = mInsertSql & Val(fromlocacode.Text) & ","

                    If IsDBNull(DataGridView1.Rows(j).Cells("itemcode").Value) = True Then
                        mInsertSql = mInsertSql & "0,"
                    Else
                        mInsertSql = mInsertSql & Val(DataGridView1.Rows(j).Cells("itemcode").Value) & ","
                    End If

                    If IsDBNull(DataGridView1.Rows(j).Cells("itemdesc").Value) = True Then
                        mInsertSql = mInsertSql & "'',"
                    Else
                        mInsertSql = mInsertSql & "'" & Replace(Trim(DataGridView1.Rows(j).Cells("itemdesc").Value), "'", "''") & "',"
                    End If
                    mInsertSql = mInsertSql & "0,"

                    If IsDBNull(DataGridView1.Rows(j).Cells("qty").Value) = True Then
                        mInsertSql = mInsertSql & "0,"
                    Else
                        mInsertSql = mInsertSql & Val(DataGridView1.Rows(j).Cells("qty").Value) & ","
                    End If

                    If IsDBNull(DataGridView1.Rows(j).Cells("qtyc").Value) = True Then
                        mInsertSql = mInsertSql & "0,"
                    Else
                        mInsertSql = mInsertSql & Val(DataGridView1.Rows(j).Cells("qtyc").Value) & ","
                    End If
                    If IsDBNull(DataGridView1.Rows(j).Cells("qtyp").Value) = True Then
                        mInsertSql = mInsertSql & "0,"
                    Else
                        mInsertSql = mInsertSql & Val(DataGridView1.Rows(j).Cells("qtyp").Value) & ","
                    End If
                    ' These seven zeros fill rate, amount, discpct, discamnt, staxpct, staxamnt
                    ' and netamnt in that order. Values are positional, so a column added to the
                    ' list above needs a value at the same place here and in the second insert.
                    mInsertSql = mInsertSql & "0,"
                    mInsertSql = mInsertSql & "0,"
                    mInsertSql = mInsertSql & "0,"
                    mInsertSql = mInsertSql & "0,"
                    mInsertSql = mInsertSql & "0,"
                    mInsertSql = mInsertSql & "0,"
                    mInsertSql = mInsertSql & "0,"

                    ' calccost is 1; costqty, costrate and costamnt then take lqty, lcostrate and
                    ' lamount, followed by stcktran 1.
                    mInsertSql = mInsertSql & "1,"

                    mInsertSql = mInsertSql & lqty & ","
                    mInsertSql = mInsertSql & lcostrate & ","
                    mInsertSql = mInsertSql & lamount & ","
                    mInsertSql = mInsertSql & "1,"
                    mInsertSql = mInsertSql & "'C',"
                    mInsertSql = mInsertSql & "-1,"
                    mInsertSql = mInsertSql & "0,0,"

                    mInsertSql = mInsertSql & lqty & ","
                    mInsertSql = mInsertSql & lamount & ","
                    mInsertSql = mInsertSql & "'',"
                    mInsertSql = mInsertSql & "'',"
                    mInsertSql = mInsertSql & "'" & SqlLiteral(Trim(batchid1)) & "',"
                    mInsertSql = mInsertSql & "0" & ");"

                    ' The destination row repeats the source row, with the to location in locacode
                    ' and in the batch id, drcrtype 'D' with drcrsign 1, and quantity and amount
                    ' in drqty and dramount. A grid line with qty 5 gives a credit of 5 signed -1
                    ' at the source and a debit of 5 signed 1 at the destination, under the same
                    ' tranno.
                    batchid1 = Trim(Str(litemcode)) & "_" & Trim(brancode.Text) & "_" & Trim(tolocacode.Text) & "_"
                    batchid1 = batchid1 & Format(Now, "yyyyMMddhhmmss") & "_"
                    batchid1 = batchid1 & Trim(vochtype.Text) & Trim(vochno.Text) & "_"
                    batchid1 = batchid1 & Trim(Str(mtranno))

                    mInsertSql = mInsertSql & "Insert Into ictran" & sYearTag & "(brancode,vochtype,vochno,tranno,"
                    mInsertSql = mInsertSql & "vochdate,locacode,itemcode,itemdesc,"
                    mInsertSql = mInsertSql & "porqty,qty,qtyc,qtyp,rate,amount,"
                    mInsertSql = mInsertSql & "discpct,discamnt,staxpct,staxamnt,netamnt,"
                    mInsertSql = mInsertSql & "calccost,costqty,costrate,costamnt,"
                    mInsertSql = mInsertSql & "stcktran,drcrtype,drcrsign,"
                    mInsertSql = mInsertSql & "drqty,dramount,crqty,cramount,"
                    mInsertSql = mInsertSql & "porno,itemremarks,batchid,"
                    mInsertSql = mInsertSql & "iscancel) "
                    mInsertSql = mInsertSql & "Values(" & Val(brancode.Text) & ",'" & SqlLiteral(vochtype.Text) & "','" & SqlLiteral(vochno.Text) & "',"
                    mInsertSql = mInsertSql & mtranno & ","
                    mInsertSql = mInsertSql & "'" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
                    mInsertSql = mInsertSql & Val(tolocacode.Text) & ","

                    If IsDBNull(DataGridView1.Rows(j).Cells("itemcode").Value) = True Then
                        mInsertSql = mInsertSql & "0,"
                    Else
                        mInsertSql = mInsertSql & Val(DataGridView1.Rows(j).Cells("itemcode").Value) & ","
                    End If

                    If IsDBNull(DataGridView1.Rows(j).Cells("itemdesc").Value) = True Then
                        mInsertSql = mInsertSql & "'',"
                    Else
                        mInsertSql = mInsertSql & "'" & Replace(Trim(DataGridView1.Rows(j).Cells("itemdesc").Value), "'", "''") & "',"
                    End If
                    mInsertSql = mInsertSql & "0,"

                    If IsDBNull(DataGridView1.Rows(j).Cells("qty").Value) = True Then
                        mInsertSql = mInsertSql & "0,"
                    Else
                        mInsertSql = mInsertSql & Val(DataGridView1.Rows(j).Cells("qty").Value) & ","
                    End If

                    If IsDBNull(DataGridView1.Rows(j).Cells("qtyc").Value) = True Then
                        mInsertSql = mInsertSql & "0,"
                    Else
                        mInsertSql = mInsertSql & Val(DataGridView1.Rows(j).Cells("qtyc").Value) & ","
                    End If
                    If IsDBNull(DataGridView1.Rows(j).Cells("qtyp").Value) = True Then
                        mInsertSql = mInsertSql & "0,"
                    Else
                        mInsertSql = mInsertSql & Val(DataGridView1.Rows(j).Cells("qtyp").Value) & ","
                    End If
                    mInsertSql = mInsertSql & "0,"
                    mInsertSql = mInsertSql & "0,"
                    mInsertSql = mInsertSql & "0,"
                    mInsertSql = mInsertSql & "0,"
                    mInsertSql = mInsertSql & "0,"
                    mInsertSql = mInsertSql & "0,"
                    mInsertSql = mInsertSql & "0,"

                    mInsertSql = mInsertSql & "1,"

                    mInsertSql = mInsertSql & lqty & ","
                    mInsertSql = mInsertSql & lcostrate & ","
                    mInsertSql = mInsertSql & lamount & ","
                    mInsertSql = mInsertSql & "1,"
                    mInsertSql = mInsertSql & "'D',"
                    mInsertSql = mInsertSql & "1,"
                    mInsertSql = mInsertSql & lqty & ","
                    mInsertSql = mInsertSql & lamount & ","
                    mInsertSql = mInsertSql & "0,0,"

                    mInsertSql = mInsertSql & "'',"
                    mInsertSql = mInsertSql & "'',"
                    mInsertSql = mInsertSql & "'" & SqlLiteral(Trim(batchid1)) & "',"

                    mInsertSql = mInsertSql & "0" & ");"
                End If
            Next
        End If

        ' When no grid row qualifies, mInsertSql stays empty and this call is skipped. The delete
        ' below still removes the lines flagged earlier, leaving the header with no lines.
        If Len(Trim(mErrMessage)) <= 0 And Len(Trim(mInsertSql)) > 0 Then
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mInsertSql)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

        If Len(Trim(mErrMessage)) = 0 Then
            ' Runs only after the new lines were inserted, so removing the flagged rows completes
            ' the replacement of the voucher's lines.
            mQuery = "Delete From ictran" & sYearTag & " Where iscancel=1 and brancode=" & Val(brancode.Text) & " and "
            mQuery = mQuery & "vochtype='" & SqlLiteral(vochtype.Text) & "' and vochno='" & SqlLiteral(vochno.Text) & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

        If Len(Trim(mErrMessage)) = 0 Then

            If Len(Trim(mErrMessage)) = 0 Then
                ' The voucher's existing batch rows are flagged first, so the rebuilt rows can be
                ' told apart from them and the old ones deleted afterwards.
                mQuery = "Update ICBatchMast" & sYearTag & " set "
                mQuery = mQuery & "iscancel=1 Where vochtype='" & SqlLiteral(vochtype.Text) & "' and vochno='" & SqlLiteral(vochno.Text) & "' and brancode=" & Val(brancode.Text) & " "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

                If Len(Trim(mErrMessage)) > 0 Then
                    MsgBox(mErrMessage)
                    Exit Sub
                End If
            End If

            If Len(Trim(mErrMessage)) = 0 Then
                mQuery = "Update ICBatchTran" & sYearTag & " set "
                mQuery = mQuery & "iscancel=1 Where vochtype='" & SqlLiteral(vochtype.Text) & "' and vochno='" & SqlLiteral(vochno.Text) & "' and brancode=" & Val(brancode.Text) & " "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

                If Len(Trim(mErrMessage)) > 0 Then
                    MsgBox(mErrMessage)
                    Exit Sub
                End If
            End If

            ' Rebuilds ICBatchMast from every live ictran line of the voucher, source and
            ' destination alike, copying qty, costrate and costamnt into batchqty, batchrate and
            ' batchamnt. The copied iscancel is null or at most 0 by the filter, so the delete
            ' below keeps these rows.
            mQuery = "Insert Into ICBatchMast" & sYearTag & "(brancode,vochtype,vochno,vochdate,"
            mQuery = mQuery & "tranno,locacode,itemcode,batchid,batchqty,batchrate,batchamnt,iscancel) "
            mQuery = mQuery & "select a.brancode,a.vochtype,a.vochno,a.vochdate,"
            mQuery = mQuery & "a.tranno,a.locacode,a.itemcode,a.batchid,a.qty,a.costrate,a.costamnt,a.iscancel "
            mQuery = mQuery & "From ictran" & sYearTag & " a Where (a.iscancel is null or a.iscancel<=0) and a.brancode=" & Val(brancode.Text) & " and "
            mQuery = mQuery & "a.vochtype='" & SqlLiteral(vochtype.Text) & "' and a.vochno='" & SqlLiteral(vochno.Text) & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If

            mQuery = "delete from ICBatchMast" & sYearTag & " where iscancel>=1 and "
            mQuery = mQuery & "brancode=" & Val(brancode.Text) & " and vochtype='" & SqlLiteral(vochtype.Text) & "' and vochno='" & SqlLiteral(vochno.Text) & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If

            ' ICBatchTran rows of the voucher are flagged and deleted here, but this method
            ' inserts no new ones.
            mQuery = "delete from ICBatchTran" & sYearTag & " where iscancel>=1 and "
            mQuery = mQuery & "brancode=" & Val(brancode.Text) & " and vochtype='" & SqlLiteral(vochtype.Text) & "' and vochno='" & SqlLiteral(vochno.Text) & "' "
            mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)

            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

        ' Every earlier failure has already left the method, so mErrMessage is empty when
        ' GenrGLLink is called and is non-empty below only if it was set during that call.
        Call GenrGLLink(brancode.Text, vochtype.Text, vochno.Text)

        If Len(Trim(mErrMessage)) > 0 Then
            misErrors = misErrors + 1
            txtMessage.Text = mErrMessage
            MsgBox("Saving Failed ...... " & Trim(mErrMessage))
            Exit Sub
        Else
            mCurrDate = vochdate.Value
            AddMode = VariantType.Empty
            CurRec = vbNull
            RefrForm()
            ActiForm()

        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal, and turns Nothing
    ''' into an empty string. Example: it's becomes it''s.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

End Class
