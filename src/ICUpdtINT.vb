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
End Class
