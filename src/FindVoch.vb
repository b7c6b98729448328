''' <summary>
''' A lookup form that lists the uncancelled ledger lines of one voucher type for the current branch
''' and returns the voucher number the user picks. Load builds the base query and its fixed
''' conditions into shared sHelp variables and fills the grid. The two filter boxes rebuild
''' sHelpCond2 and requery. Grid events keep TextBox2 set to the current row's voucher number.
''' Enter, OK and double-click set sHelpSele True and copy TextBox2 into sHelpText before closing,
''' while Escape and Cancel set sHelpSele False with an empty sHelpText.
''' </summary>
Public Class FindVoch
    Private mQuery As String
    Private dtHelpData As DataTable
    Private helpacti, colwidth As Integer

    ''' <summary>
    ''' Doubles backslashes first, then single quotes, so user text stays inside a quoted SQL
    ''' literal; for example, O'Ne\x becomes O''Ne\\x.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(Replace(value, "\", "\\"), "'", "''")
    End Function

    Private Sub frmFindVoch_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        helpacti = 0
        sHelpSele = False
        Me.Text = sHelpCapt

        sHelpQuery = "select a.vochdate as VoucherDate,a.vochno as VoucherNo,"
        sHelpQuery = sHelpQuery & "a.acctcode as AcctCode,b.acctdesc as Description,"
        ' A drcrtype of 'D' puts the amount under Debit; any other value, including null, puts it
        ' under Credit with Debit 0.
        sHelpQuery = sHelpQuery & "case a.drcrtype when 'D' then a.amount else 0 end as Debit,"
        sHelpQuery = sHelpQuery & "case a.drcrtype when 'D' then 0 else a.amount end as Credit "
        sHelpQuery = sHelpQuery & "from gltran a "
        sHelpQuery = sHelpQuery & "left join glaccts b on b.acctcode=a.acctcode and b.brancode=a.brancode "
        ' A null, zero or negative iscancel counts as not cancelled; the voucher type comes from
        ' sHelpCurrValu and the branch from sBranCode.
        sHelpCond1 = "(a.iscancel is null or a.iscancel<=0) and a.vochtype='" & SqlText(sHelpCurrValu) & "' "
        sHelpCond1 = sHelpCond1 & "and a.brancode='" & SqlText(sBranCode) & "' "

        sHelpCond2 = ""
        sHelpOrder = "a.vochdate,a.vochno"
        sHelpColName = "a.vochno"

        sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
        dtHelpData = getdata(dsnCompType, dsnCompStr, sHelpRSet)
        DataGridView1.DataSource = dtHelpData.DefaultView
        ' Runs after binding because Columns(0) to Columns(5) exist only once the DataTable is
        ' attached.
        Call SetupGridView()

        TextBox1.Text = ""
        TextBox2.Text = ""
        ' Seeds TextBox2 with the first row's voucher number so an immediate Enter or OK returns
        ' it; an empty result leaves it "".
        With DataGridView1
            If .Rows.Count <> 0 Then
                TextBox2.Text = .Rows(0).Cells(1).Value
            End If
        End With
        TextBox1.Focus()
    End Sub

    Private Sub frmFindVoch_Activated(sender As Object, e As System.EventArgs) Handles MyBase.Activated
        TextBox1.Focus()
    End Sub

    Private Sub SetupGridView()
        ' DataGridView aesthetics and important properties.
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
            'Set each column's name and width (if needed).
            .RowHeadersVisible = False
            ' Indexes follow the select list order, so Cells(1) in the event handlers is always
            ' the voucher number; changing the query's column order breaks those reads.
            .Columns(0).Name = "Voucher Date" : .Columns(0).Width = 90
            .Columns(1).Name = "Voucher No." : .Columns(1).Width = 80
            .Columns(2).Name = "Accounts Code" : .Columns(2).Width = 80
            .Columns(3).Name = "Description" : .Columns(3).Width = 170
            .Columns(4).Name = "Debit" : .Columns(4).Width = 75
            .Columns(5).Name = "Credit" : .Columns(5).Width = 75
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With
    End Sub

    Private Sub DataGridView1_DoubleClick(sender As Object, e As System.EventArgs) Handles DataGridView1.DoubleClick
        With DataGridView1
            If .SelectedRows.Count > 0 Then
                ' When the selected row is the grid's last row, neither box changes and the
                ' existing TextBox2 value is what gets returned.
                If .SelectedRows(0).Index <> .Rows.Count - 1 Then
                    ' TextBox1 requeries and moves the current row, so the pick is read first.
                    Dim mVochNo As String = .SelectedRows(0).Cells(1).Value
                    TextBox1.Text = mVochNo
                    TextBox2.Text = mVochNo
                End If

            End If
        End With
        ' Accepts even with no selection, returning whatever TextBox2 already holds.
        sHelpSele = True
        sHelpText = TextBox2.Text
        Me.Close()
    End Sub

    Private Sub DataGridView1_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs) Handles DataGridView1.Scroll
        With DataGridView1
            If .SelectedRows.Count > 0 Then
                If .SelectedRows(0).Index <> .Rows.Count - 1 Then
                    ' Keeps TextBox2 on the selected row after a scroll, with the same last-row
                    ' exclusion as the double-click.
                    TextBox2.Text = .SelectedRows(0).Cells(1).Value
                End If
            End If
        End With
    End Sub

    Private Sub DataGridView1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        ' Same Enter/Escape accept and cancel rule as the text box and the form key handlers.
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

    Private Sub cmdOK_Click(sender As Object, e As System.EventArgs) Handles cmdOK.Click
        sHelpSele = True
        sHelpText = TextBox2.Text
        Me.Close()
    End Sub

    Private Sub cmdCan_Click(sender As Object, e As System.EventArgs) Handles cmdCan.Click
        sHelpSele = False
        sHelpText = ""
        Me.Close()
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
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

    Private Sub frmFindVoch_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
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

    Private Sub TextBox1_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox1.TextChanged
        ' Both filters are rebuilt from both boxes so editing one keeps the other; typing "cash"
        ' gives " and (b.acctdesc like '%cash%') ", a contains match. Input made only of spaces
        ' counts as empty after Trim and drops that filter.
        If Len(Trim(TextBox1.Text)) > 0 Then
            sHelpCond2 = " and (b.acctdesc like '%" & SqlText(Trim(TextBox1.Text)) & "%') "
        Else
            sHelpCond2 = ""
        End If
        If Len(Trim(TextBox3.Text)) > 0 Then
            sHelpCond2 = sHelpCond2 & " and (a.vochno like '%" & SqlText(Trim(TextBox3.Text)) & "%') "
        End If
        ' sHelpCond1 stays fixed from Load, so branch, type and cancel conditions always apply.
        sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " " & sHelpQuery2 & " order by " & sHelpOrder
        dtHelpData = getdata(dsnCompType, dsnCompStr, sHelpRSet)
        DataGridView1.DataSource = dtHelpData.DefaultView
        ' Clears TextBox2 on an empty result so accepting returns "" rather than a voucher no
        ' longer listed.
        If DataGridView1.Rows.Count = 0 Then TextBox2.Text = ""
    End Sub

    Private Sub TextBox3_TextChanged(sender As Object, e As System.EventArgs) Handles TextBox3.TextChanged
        ' Same rebuild as the TextBox1 handler; the two must be changed together to keep the
        ' filters matching.
        If Len(Trim(TextBox1.Text)) > 0 Then
            sHelpCond2 = " and (b.acctdesc like '%" & SqlText(Trim(TextBox1.Text)) & "%') "
        Else
            sHelpCond2 = ""
        End If
        If Len(Trim(TextBox3.Text)) > 0 Then
            sHelpCond2 = sHelpCond2 & " and (a.vochno like '%" & SqlText(Trim(TextBox3.Text)) & "%') "
        End If
        sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " " & sHelpQuery2 & " order by " & sHelpOrder
        dtHelpData = getdata(dsnCompType, dsnCompStr, sHelpRSet)
        DataGridView1.DataSource = dtHelpData.DefaultView
        If DataGridView1.Rows.Count = 0 Then TextBox2.Text = ""
    End Sub

    Private Sub DataGridView1_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.RowEnter
        ' Tracks every row change, including keyboard moves, so TextBox2 always holds the voucher
        ' number that accepting will return.
        TextBox2.Text = DataGridView1.Rows(e.RowIndex).Cells(1).Value
    End Sub

End Class
