Option Strict Off
Option Explicit On

Namespace Global.IAS.ADMIN
    ''' <summary>
    ''' Posts a saved stock voucher to the ledger, and takes it off again.
    ''' </summary>
    Public Module ADGLLink
        ''' <summary>
        ''' Replaces the voucher's gltran lines with one for each of its live ictran lines, on the
        ''' stock account of that line's store, for the line's cost amount. Returns "" or the
        ''' database's message, which is also shown.
        ''' </summary>
        Public Function GenrGLLink(ByVal mBranCode As String, ByVal mVochType As String, ByVal mVochNo As String) As String
            Dim mErrMessage As String = RemoveGLLink(mBranCode, mVochType, mVochNo)
            If Len(mErrMessage) = 0 Then
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, "insert into gltran" & sYearTag & "(brancode,vochtype,vochno,tranno,vochdate,acctcode,drcrtype,amount,iscancel) " &
                    "select a.brancode,a.vochtype,a.vochno,a.tranno,a.vochdate,b.stckacct,a.drcrtype,a.costamnt,0 " &
                    "from ictran" & sYearTag & " a left join icloca b on b.locacode=a.locacode " &
                    "where (a.iscancel is null or a.iscancel<=0) and a.brancode=@p0 and a.vochtype=@p1 and a.vochno=@p2 order by a.tranno,a.drcrtype", Val(mBranCode), mVochType, mVochNo)
            End If
            If Len(mErrMessage) > 0 Then MsgBox(mErrMessage, MsgBoxStyle.OkOnly, "WARNING")
            Return mErrMessage
        End Function

        ''' <summary>
        ''' Deletes the voucher's ledger lines. Returns "" or the database's message.
        ''' </summary>
        Public Function RemoveGLLink(ByVal mBranCode As String, ByVal mVochType As String, ByVal mVochNo As String) As String
            Return exec_sql(dsnCompType, dsnCompStr, "delete from gltran" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2", Val(mBranCode), mVochType, mVochNo)
        End Function
    End Module
End Namespace
