Imports MyDsTableAdapters
Imports VB = Microsoft.VisualBasic
Imports IAS.ADMIN
Imports IAS.IC.CODE
Imports IAS.IC.I_O
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO
Imports DynamicPDF
Imports DynamicPDF.HtmlConverter
Partial Public Class ICUpdtINT
    ''' <summary>
    ''' Sets the title and permission flags from the session, binds both location lists, then opens
    ''' either the voucher passed in sLinkDoc or an empty view. AddMode and CurRec must both be
    ''' reset before InitReco, which reads them to choose between a lookup and a blank form.
    ''' </summary>
    Private Sub ICUpdtINT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim asmReleaseDate As String = ""
        ' The release shown in the title is the last write time of this assembly's DLL in
        ' sComponentPath. If the file is not there, the title ends with an empty release.
        Dim myAssemblyName As String = Me.GetType.Assembly.GetName.Name
        myAssemblyName &= ".dll"
        If System.IO.File.Exists(DLLModule.sComponentPath & "\" & myAssemblyName) Then
            asmReleaseDate = System.IO.File.GetLastWriteTime(DLLModule.sComponentPath & "\" & myAssemblyName)
        End If
        Me.Text = sMenudesc & " @ " & DLLModule.sCompName & " (" & DLLModule.sUserId & ") Rel. " & asmReleaseDate
        ' sAccess holds one flag per right, in the order add, edit, delete, print, and only "1"
        ' grants a right. For example, "1101" allows add, edit and print but not delete; a shorter
        ' string leaves the missing rights off because Mid returns an empty string.
        AlowAdd = (Mid(DLLModule.sAccess, 1, 1) = "1")
        AlowEdt = (Mid(DLLModule.sAccess, 2, 1) = "1")
        AlowDel = (Mid(DLLModule.sAccess, 3, 1) = "1")
        AlowPrnt = (Mid(DLLModule.sAccess, 4, 1) = "1")
        ' VariantType.Empty is 0 and VariantType.Null is 1, and the form uses them as numbers.
        ' AddMode 0 is view and 1 is add or edit; CurRec 0 means no loaded voucher and 1 means one
        ' was found.
        ActiInit = VariantType.Empty
        CurRec = VariantType.Empty
        AddMode = VariantType.Empty
        vochtype.Text = DLLModule.sFormpara
        mCurrDate = Format(Date.Now, DLLModule.sDTDefaultFMT)
        KeyPreview = True
        cmdSwBranch.Visible = True
        brancode.Text = DLLModule.sBranCode
        InitBranch()
        cmdSwBranch.Text = DLLModule.sBranCode & " - " & sBranDesc
        brancode.Text = DLLModule.sBranCode
        BindFromLocation()
        BindToLocation()
        CurRec = VariantType.Empty
        AddMode = VariantType.Empty
        ' A linked document number is put in vochno so that InitReco finds and loads that voucher;
        ' otherwise the number is cleared and the form opens empty.
        If Len(Trim(DLLModule.sLinkDoc)) <> 0 Then
            TabControl1.SelectedTab = TabPage1
            brancode.Text = DLLModule.sBranCode
            vochno.Text = DLLModule.sLinkDoc
        Else
            brancode.Text = DLLModule.sBranCode
            Call RefrRows()

        End If
        AddMode = VariantType.Empty     'Set it to view
        Call InitReco()
    End Sub
    ''' <summary>
    ''' Fills the source-location list from GetLocations, showing locadesc and keeping locacode as
    ''' the value, then copies the first entry's code into fromlocacode.
    ''' </summary>
    Private Sub BindFromLocation()
        Dim dtLocations As DataTable = GetLocations()
        fromlocadesc.DisplayMember = "locadesc"
        fromlocadesc.ValueMember = "locacode"
        fromlocadesc.DataSource = dtLocations.DefaultView
        If dtLocations.Rows.Count >= 1 Then
            fromlocadesc.SelectedIndex = 0
        End If
        ' Errors from copying the selected value are ignored, so a list with no usable selection
        ' does not stop the form from loading.
        On Error Resume Next

        fromlocacode.Text = fromlocadesc.SelectedValue
        On Error GoTo 0

    End Sub
    ''' <summary>
    ''' Binds the destination list the same way as BindFromLocation, with its own table from
    ''' GetLocations.
    ''' </summary>
    Private Sub BindToLocation()
        Dim dtLocations As DataTable = GetLocations()
        tolocadesc.DisplayMember = "locadesc"
        tolocadesc.ValueMember = "locacode"
        tolocadesc.DataSource = dtLocations.DefaultView
        If dtLocations.Rows.Count >= 1 Then
            tolocadesc.SelectedIndex = 0
        End If
        On Error Resume Next

        tolocacode.Text = tolocadesc.SelectedValue
        On Error GoTo 0

    End Sub
    Private Sub RefrRows()
        vochno.Text = ""
    End Sub
    ''' <summary>
    ''' Only in view mode does it look up the voucher in vochno; in add mode it keeps the CurRec
    ''' that cmdNew set. It then redraws the fields and the control states.
    ''' </summary>
    Private Sub InitReco()
        If AddMode = VariantType.Empty Then
            CurRec = VariantType.Empty
            AddMode = VariantType.Empty
            If Len(Trim(vochno.Text)) <> 0 Then
                ' The yearly table is chosen by appending sYearTag to glmast. The branch is
                ' written into the query as a number, while type and number are passed as @p0 and
                ' @p1.
                mQuery = "Select vochtype,vochno,vochdate From glmast" & DLLModule.sYearTag & " where brancode=" & Val(brancode.Text) & _
                " and vochtype=@p0 and vochno=@p1 "

                Dim dtHeader As DataTable = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery, vochtype.Text, vochno.Text)

                ' A matching header sets CurRec to 1. RefrForm needs that to load the fields, and
                ' ButtRefr needs it to enable Edit, Delete and Preview.
                If dtHeader.Rows.Count >= 1 Then 'record exist, go to edit
                    CurRec = VariantType.Null
                End If
            End If
        End If
        Call RefrForm()
        Call ActiForm()
    End Sub
    ''' <summary>
    ''' Reloads the header only in view mode or when starting a new voucher. In edit mode (AddMode 1
    ''' with CurRec 1) the condition fails, so typed changes are kept; the consumed check, grid and
    ''' totals are refreshed in every case.
    ''' </summary>
    Private Sub RefrForm()
        If AddMode = VariantType.Empty Or (AddMode = VariantType.Null And CurRec = VariantType.Empty) Then
            isCancel.Visible = False
            islocked.Visible = False
            txtMessage.Text = ""
            remarks.Text = ""
            ' With no current record the fields stay blank, and a new voucher shows "**NEW**" with
            ' today's date in the default format.
            If CurRec <= 0 Then
                If AddMode = VariantType.Null Then
                    vochno.Text = "**NEW**"
                    vochdate.Value = Format(mCurrDate, DLLModule.sDTDefaultFMT)
                End If
            Else
                If Len(Trim(vochno.Text)) > 0 Then
                    InitPosting()
                    mQuery = "Select * from glmast" & DLLModule.sYearTag & " where brancode=" & Val(brancode.Text) & " and "
                    mQuery = mQuery & "vochtype=@p0 and vochno=@p1 "

                    Dim dtHeader As DataTable = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery, vochtype.Text, vochno.Text)

                    If dtHeader.Rows.Count > 0 Then
                        ' isCancel and islocked are shown only for a positive value; null or zero
                        ' hides them. ButtRefr later uses these flags to disable Edit and Delete.
                        If IsDBNull(dtHeader.Rows(0)("isCancel")) Then
                            isCancel.Visible = False
                        Else
                            isCancel.Visible = IIf(Val(dtHeader.Rows(0)("iscancel")) <= 0, False, True)
                        End If
                        If IsDBNull(dtHeader.Rows(0)("islocked")) Then
                            islocked.Visible = False
                        Else
                            If dtHeader.Rows(0)("islocked") <= 0 Then
                                islocked.Visible = False
                            Else
                                islocked.Visible = True
                            End If
                        End If
                        If IsDBNull(dtHeader.Rows(0)("vochdate")) Then
                        Else
                            vochdate.Value = Format(dtHeader.Rows(0)("vochdate"), DLLModule.sDTDefaultFMT)
                        End If
                        If IsDBNull(dtHeader.Rows(0)("remarks")) Then
                            remarks.Text = ""
                        Else
                            remarks.Text = dtHeader.Rows(0)("remarks")
                        End If
                        ' A null location falls back to code 0 or an empty prefix. The list moves
                        ' to the stored code only when it is positive, so a voucher with no
                        ' location leaves the list on its current entry.
                        If IsDBNull(dtHeader.Rows(0)("locacode")) Then
                            fromlocacode.Text = 0
                        Else
                            fromlocacode.Text = dtHeader.Rows(0)("locacode")
                        End If
                        If IsDBNull(dtHeader.Rows(0)("locaprefix")) Then
                            fromlocaprefix.Text = ""
                        Else
                            fromlocaprefix.Text = dtHeader.Rows(0)("locaprefix")
                        End If
                        If Val(fromlocacode.Text) > 0 Then
                            fromlocadesc.SelectedValue = Val(fromlocacode.Text)
                        End If
                        If IsDBNull(dtHeader.Rows(0)("tolocacode")) Then
                            tolocacode.Text = 0
                        Else
                            tolocacode.Text = dtHeader.Rows(0)("tolocacode")
                        End If
                        If IsDBNull(dtHeader.Rows(0)("tolocaprefix")) Then
                            tolocaprefix.Text = ""
                        Else
                            tolocaprefix.Text = dtHeader.Rows(0)("tolocaprefix")
                        End If
                        If Val(tolocacode.Text) > 0 Then
                            tolocadesc.SelectedValue = Val(tolocacode.Text)
                        End If

                    End If
                End If
            End If
        End If
        ' The voucher counts as consumed when a non-cancelled batch transaction uses an item and
        ' batch that also appear on one of this voucher's non-cancelled ictran lines. A count of 2
        ' shows the flag and 0 keeps it hidden; with an empty vochno, no lines match.
        isConsumed.Visible = False
        mQuery = "select count(*) as cnt from icbatchtran a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and "
        mQuery = mQuery & "exists(select 1 from ictran x where (x.iscancel is null or x.iscancel<=0) and x.brancode=" & Val(brancode.Text) & " "
        mQuery = mQuery & "and x.vochtype=@p0 and x.vochno=@p1 and x.itemcode=a.itemcode and x.batchid=a.batchid "
        mQuery = mQuery & ") "

        Dim dtConsumed As DataTable = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery, Trim(vochtype.Text), Trim(vochno.Text))
        If dtConsumed.Rows.Count >= 1 Then
            If IsDBNull(dtConsumed.Rows(0)("cnt")) Then
            Else
                If Val(dtConsumed.Rows(0)("cnt")) >= 1 Then
                    isConsumed.Visible = True
                End If
            End If
        End If

        Call PopDataGridView1()
        Call RefrTotal()
    End Sub
    ''' <summary>
    ''' Applies the mode to the controls. In view mode everything is read only; in add or edit mode
    ''' the entry fields, stock grid and line buttons appear.
    ''' </summary>
    Private Sub ActiForm()
        TabControl1.SelectedTab = TabPage1
        ' For a saved voucher in view mode, the posting date also locks it. Both dates are
        ' yyyyMMdd strings, which compare in calendar order, so a voucher dated on or before
        ' sPostDate is shown locked even if its stored flag is not set.
        If AddMode <= 0 And islocked.Visible = False And CurRec > 0 And Len(Trim(DLLModule.sPostDate)) > 0 Then
            If Format(vochdate.Value, "yyyyMMdd") > DLLModule.sPostDate Then
                islocked.Visible = False
            Else
                islocked.Visible = True
            End If
        End If
        ' The date can be changed only while adding or editing, and only when sEdtdateAlow is at
        ' least 1.
        If AddMode >= 1 And DLLModule.sEdtdateAlow >= 1 Then
            vochdate.Enabled = True
        Else
            vochdate.Enabled = False
        End If
        itemdesc.Visible = AddMode >= 1
        itemcode.Visible = AddMode >= 1
        GridStock.Visible = AddMode >= 1
        remarks.ReadOnly = AddMode < 1
        txtpkngunit.Visible = AddMode >= 1
        txtpacksize.Visible = AddMode >= 1
        txtwtpunit.Visible = AddMode >= 1
        pkngunit.Visible = AddMode >= 1
        packsize.Visible = AddMode >= 1
        measunit.Visible = AddMode >= 1
        fromlocacode.Visible = AddMode >= 1

        ' Source and destination can be chosen only for a new voucher (CurRec 0), so editing a
        ' saved one keeps its locations fixed. The code and prefix boxes are read only in every
        ' mode.
        If AddMode >= 1 And CurRec <= 0 Then
            fromlocadesc.Enabled = True
            fromlocacode.ReadOnly = True
            fromlocaprefix.ReadOnly = True
        Else
            fromlocadesc.Enabled = False
            fromlocacode.ReadOnly = True
            fromlocaprefix.ReadOnly = True
        End If
        If AddMode >= 1 And CurRec <= 0 Then
            tolocadesc.Enabled = True
            tolocacode.ReadOnly = True
            tolocaprefix.ReadOnly = True
        Else
            tolocadesc.Enabled = False
            tolocacode.ReadOnly = True
            tolocaprefix.ReadOnly = True
        End If
        DataGridView1.ReadOnly = AddMode < 1
        BAdd1.Enabled = AddMode >= 1
        BDel1.Enabled = AddMode >= 1
        ' CurrentRow is Nothing when the grid has no rows. Errors are ignored here, so the item
        ' boxes simply keep their values.
        On Error Resume Next
        If AddMode >= 1 Then
            If IsDBNull(DataGridView1.CurrentRow.Cells("itemcode").Value) Then
                itemcode.Text = 0
            Else
                itemcode.Text = Val(DataGridView1.CurrentRow.Cells("itemcode").Value)
            End If
            If IsDBNull(DataGridView1.CurrentRow.Cells("itemdesc").Value) Then
                itemdesc.Text = ""
            Else
                itemdesc.Text = Trim(DataGridView1.CurrentRow.Cells("itemdesc").Value)
            End If
            ShowStock()
        End If
        On Error GoTo 0
        Call ButtRefr()

        If AddMode = VariantType.Empty Then
            Exit Sub
        End If
        If vochdate.Enabled = True Then
            vochdate.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Starts with every command but Exit disabled, then enables commands by mode. View mode offers
    ''' New, Edit, Delete and Preview by the access flags, plus navigation; add or edit mode offers
    ''' only Save and Revert.
    ''' </summary>
    Private Sub ButtRefr()
        cmdNew.Enabled = False
        cmdEdt.Enabled = False
        cmdDel.Enabled = False
        cmdSav.Enabled = False
        cmdRev.Enabled = False
        cmdExt.Enabled = True
        cmdPrvw.Enabled = False
        cmdPrev.Enabled = False
        cmdNext.Enabled = False
        If AddMode = VariantType.Empty Then
            cmdNew.Enabled = AlowAdd
            ' Edit and Delete need a loaded voucher that is neither cancelled nor locked. Preview
            ' allows a locked voucher but not a cancelled one.
            cmdEdt.Enabled = AlowEdt And (CurRec > 0 And isCancel.Visible = False And islocked.Visible = False)
            cmdDel.Enabled = AlowDel And (CurRec > 0 And isCancel.Visible = False And islocked.Visible = False)
            cmdPrvw.Enabled = AlowPrnt And (CurRec > 0 And isCancel.Visible = False)
            ' When stock checking is on (sStockCheck 1 or more), a voucher whose batches were
            ' consumed elsewhere can be neither edited nor deleted.
            If isConsumed.Visible = True And DLLModule.sStockCheck >= 1 Then
                If cmdEdt.Enabled = True Then
                    cmdEdt.Enabled = False
                End If
                If cmdDel.Enabled = True Then
                    cmdDel.Enabled = False
                End If
            End If
            cmdSav.Enabled = False
            cmdRev.Enabled = False
            cmdExt.Enabled = True
            cmdPrev.Enabled = True
            cmdNext.Enabled = True
        Else
            cmdSav.Enabled = True
            cmdRev.Enabled = True
        End If
    End Sub
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        TabControl1.SelectedTab = TabPage1
        ' Setting add mode with CurRec 0 makes InitReco skip the lookup and RefrForm show a blank
        ' "**NEW**" voucher. A click while already adding or editing does nothing.
        If AddMode = VariantType.Empty Then
            AddMode = VariantType.Null
            CurRec = VariantType.Empty
            Call InitReco()
        Else
            Exit Sub
        End If
    End Sub
    Private Sub cmdEdt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdt.Click
        TabControl1.SelectedTab = TabPage1
        ' Edit keeps CurRec at 1, so the same mode value 1 means edit rather than add. InitReco is
        ' not called, which leaves the loaded fields in place.
        If AddMode = VariantType.Empty Then
            AddMode = VariantType.Null
        End If
        Call ActiForm()
    End Sub
    ''' <summary>
    ''' Cancels the shown voucher rather than deleting its rows. After the period and posting checks
    ''' and a confirmation, it sets iscancel on its stock, ledger, header and batch rows inside one
    ''' transaction and removes its GL link.
    ''' </summary>
    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        TabControl1.SelectedTab = TabPage1
        misErrors = 0
        ' A date that ChckPerd rejects stops the cancellation before any database work.
        Dim candelete As Boolean = ChckPerd(vochdate.Value)
        If candelete = False Then
            MsgBox("Invalid Date", MsgBoxStyle.OkOnly, "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors > 0 Then
            Exit Sub
        End If
        TabControl1.SelectedTab = TabPage1
        If AddMode = VariantType.Empty Then
            Dim mAnswer As Object
            ' The latest posting date in adposting is compared as a yyyyMMdd string. A voucher
            ' dated on or before it cannot be cancelled, and an empty posting date skips this
            ' check.
            Dim mFindPost As String = Format(vochdate.Value, "yyyyMMdd")
            Dim mPostdate As String = DBFunctions.getitem(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, "select max(postdate) as postdate from adposting ")
            If IsDBNull(mPostdate) Then
            Else
                If Len(Trim(mPostdate)) <= 0 Then
                Else
                    If mFindPost > Trim(mPostdate) Then
                    Else
                        MsgBox("Cannot delete transactions in Posted Period", MsgBoxStyle.OkOnly, "WARNING")
                        misErrors = misErrors + 1
                    End If
                End If
            End If
            If misErrors > 0 Then
                Exit Sub
            End If
            mAnswer = MsgBox("Are You Sure, Cancel this document ?", MsgBoxStyle.YesNo, "Question")
            If mAnswer = MsgBoxResult.Yes Then
                misErrors = VariantType.Empty
                mErrMessage = ""
                ' Each update runs only while mErrMessage is still empty, so the first failure
                ' skips the rest. EndTrans receives that message and returns the final one, which
                ' decides between the failure message and the success path.
                DBFunctions.BeginTrans(DBFunctions.dsnCompType, DBFunctions.dsnCompStr)
                mQuery = "Update ictran" & DLLModule.sYearTag & " set "
                mQuery = mQuery & "iscancel=1 "
                mQuery = mQuery & "Where vochtype=@p0 and vochno=@p1 and brancode=" & Val(brancode.Text) & " "
                mErrMessage = DBFunctions.exec_sql(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery, vochtype.Text, vochno.Text)
                If Len(Trim(mErrMessage)) <= 0 Then
                    mQuery = "Update gltran" & DLLModule.sYearTag & " set "
                    mQuery = mQuery & "iscancel=1 "
                    mQuery = mQuery & "Where vochtype=@p0 and vochno=@p1 and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = DBFunctions.exec_sql(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery, vochtype.Text, vochno.Text)
                End If
                If Len(Trim(mErrMessage)) <= 0 Then
                    mQuery = "Update glmast" & DLLModule.sYearTag & " set "
                    mQuery = mQuery & "iscancel=1," 'save iscancel info
                    mQuery = mQuery & "cancuser=@p2,"
                    ' The header also records who cancelled the voucher (@p2 is the user id) and
                    ' when, to the minute.
                    mQuery = mQuery & "cancdate='" & Format(Now, "yyyy/MM/dd HH:mm") & "' "
                    mQuery = mQuery & "Where vochtype=@p0 and vochno=@p1 and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = DBFunctions.exec_sql(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery, vochtype.Text, vochno.Text, sUserId)
                End If
                If Len(Trim(mErrMessage)) <= 0 Then
                    mQuery = "Update ICBatchMast" & DLLModule.sYearTag & " set "
                    mQuery = mQuery & "iscancel=1 Where vochtype=@p0 and vochno=@p1 and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = DBFunctions.exec_sql(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery, vochtype.Text, vochno.Text)
                End If
                If Len(Trim(mErrMessage)) <= 0 Then
                    mQuery = "Update ICBatchTran" & DLLModule.sYearTag & " set "
                    mQuery = mQuery & "iscancel=1 Where vochtype=@p0 and vochno=@p1 and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = DBFunctions.exec_sql(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery, vochtype.Text, vochno.Text)
                End If
                If Len(Trim(mErrMessage)) <= 0 Then mErrMessage = ADGLLink.RemoveGLLink(brancode.Text, vochtype.Text, vochno.Text)
                mErrMessage = DBFunctions.EndTrans(mErrMessage)
                If Len(Trim(mErrMessage)) > 0 Then
                    misErrors = misErrors + 1
                    txtMessage.Text = mErrMessage
                    MsgBox("Cancellation Failed ...... " & Trim(mErrMessage))
                    Exit Sub
                Else
                    MsgBox("Document Cancelled Seccessfully!")
                    ' After success, the number is cleared and the form returns to an empty view.
                    vochno.Text = ""
                    AddMode = VariantType.Empty
                    CurRec = VariantType.Empty
                    Call InitReco()
                End If
            End If
        End If
    End Sub
End Class
