Option Strict Off
Option Explicit On

Namespace Global.IAS.ADMIN
    ''' <summary>
    ''' The session that the ERP's menu hands to a component before it opens one of its forms:
    ''' who is signed in, the company, the branch and the open financial year, and the settings
    ''' that the forms read.
    ''' </summary>
    Public Module DLLModule
        Public sComponentPath As String = ""
        Public sCompName As String = ""
        Public sUserId As String = ""
        Public sUserType As String = ""
        ' One digit each for add, edit, delete and print; "1" allows it.
        Public sAccess As String = ""
        ' The voucher type that the menu item opens the form on.
        Public sFormpara As String = ""
        Public sMenudesc As String = ""
        ' A voucher number to open the form on, or "".
        Public sLinkDoc As String = ""
        Public sBranCode As String = ""
        Public sBranDesc As String = ""
        ' Suffix of the year's tables; "" for the current year.
        Public sYearTag As String = ""
        ' The last posted day as yyyyMMdd, "" when nothing is posted.
        Public sPostDate As String = ""
        Public sEdtdateAlow As Integer = 0
        Public sStockCheck As Integer = 0
        Public sDTDefaultFMT As String = "yyyy-MM-dd"
        Public sDtQuery As String = "yyyy-MM-dd"
        Public sdtqueryiso As String = "yyyyMMdd"
        Public sReportLimitDays As Integer = 0
        Public stopfindnumbers As String = ""
        Public sFindAutoRefr As Boolean = False
        Public sFindVochType As String = ""
        Public sFindVochNo As String = ""
        Public scompnameprint As String = ""
        Public sCompaddr As String = ""
        Public sComptelno As String = ""
        Public sCompUrl As String = ""
        Public sCompemailid As String = ""
        Public sCompgstno As String = ""
        Public sCompntnno As String = ""
        ' First and last day of the open financial year.
        Public dYearStart As Date
        Public dYearEnd As Date

        ''' <summary>
        ''' a / b, or 0 when b is 0.
        ''' </summary>
        Public Function Calc_Divide(ByVal a As Double, ByVal b As Double) As Double
            If b = 0 Then Return 0
            Return a / b
        End Function

        ''' <summary>
        ''' True when the date lies in the open financial year.
        ''' </summary>
        Public Function ChckPerd(ByVal mDate As Date) As Boolean
            Return mDate.Date >= dYearStart.Date And mDate.Date <= dYearEnd.Date
        End Function

        ''' <summary>
        ''' The next voucher number for a branch, type, two-digit year and prefix: the prefix, the
        ''' year, then a five-digit running number one past the highest that glmast holds with that
        ''' stem. For example, prefix MS in year 26 after MS2600007 gives MS2600008.
        ''' </summary>
        Public Function ChckOEVno(ByVal mBranCode As Double, ByVal mVochType As String, ByVal mYear As String, ByVal mPrefix As String) As String
            Dim mStem As String = mPrefix & mYear
            Dim mLast As String = getitem(dsnCompType, dsnCompStr, "select max(vochno) from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno like @p2 and char_length(vochno)=@p3", mBranCode, mVochType, mStem & "%", Len(mStem) + 5)
            Return mStem & Format(Val(Mid(mLast, Len(mStem) + 1)) + 1, "00000")
        End Function
    End Module
End Namespace
