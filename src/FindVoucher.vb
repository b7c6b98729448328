''' <summary>
''' A voucher lookup dialog that lists the live lines of one voucher type in the current branch and
''' hands one voucher number back through the shared sHelpSele and sHelpText values. Load builds a
''' query from sHelpQuery, sHelpCond1 and sHelpOrder and binds the result to the grid. Each edit of
''' TextBox1 rebuilds sHelpCond2 as an account-description filter and requeries. TextBox2 follows
''' the voucher number (grid column 1) of the current row. Enter, double-click or OK returns
''' TextBox2, and Escape or Cancel returns an empty string.
''' </summary>
Public Class FindVoucher
    Dim mQuery As String
    Private dtHelpData As DataTable
    Private helpacti As Integer
    Dim colwidth As Integer

    Private Sub FindVoucher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        helpacti = 0
        ' Cleared first, so closing the form any other way reports no selection.
        sHelpSele = False
        Me.Text = sHelpCapt

        sHelpQuery = "select a.vochdate as VoucherDate,a.vochno as VoucherNo,"
        sHelpQuery = sHelpQuery & "a.acctcode as AcctCode,b.acctdesc as Description,"
        ' Any drcrtype other than 'D', null included, lands in Credit: amount 500 with type 'C'
        ' gives Debit 0 and Credit 500.
        sHelpQuery = sHelpQuery & "case a.drcrtype when 'D' then a.amount else 0 end as Debit,"
        sHelpQuery = sHelpQuery & "case a.drcrtype when 'D' then 0 else a.amount end as Credit "
        sHelpQuery = sHelpQuery & "from gltran a "
        ' A left join keeps lines whose account has no glaccts row in this branch, with a null
        ' Description.
        sHelpQuery = sHelpQuery & "left join glaccts b on b.acctcode=a.acctcode and b.brancode=a.brancode "

        ' Lines are kept when iscancel is null, zero or negative.
        sHelpCond1 = "(a.iscancel is null or a.iscancel<=0) and a.vochtype='" & SqlLiteralText(sHelpCurrValu) & "' "
        sHelpCond1 = sHelpCond1 & "and a.brancode='" & SqlLiteralText(sBranCode) & "' "
        sHelpCond2 = ""
        sHelpOrder = "a.vochdate,a.vochno"

        sHelpColName = "a.vochno"
        ' The filter part is empty here, so the first load lists every line of this voucher type
        ' in the branch, by date then number.
        sHelpRSet = (sHelpQuery & "where ") + sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

        dtHelpData = getdata(dsnCompType, dsnCompStr, sHelpRSet)
        DataGridView1.DataSource = dtHelpData.DefaultView
        Call SetupGridView()

        TextBox1.Text = ""
        TextBox2.Text = ""

        With DataGridView1
            If .Rows.Count <> 0 Then
                ' Seeds the return value from the first row, so OK returns that voucher when
                ' nothing else is picked.
                TextBox2.Text = .Rows(0).Cells(1).Value
            End If
        End With

        TextBox1.Focus()

    End Sub

    Private Sub FindVoucher_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Each time the form is activated, focus goes back to the filter box so typing goes
        ' straight to the search.
        TextBox1.Focus()
    End Sub

    Private Sub SetupGridView()

        With DataGridView1.ColumnHeadersDefaultCellStyle
            .BackColor = Color.Navy
            .ForeColor = Color.White
            .Font = New Font(DataGridView1.Font, FontStyle.Bold)
            .Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With DataGridView1
            .ReadOnly = True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False

            ' Columns are addressed by position, so the SELECT list must keep this order, with the
            ' voucher number at index 1 as the other handlers read it.
            .Columns(0).Name = "Voucher Date"
            .Columns(0).Width = 90
            .Columns(1).Name = "Voucher No."
            .Columns(1).Width = 80
            .Columns(2).Name = "Accounts Code"
            .Columns(2).Width = 80
            .Columns(3).Name = "Description"
            .Columns(3).Width = 170
            .Columns(4).Name = "Debit"
            .Columns(4).Width = 75
            .Columns(5).Name = "Credit"
            .Columns(5).Width = 75
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With
    End Sub


    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        With DataGridView1
            If .SelectedRows.Count > 0 Then
                ' On the grid's last row, TextBox2 keeps the value RowEnter last gave it.
                If .SelectedRows(0).Index <> .Rows.Count - 1 Then
                    ' TextBox1 requeries and moves the current row, so the pick is read first.
                    Dim mVochNo As String = .SelectedRows(0).Cells(1).Value
                    TextBox1.Text = mVochNo
                    TextBox2.Text = mVochNo
                End If
            End If
            sHelpSele = True
            sHelpText = TextBox2.Text
            Me.Close()
        End With
    End Sub

    Private Sub DataGridView1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles DataGridView1.Scroll
        With DataGridView1
            If .SelectedRows.Count > 0 Then
                If .SelectedRows(0).Index <> .Rows.Count - 1 Then
                    TextBox2.Text = .SelectedRows(0).Cells(1).Value
                End If
            End If
        End With
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            sHelpSele = True
            sHelpText = TextBox2.Text
            Me.Close()
        ElseIf e.KeyCode = Keys.Escape Then
            sHelpSele = False
            sHelpText = ""
            Me.Close()
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        sHelpSele = True
        sHelpText = TextBox2.Text
        Me.Close()
    End Sub

    Private Sub cmdCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCan.Click
        sHelpSele = False
        sHelpText = ""
        Me.Close()
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            sHelpSele = True
            sHelpText = TextBox2.Text
            Me.Close()
        ElseIf e.KeyCode = Keys.Escape Then
            sHelpSele = False
            sHelpText = ""
            Me.Close()
        End If
    End Sub

    Private Sub FindVoucher_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            sHelpSele = True
            sHelpText = TextBox2.Text
            Me.Close()
        ElseIf e.KeyCode = Keys.Escape Then
            sHelpSele = False
            sHelpText = ""
            Me.Close()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        ' Blank or all-space input drops the filter and lists every line again.
        If Len(Trim(TextBox1.Text)) <= 0 Then
            sHelpCond2 = ""
        Else
            ' The like match leaves out lines whose Description is null, because they had no
            ' matching account.
            sHelpCond2 = " and (b.acctdesc like '%" + SqlLiteralText(Trim(TextBox1.Text)) + "%') "
        End If
        sHelpRSet = (sHelpQuery & "where ") + sHelpCond1 & " " & sHelpCond2 & " " & sHelpQuery2 & " order by " & sHelpOrder
        dtHelpData = getdata(dsnCompType, dsnCompStr, sHelpRSet)
        DataGridView1.DataSource = dtHelpData.DefaultView
        ' Empties the return value when the filter matches nothing, so Enter then hands back an
        ' empty string.
        If DataGridView1.Rows.Count = 0 Then TextBox2.Text = ""
    End Sub

    Private Sub DataGridView1_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.RowEnter
        With DataGridView1
            ' Fires on rebinding and on keyboard moves as well as clicks, so TextBox2 always
            ' follows the current row.
            TextBox2.Text = .Rows(e.RowIndex).Cells(1).Value
        End With
    End Sub

    Private Function SqlLiteralText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        ' Backslashes and single quotes are doubled so the text stays inside its quoted literal:
        ' O'Ne\x becomes O''Ne\\x, and Nothing becomes an empty string.
        Return Replace(Replace(value, "\", "\\"), "'", "''")
    End Function
End Class
