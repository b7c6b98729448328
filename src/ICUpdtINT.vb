Option Strict Off
Imports MySql.Data.MySqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ICUpdtINT
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' VariantType is an enum, so these fields hold only its integer values. Plain numeric
    ''' assignments to them compile only because Option Strict is Off.
    ''' </summary>
    Dim ActiInit As VariantType
    ''' <summary>
    ''' In this declaration CurRec and AddMode both take the type VariantType, not just AddMode.
    ''' </summary>
    Dim CurRec, AddMode As VariantType, misErrors As VariantType
    Dim mQuery As String, MaxCode As VariantType, CurrCode As VariantType, mtranno As Integer
    Dim dtFindHelpData As DataTable, mFindQuery As String, mFindCond As String, mErrMessage As String
    Dim mCurrDate As Date, AlowAdd As Boolean, AlowEdt As Boolean, AlowDel As Boolean, AlowPrnt As Boolean
    ''' <summary>
    ''' One report table per form instance, created with the name RptTable when the form is
    ''' constructed.
    ''' </summary>
    Dim dtTable As New DataTable("RptTable")

    ''' <summary>
    ''' Every control field stays Nothing until InitializeComponent runs, so no control may be
    ''' touched before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form release its handle and controls even if disposing
        ' the component list throws.
        Try
            ' Managed objects are released only on an explicit Dispose, never from the finalizer.
            ' components stays Nothing when the form holds no designer components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    ''' <summary>
    ''' sBranDesc: the name of the session's branch.
    ''' </summary>
    Private Sub InitBranch()
        sBranDesc = getitem(dsnCompType, dsnCompStr, "select brandesc from adbranches where brancode=@p0", Val(DLLModule.sBranCode))
    End Sub

    ''' <summary>
    ''' sPostDate: the last posted day, as yyyyMMdd.
    ''' </summary>
    Private Sub InitPosting()
        DLLModule.sPostDate = getitem(dsnCompType, dsnCompStr, "select max(postdate) from adposting")
    End Sub

    ''' <summary>
    ''' The voucher's lines: its live outgoing (C) lines in tranno order. The item code column
    ''' holds text, so that "?" can be typed into it to open the item list.
    ''' </summary>
    Private Sub PopDataGridView1()
        Dim dtLines As DataTable = getdata(dsnCompType, dsnCompStr, "select a.tranno,a.itemcode,a.itemdesc,b.packsize,b.pkngunit,b.measunit,a.qtyc,a.qtyp,a.qty from ictran" & DLLModule.sYearTag & " a " &
            "left join icitems" & DLLModule.sYearTag & " b on b.itemcode=a.itemcode " &
            "where (a.iscancel is null or a.iscancel<=0) and a.drcrtype='C' and a.brancode=@p0 and a.vochtype=@p1 and a.vochno=@p2 order by a.tranno", Val(brancode.Text), vochtype.Text, vochno.Text)
        Dim dtGrid As DataTable = dtLines.Clone()
        dtGrid.Columns("itemcode").DataType = GetType(String)
        ' A new or cleared cell holds "" or 0, never null, as the grid's handlers expect.
        For Each mCol As DataColumn In dtGrid.Columns
            mCol.DefaultValue = If(mCol.DataType Is GetType(String), "", CObj(0))
        Next
        For Each mRow As DataRow In dtLines.Rows
            dtGrid.ImportRow(mRow)
        Next
        DataGridView1.DataSource = dtGrid
        For Each mGridCol As DataGridViewColumn In DataGridView1.Columns
            mGridCol.DefaultCellStyle.DataSourceNullValue = dtGrid.Columns(mGridCol.DataPropertyName).DefaultValue
        Next
    End Sub

    Private Sub BAdd1_Click(sender As Object, e As EventArgs) Handles BAdd1.Click
        If AddMode < 1 Then Exit Sub
        Call RefrTotal()
        Dim dtGrid As DataTable = DataGridView1.DataSource
        Dim mRow As DataRow = dtGrid.NewRow
        mRow("tranno") = mtranno + 1
        dtGrid.Rows.Add(mRow)
        DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells("itemcode")
        DataGridView1.Focus()
    End Sub

    Private Sub BDel1_Click(sender As Object, e As EventArgs) Handles BDel1.Click
        If AddMode < 1 Or DataGridView1.CurrentRow Is Nothing Then Exit Sub
        CType(DataGridView1.CurrentRow.DataBoundItem, DataRowView).Delete()
        Call RefrTotal()
    End Sub

    Private Sub DataGridView1_Click(sender As Object, e As EventArgs) Handles DataGridView1.Click
        If AddMode < 1 Or DataGridView1.CurrentRow Is Nothing Then Exit Sub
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
    End Sub

    Private Sub cmdFind_Click(sender As Object, e As EventArgs) Handles cmdFind.Click
        ' Refused while a record is being entered, as Switch Branch is.
        If AddMode > 0 Then Exit Sub
        sHelpSele = False
        Using frmFind As New FindGL
            frmFind.vochtype.Text = vochtype.Text
            frmFind.brancode.Text = brancode.Text
            frmFind.ShowDialog()
        End Using
        If sHelpSele Then
            vochno.Text = sFindVochNo
            Call InitReco()
        End If
    End Sub

    Private Sub cmdPrev_Click(sender As Object, e As EventArgs) Handles cmdPrev.Click
        Call StepVoucher("select max(vochno) from glmast" & DLLModule.sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno<@p2")
    End Sub

    Private Sub cmdNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        Call StepVoucher("select min(vochno) from glmast" & DLLModule.sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno>@p2")
    End Sub

    ''' <summary>
    ''' Loads the voucher that the query finds next to the current one; at either end the form
    ''' stays where it is.
    ''' </summary>
    Private Sub StepVoucher(ByVal mStepQuery As String)
        Dim mVochNo As String = getitem(dsnCompType, dsnCompStr, mStepQuery, Val(brancode.Text), vochtype.Text, vochno.Text)
        If Len(mVochNo) > 0 Then
            vochno.Text = mVochNo
            Call InitReco()
        End If
    End Sub

    Private Sub cmdRev_Click(sender As Object, e As EventArgs) Handles cmdRev.Click
        ' Back to view mode on the stored voucher as it was, or an empty form when it was new.
        If AddMode = VariantType.Empty Then Exit Sub
        AddMode = VariantType.Empty
        If CurRec <= 0 Then vochno.Text = ""
        Call InitReco()
    End Sub
End Class
