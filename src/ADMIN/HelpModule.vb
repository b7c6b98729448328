Option Strict Off
Option Explicit On

Namespace Global.IAS.ADMIN
    ''' <summary>
    ''' The pick lists of the forms, and the state that a search window works from: the query and
    ''' its conditions, order and search column, the caption, and what the user chose.
    ''' </summary>
    Public Module HelpModule
        ''' <summary>
        ''' Choose sets this and HelpShow reads it once the dialog has closed; HelpWindow_Load
        ''' resets it to False, so closing the window by its title bar returns "".
        ''' </summary>
        Public sHelpSele As Boolean
        Public sHelpText As String = ""
        Public sHelpCapt As String = ""
        Public sHelpCurrValu As String = ""
        Public sHelpQuery As String = ""
        Public sHelpQuery2 As String = ""
        ''' <summary>
        ''' Each condition piece ends in a space, so RefrList can join the query, conditions, search
        ''' term and sHelpQuery2 without adding separators.
        ''' </summary>
        Public sHelpCond1 As String = ""
        Public sHelpCond2 As String = ""
        Public sHelpOrder As String = ""
        Public sHelpColName As String = ""
        ''' <summary>
        ''' Holds the full statement that RefrList ran last.
        ''' </summary>
        Public sHelpRSet As String = ""

        ''' <summary>
        ''' Opens the pick list for a field ("itemcode": live items, "locacode": the branch's live
        ''' stores, "brancode": the branches) and returns the chosen code, or "" when the user
        ''' cancels.
        ''' </summary>
        Public Function HelpShow(ByVal mField As String, ByVal mFormName As String, ByVal mCurrValu As String, ByVal mColName As String, ByVal mBranCode As Double, ByVal mExtra As String) As String
            sHelpCurrValu = mCurrValu
            sHelpQuery2 = ""
            ' The field name is lower-cased, so "ItemCode" also matches; an unknown field returns
            ' "" without opening a window.
            Select Case LCase(mField)
                Case "itemcode"
                    sHelpCapt = "Items"
                    sHelpQuery = "select itemcode as Code,itemdesc as Description,packsize as PackSize from icitems" & sYearTag & " "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) "
                    sHelpColName = "itemdesc"
                Case "locacode"
                    sHelpCapt = "Stores"
                    sHelpQuery = "select locacode as Code,locadesc as Description,locaprefix as Prefix from icloca "
                    ' @p0 is bound to mBranCode on every refresh; the item and branch lists simply
                    ' do not refer to it.
                    sHelpCond1 = "(iscancel is null or iscancel<=0) and brancode=@p0 "
                    sHelpColName = "locadesc"
                Case "brancode"
                    sHelpCapt = "Branches"
                    sHelpQuery = "select brancode as Code,brandesc as Description from adbranches "
                    ' "1=1 " lets RefrList always write "where " and then append an optional "and
                    ' ... like @p1" search term.
                    sHelpCond1 = "1=1 "
                    sHelpColName = "brandesc"
                Case Else
                    Return ""
            End Select
            ' The list is sorted by the same description column that the search box filters.
            sHelpOrder = sHelpColName
            ' ShowDialog blocks until Choose closes the window, so sHelpSele and sHelpText are
            ' final when they are read below; Using then disposes the window.
            Using frm As New HelpWindow(mBranCode)
                frm.ShowDialog()
            End Using
            If sHelpSele Then Return sHelpText
            Return ""
        End Function
    End Module

    ''' <summary>
    ''' The search window of HelpShow, laid out and used as the voucher finder is: a search box
    ''' over the sHelpColName column, the list, the chosen code, OK and Cancel; Enter, OK or a
    ''' double-click choose, Esc or Cancel choose nothing.
    ''' </summary>
    Friend Class HelpWindow
        Inherits Form

        Friend WithEvents TextBox1 As New TextBox With {.Location = New Point(20, 38), .Size = New Size(776, 26), .TabIndex = 0}
        Friend WithEvents DataGridView1 As New DataGridView With {.Location = New Point(4, 78), .Size = New Size(794, 371), .TabIndex = 1,
            .AllowUserToAddRows = False, .ReadOnly = True, .RowHeadersVisible = False, .MultiSelect = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        ''' <summary>
        ''' Holds the code that Choose returns; only code sets it, because the box is disabled.
        ''' </summary>
        Friend TextBox2 As New TextBox With {.Location = New Point(136, 458), .Size = New Size(660, 26), .Enabled = False}
        Friend WithEvents cmdOK As New Button With {.Text = "&Ok", .Location = New Point(4, 8), .Size = New Size(84, 40)}
        Friend WithEvents cmdCan As New Button With {.Text = "&Cancel", .Location = New Point(714, 8), .Size = New Size(84, 40)}
        Private mBranCode As Double

        ''' <summary>
        ''' The caption is read from sHelpCapt here, so HelpShow must set it before it creates the
        ''' window.
        ''' </summary>
        Public Sub New(ByVal mBranCode As Double)
            Me.mBranCode = mBranCode
            Dim Panel1 As New Panel With {.Dock = DockStyle.Bottom, .Height = 56, .BackColor = SystemColors.ControlDarkDark}
            Panel1.Controls.AddRange(New Control() {cmdOK, cmdCan})
            Controls.AddRange(New Control() {New Label With {.Text = "Search String :", .Location = New Point(15, 14), .AutoSize = True}, TextBox1, DataGridView1,
                New Label With {.Text = "Selected Text :", .Location = New Point(15, 463), .AutoSize = True}, TextBox2, Panel1})
            ClientSize = New Size(804, 550)
            FormBorderStyle = FormBorderStyle.FixedSingle
            MaximizeBox = False
            ' KeyPreview lets the form's KeyDown see Enter and Esc while the search box or the
            ' grid has focus.
            KeyPreview = True
            StartPosition = FormStartPosition.CenterScreen
            Text = sHelpCapt
        End Sub

        Private Sub HelpWindow_Load(sender As Object, e As EventArgs) Handles MyBase.Load
            sHelpSele = False
            sHelpText = ""
            ' Clearing the search condition stops a filter from an earlier window carrying over
            ' into the first list.
            sHelpCond2 = ""
            RefrList()
        End Sub

        Private Sub RefrList()
            ' For example, the store list with no search text becomes "select locacode as Code,...
            ' from icloca where (iscancel is null or iscancel<=0) and brancode=@p0  order by
            ' locadesc".
            sHelpRSet = sHelpQuery & "where " & sHelpCond1 & sHelpCond2 & sHelpQuery2 & " order by " & sHelpOrder
            ' The search text is wrapped in % so it matches anywhere in the column; @p1 is bound
            ' even when no search condition uses it.
            DataGridView1.DataSource = getdata(dsnCompType, dsnCompStr, sHelpRSet, mBranCode, "%" & Trim(TextBox1.Text) & "%").DefaultView
            TextBox2.Text = ""
            ' The top row's code is preselected, so Enter right after typing picks the first
            ' match, and an empty list leaves "".
            If DataGridView1.Rows.Count > 0 Then TextBox2.Text = DataGridView1.Rows(0).Cells(0).Value.ToString
        End Sub

        Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
            sHelpCond2 = If(Len(Trim(TextBox1.Text)) > 0, "and " & sHelpColName & " like @p1 ", "")
            RefrList()
        End Sub

        Private Sub DataGridView1_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.RowEnter
            ' Cell 0 is the Code column in each query, so the chosen text is always the code and
            ' never the description.
            TextBox2.Text = DataGridView1.Rows(e.RowIndex).Cells(0).Value.ToString
        End Sub

        Private Sub Choose(ByVal mChosen As Boolean)
            ' Choosing while no code is shown counts the same as cancelling.
            sHelpSele = mChosen And Len(TextBox2.Text) > 0
            sHelpText = If(sHelpSele, TextBox2.Text, "")
            Close()
        End Sub

        Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click, DataGridView1.CellDoubleClick
            Choose(True)
        End Sub

        Private Sub cmdCan_Click(sender As Object, e As EventArgs) Handles cmdCan.Click
            Choose(False)
        End Sub

        Private Sub HelpWindow_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
            If e.KeyCode = Keys.Enter Then
                ' Marking Enter as handled keeps the focused control, such as the grid, from also
                ' acting on it.
                e.Handled = True
                Choose(True)
            ElseIf e.KeyCode = Keys.Escape Then
                Choose(False)
            End If
        End Sub
    End Class
End Namespace
