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
        For Each mRow As DataRow In dtLines.Rows
            dtGrid.ImportRow(mRow)
        Next
        DataGridView1.DataSource = dtGrid
    End Sub
End Class
