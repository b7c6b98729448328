Option Strict Off
Option Explicit On

Imports MySql.Data.MySqlClient
Imports System.Text.RegularExpressions

Namespace Global.IAS.ADMIN
    ''' <summary>
    ''' The database calls of the forms. The company's data sits in MariaDB here, reached through
    ''' MySqlClient, while the forms' SQL is written in SQL Server's dialect: each statement is
    ''' adapted first (see AdaptSql). Values given after the query are bound to @p0, @p1 and so on.
    ''' </summary>
    Public Module DBFunctions
        Public dsnCompType As String = "MYSQL"
        Public dsnCompStr As String = ""
        ' The connection and transaction that BeginTrans opens; exec_sql runs on them until
        ' EndTrans.
        Private mTranConn As MySqlConnection
        Private mTrans As MySqlTransaction

        ''' <summary>
        ''' The rows of a query. A failed query shows the database's message and returns an empty
        ''' table.
        ''' </summary>
        Public Function getdata(ByVal mType As String, ByVal mConnStr As String, ByVal mQuery As String, ByVal ParamArray mValues() As Object) As DataTable
            Dim dtable As New DataTable
            Try
                Using conn As New MySqlConnection(mConnStr)
                    Using da As New MySqlDataAdapter(NewCommand(conn, mQuery, mValues))
                        da.Fill(dtable)
                    End Using
                End Using
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "WARNING")
                dtable = New DataTable
            End Try
            getdata = dtable
        End Function

        ''' <summary>
        ''' The first column of the first row as text; "" when there is no row or it is null.
        ''' </summary>
        Public Function getitem(ByVal mType As String, ByVal mConnStr As String, ByVal mQuery As String, ByVal ParamArray mValues() As Object) As String
            Dim dtable As DataTable = getdata(mType, mConnStr, mQuery, mValues)
            If dtable.Rows.Count < 1 OrElse IsDBNull(dtable.Rows(0)(0)) Then Return ""
            Return dtable.Rows(0)(0).ToString
        End Function

        ''' <summary>
        ''' Runs one or more statements joined by ";". Returns "" or the database's message.
        ''' </summary>
        Public Function exec_sql(ByVal mType As String, ByVal mConnStr As String, ByVal mQuery As String, ByVal ParamArray mValues() As Object) As String
            Try
                If mTranConn IsNot Nothing Then
                    NewCommand(mTranConn, mQuery, mValues).ExecuteNonQuery()
                    Return ""
                End If
                Using conn As New MySqlConnection(mConnStr)
                    conn.Open()
                    NewCommand(conn, mQuery, mValues).ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Return ex.Message
            End Try
            Return ""
        End Function

        ''' <summary>
        ''' Opens a transaction: the exec_sql calls up to EndTrans stand or fall together. When
        ''' the database cannot be reached, each exec_sql reports it as it does without one.
        ''' </summary>
        Public Sub BeginTrans(ByVal mType As String, ByVal mConnStr As String)
            Try
                mTranConn = New MySqlConnection(mConnStr)
                mTranConn.Open()
                mTrans = mTranConn.BeginTransaction()
            Catch ex As Exception
                mTranConn?.Dispose()
                mTranConn = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Ends the transaction: commits it when mErrMessage is empty, else rolls it back. Returns
        ''' mErrMessage, or the database's message when the commit fails.
        ''' </summary>
        Public Function EndTrans(ByVal mErrMessage As String) As String
            If mTranConn Is Nothing Then Return mErrMessage
            Try
                If Len(Trim(mErrMessage)) = 0 Then mTrans.Commit() Else mTrans.Rollback()
            Catch ex As Exception
                mErrMessage = ex.Message
            Finally
                mTranConn.Dispose()
                mTranConn = Nothing
            End Try
            Return mErrMessage
        End Function

        ''' <summary>
        ''' Whether a row of the table meets the condition.
        ''' </summary>
        Public Function check_tranexist(ByVal mType As String, ByVal mConnStr As String, ByVal mTable As String, ByVal mCond As String) As Boolean
            Return Val(getitem(mType, mConnStr, "select count(*) from " & mTable & " where " & mCond)) > 0
        End Function

        Private Function NewCommand(ByVal conn As MySqlConnection, ByVal mQuery As String, ByVal mValues() As Object) As MySqlCommand
            Dim cmd As New MySqlCommand(AdaptSql(mQuery), conn)
            If conn Is mTranConn Then cmd.Transaction = mTrans
            For i As Integer = 0 To mValues.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, mValues(i))
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' Turns the three SQL Server constructs that the forms use into MariaDB's:
        ''' isnull(a,b) into ifnull(a,b), "select top N ..." into "select ... limit N", and
        ''' convert(varchar(8),x,112) into date_format(x,'%Y%m%d').
        ''' </summary>
        Private Function AdaptSql(ByVal mQuery As String) As String
            mQuery = Regex.Replace(mQuery, "\bisnull\s*\(", "ifnull(", RegexOptions.IgnoreCase)
            mQuery = Regex.Replace(mQuery, "convert\s*\(\s*varchar\s*\(\s*8\s*\)\s*,\s*([^,()]+?)\s*,\s*112\s*\)", "date_format($1,'%Y%m%d')", RegexOptions.IgnoreCase)
            Dim mTop As Match = Regex.Match(mQuery, "^\s*select\s+top\s+(\d+)\s*", RegexOptions.IgnoreCase)
            If mTop.Success Then
                mQuery = "select " & mQuery.Substring(mTop.Length).TrimEnd() & " limit " & mTop.Groups(1).Value
            End If
            Return mQuery
        End Function
    End Module
End Namespace
