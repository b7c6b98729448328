Imports System.IO
Imports System.Reflection
Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests: a fresh company database (src/schema.sql and stubs/sample.sql) for each
''' test on the MariaDB that stubs/db.sh starts, the session set as the menu stand-in sets it,
''' and a watcher that answers the message boxes and modal windows that the forms open.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Private Shared ReadOnly Root As String = FindRoot(AppDomain.CurrentDomain.BaseDirectory)
    Private Shared ReadOnly Server As String = If(Environment.GetEnvironmentVariable("VALRIRIO_TEST_SERVER"),
        "Server=127.0.0.1;Port=3307;Uid=valririo;Pwd=valririo;SslMode=None")
    Protected ReadOnly Modals As New Modals
    Protected Form As ICUpdtINT

    Protected Sub New()
        Using conn As New MySqlConnection(Server)
            conn.Open()
            Call New MySqlCommand("drop database if exists valririo_test; create database valririo_test; use valririo_test; " &
                File.ReadAllText(Path.Combine(Root, "src", "schema.sql")) & File.ReadAllText(Path.Combine(Root, "stubs", "sample.sql")), conn).ExecuteNonQuery()
        End Using
        DBFunctions.dsnCompStr = Server & ";Database=valririo_test"
        DLLModule.sUserId = "ADMIN" : DLLModule.sUserType = "A" : DLLModule.sAccess = "1111"
        DLLModule.sBranCode = "1" : DLLModule.sFormpara = "INT" : DLLModule.sLinkDoc = ""
        DLLModule.sMenudesc = "Inter-Location Transfer" : DLLModule.sCompName = "Sample Traders" : DLLModule.scompnameprint = "Sample Traders"
        DLLModule.dYearStart = Today.AddMonths(-6) : DLLModule.dYearEnd = Today.AddMonths(6)
        DLLModule.sStockCheck = 0 : DLLModule.sReportLimitDays = 0 : DLLModule.stopfindnumbers = "500" : DLLModule.sFindAutoRefr = True
        DLLModule.sComponentPath = Path.GetDirectoryName(GetType(ICUpdtINT).Assembly.Location) : DLLModule.sYearTag = ""
    End Sub

    Private Shared Function FindRoot(ByVal mDir As String) As String
        Do Until File.Exists(Path.Combine(mDir, "src", "schema.sql"))
            mDir = Path.GetDirectoryName(mDir)
        Loop
        Return mDir
    End Function

    Protected Shared Sub Exec(ByVal mQuery As String)
        Using conn As New MySqlConnection(DBFunctions.dsnCompStr)
            conn.Open()
            Call New MySqlCommand(mQuery, conn).ExecuteNonQuery()
        End Using
    End Sub

    Protected Shared Function Rows(ByVal mQuery As String) As DataTable
        Rows = New DataTable
        Using da As New MySqlDataAdapter(mQuery, DBFunctions.dsnCompStr)
            da.Fill(Rows)
        End Using
    End Function

    ''' <summary>Opens the transfer form as the menu does.</summary>
    Protected Function Open(Optional ByVal mLinkDoc As String = "") As ICUpdtINT
        DLLModule.sLinkDoc = mLinkDoc
        Form = New ICUpdtINT
        Form.Show()
        Application.DoEvents()
        Return Form
    End Function

    ''' <summary>Types text into a grid cell and leaves it, as a user does.</summary>
    Protected Sub TypeCell(ByVal mRow As Integer, ByVal mCol As String, ByVal mText As String)
        With Form.DataGridView1
            .CurrentCell = .Rows(mRow).Cells(mCol)
            .BeginEdit(True)
            .EditingControl.Text = mText
            .EndEdit()
        End With
    End Sub

    ''' <summary>Add-Row, then the item code, cartons and loose units.</summary>
    Protected Sub AddLine(ByVal mCode As String, ByVal mQtyc As Integer, ByVal mQtyp As Integer)
        Form.BAdd1.PerformClick()
        Dim mRow As Integer = Form.DataGridView1.Rows.Count - 1
        TypeCell(mRow, "itemcode", mCode)
        TypeCell(mRow, "qtyc", mQtyc)
        TypeCell(mRow, "qtyp", mQtyp)
    End Sub

    ''' <summary>New, the lines, Shop Store as destination, Save; returns the voucher number.</summary>
    Protected Function SaveNew(ByVal ParamArray mCodes() As String) As String
        Form.cmdNew.PerformClick()
        For Each mCode As String In mCodes
            AddLine(mCode, 2, 1)
        Next
        Form.tolocadesc.SelectedIndex = 1
        Form.cmdSav.PerformClick()
        Return Form.vochno.Text
    End Function

    ''' <summary>Raises a control's protected event method, for clicks and keys.</summary>
    Protected Shared Sub Raise(ByVal mControl As Control, ByVal mMethod As String, ByVal mArgs As EventArgs)
        mControl.GetType.GetMethod(mMethod, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {mArgs.GetType}, Nothing).Invoke(mControl, New Object() {mArgs})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing Then Form.Dispose()
        Modals.Dispose()
    End Sub
End Class

''' <summary>
''' Answers each message box with Reply and keeps its text in Messages; hands any other modal
''' window to the next action in Windows, or closes it.
''' </summary>
Public Class Modals
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Windows As New Queue(Of Action(Of Form))
    Public Reply As String = "Yes"
    Private WithEvents Watch As New Timer With {.Interval = 30, .Enabled = True}
    Private ReadOnly mSeen As New HashSet(Of Form)

    Private Sub Watch_Tick(sender As Object, e As EventArgs) Handles Watch.Tick
        Dim mForm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        ' A window is answered from the tick after the one that first saw it, once its Load has run.
        If mForm Is Nothing OrElse mSeen.Add(mForm) Then Return
        Watch.Stop()
        If mForm.GetType.Name = "MessageBoxForm" Then
            Messages.Add(mForm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mForm))
            Dim mOffered As Boolean = mForm.Controls.OfType(Of Button)().Any(Function(b) b.Text.Replace("&", "") = Reply)
            mForm.DialogResult = If(mOffered, [Enum].Parse(GetType(DialogResult), Reply), DialogResult.OK)
        ElseIf Windows.Count > 0 Then
            Windows.Dequeue()(mForm)
        Else
            mForm.Close()
        End If
        Watch.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Watch.Dispose()
    End Sub
End Class
