' Implements a voucher lookup dialog for general-ledger entries. Find_Now builds a SQL query
' joining voucher headers, their lines and account names for one voucher type and branch, narrows
' it with the four search boxes, and binds the result to FindGrid. It runs when the Find button is
' clicked, and also on load and on each keystroke in a search box while AutoRefresh is checked.
' Double-clicking a row writes its voucher number into shared variables for the caller to read,
' then closes the form.
Imports System.Windows.Forms.Form
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System
Imports System.Drawing.Printing
Imports System.Drawing

Public Class FindGL

    Dim misErrors As VariantType
    Dim mFindQuery As String
    Dim mErrMessage As String
    Dim dtFindHelpData As DataTable
    ''' <summary>
    ''' Row cap applied to the first search only; mTopFindSw starts at 0 and becomes 1 once that
    ''' search has run.
    ''' </summary>
    Dim mTopFindNumbers As String = stopfindnumbers
    Dim mTopFindSw As Integer = 0

    ''' <summary>
    ''' Turns Enter into Tab for text boxes, combo boxes and date pickers so Enter moves focus to
    ''' the next field. The type name must match exactly, so subclasses keep the default Enter
    ''' handling, and so does a form with no active control.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim nKeyCode As Long = msg.WParam.ToInt32
        Select Case nKeyCode
            Case Keys.Enter

                Select Case Me.ActiveControl?.GetType.Name.ToUpper
                    Case "TextBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "ComboBox".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                    Case "DateTimePicker".ToUpper
                        SendKeys.Send("{tab}")
                        Return True
                End Select

        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub FindGL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' When this starts checked, the form searches straight away with the boxes as they are on
        ' load.
        AutoRefresh.Checked = sFindAutoRefr


        If AutoRefresh.Checked Then
            Find_Now()
        End If
    End Sub

    Private Sub FindGL_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Find_Now()
        'Header Alignment
        With FindGrid.ColumnHeadersDefaultCellStyle
            .BackColor = Color.Navy
            .ForeColor = Color.White
            .Font = New Font(FindGrid.Font, FontStyle.Bold)
            .Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        'Grid Properties
        With FindGrid
            .ReadOnly = True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
        End With
        mFindQuery = "select a.vochno as VoucherNo,a.vochdate as VochDate,"
        mFindQuery = mFindQuery + "b.tranno,b.acctcode,c.acctdesc,b.refno,b.refdate,b.remarks,"
        ' A 'D' line puts its amount in Debit; any other drcrtype puts it in Credit. A voucher
        ' with no lines still appears through the left joins, with empty line columns.
        mFindQuery = mFindQuery + "case b.drcrtype when 'D' then b.amount else 0 end as Debit,"
        mFindQuery = mFindQuery + "case b.drcrtype when 'D' then 0 else b.amount  end as Credit "
        mFindQuery = mFindQuery + "from glmast" + sYearTag + " a "
        mFindQuery = mFindQuery + "left join gltran" + sYearTag + " b on b.vochtype=a.vochtype and b.vochno=a.vochno and b.brancode=a.brancode "
        mFindQuery = mFindQuery + "left join glaccts" + sYearTag + " c on c.acctcode=b.acctcode and c.brancode=a.brancode "
        ' Doubling single quotes keeps the typed value inside its SQL literal. Val turns
        ' non-numeric branch text into 0.
        mFindQuery = mFindQuery + "where a.vochtype='" + Replace(vochtype.Text, "'", "''") + "' and a.brancode=" & Val(brancode.Text) & " "
        ' Users of type A or S see every date. Others see only vouchers from the last
        ' sReportLimitDays days, e.g. 30 keeps dates on or after today minus 30 days. A limit of 0
        ' removes the restriction.
        If sUserType <> "A" And sUserType <> "S" Then
            If sReportLimitDays <> 0 Then
                Dim d2 As Date = Now.AddDays(-sReportLimitDays)
                ' Style 112 gives the voucher date as yyyymmdd text, and the comparison is done as
                ' text. The cutoff string must use the same layout for the ordering to hold.
                mFindQuery = mFindQuery + "and convert(varchar(8),a.vochdate,112)>='" + Format(d2, sdtqueryiso) + "' "
            End If
        End If
        ' Each non-empty box adds a contains match on its column, and all of them must hold
        ' together.
        If Len(Trim(FindAcct.Text)) > 0 Then
            mFindQuery = mFindQuery + "and c.acctdesc like '%" + Replace(Trim(FindAcct.Text), "'", "''") + "%' "
        End If
        If Len(Trim(findvoch.Text)) > 0 Then
            mFindQuery = mFindQuery + "and a.vochno like '%" + Replace(Trim(findvoch.Text), "'", "''") + "%' "
        End If
        If Len(Trim(findrefno.Text)) > 0 Then
            mFindQuery = mFindQuery + "and b.refno like '%" + Replace(Trim(findrefno.Text), "'", "''") + "%' "
        End If
        If Len(Trim(findremarks.Text)) > 0 Then
            mFindQuery = mFindQuery + "and b.remarks like '%" + Replace(Trim(findremarks.Text), "'", "''") + "%' "
        End If
        mFindQuery = mFindQuery + "order by a.vochno,b.tranno "
        If Len(Trim(mTopFindNumbers)) > 0 Then
            ' A cap already spliced in after "select " is removed before it is spliced in again.
            mFindQuery = Trim(Replace(mFindQuery, "select top " + mTopFindNumbers, "select ", 1, 1))
        End If

        ' The switch is set before the query runs, so every later search fetches all matching rows
        ' without a cap.
        If mTopFindSw <= 0 Then
            mTopFindSw = 1
            mFindQuery = Trim(Replace(mFindQuery, "select ", "select top " + mTopFindNumbers, 1, 1) + " ")
        End If


        ' Each search replaces the whole bound table, so any earlier grid sorting or scroll
        ' position is lost.
        dtFindHelpData = getdata(dsnCompType, dsnCompStr, mFindQuery)
        FindGrid.DataSource = dtFindHelpData.DefaultView

    End Sub

    Private Sub FindNow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindNow.Click
        Call Find_Now()
    End Sub

    Private Sub FindGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FindGrid.CellDoubleClick
        ' A header double-click gives row index -1 and is ignored. The form still closes then,
        ' leaving sHelpSele unchanged for the caller to detect.
        If FindGrid.Rows.Count > 0 AndAlso e.RowIndex >= 0 Then
            With FindGrid
                sFindVochType = vochtype.Text
                ' Column 0 is VoucherNo because the query selects it first.
                sFindVochNo = .Rows(e.RowIndex).Cells(0).Value
                sHelpSele = True
                sHelpText = sFindVochNo
            End With
        End If
        Me.Close()
    End Sub

    Private Sub FindGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindGrid.DoubleClick
        If FindGrid.SelectedRows.Count > 0 Then
            ' The last row in the grid is never taken as a selection.
            If FindGrid.SelectedRows(0).Index <> FindGrid.Rows.Count - 1 Then
                With FindGrid
                    sFindVochType = vochtype.Text
                    sFindVochNo = .SelectedRows(0).Cells(0).Value
                    sHelpSele = True
                    sHelpText = sFindVochNo
                End With
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' With AutoRefresh checked, each keystroke here runs a new database query. Changing vochtype
    ''' or brancode does not re-run the search.
    ''' </summary>
    Private Sub FindAcct_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindAcct.TextChanged
        If AutoRefresh.Checked Then
            Call Find_Now()
        End If
    End Sub

    Private Sub findvoch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles findvoch.TextChanged
        If AutoRefresh.Checked Then
            Call Find_Now()
        End If
    End Sub

    Private Sub findrefno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles findrefno.TextChanged
        If AutoRefresh.Checked Then
            Call Find_Now()
        End If
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub findremarks_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles findremarks.TextChanged
        If AutoRefresh.Checked Then
            Call Find_Now()
        End If
    End Sub

    Private Sub FindGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles FindGrid.CellContentClick

    End Sub
End Class
