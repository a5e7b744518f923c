''' <summary>
''' Imports the caller's records, then builds one batch of SQL updates that tag rows of squarelogck
''' for the given transaction date and runs it through
''' SQLDatabase.clsSquareOffLog.GetSquareOffLogData, returning the table that call produces. When
''' ServerAddress is set, the batch also records the session in tbl_User_Session_Info. Failures are
''' not thrown: SquareOffLog returns Nothing and leaves the reason in SquareOffLogErrorMessage, so
''' callers check that field after each call. The private fields hold the current call's inputs for
''' the later steps.
''' </summary>
Public NotInheritable Class clsSquareOffLog
    Inherits ApexClass

    ''' <summary>
    ''' Set on every exit path: to the import error, the database error,
    ''' clsModule.m_NoExceptionOccured on success, or the built exception text.
    ''' </summary>
    Public SquareOffLogErrorMessage As String = String.Empty
    Private m_LoginId, m_Password, m_BOEnity As String
    Private m_TransactionDate As Date
    Private m_LocalOutPutDirectory As String = String.Empty
    Private m_UserId, m_ComputerName, m_BranchCode, m_CalledFrom As String

    Public Function SquareOffLog(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            m_LoginId = LoginId
            m_Password = Password
            ' Takes the second piece of DataString split on uppercase 'K', trimmed; for example
            ' "ABCK XYZ " gives "XYZ". A string with no 'K' makes ElementAt(1) throw, which the
            ' Catch block turns into an error message.
            m_BOEnity = DataString.Split(New Char() {"K"c}).ElementAt(1).Trim()
            m_TransactionDate = TransactionDate
            m_LocalOutPutDirectory = LocalOutPutDirectory
            m_UserId = LoginId : m_ComputerName = ComputerName : m_BranchCode = BranchCode : m_CalledFrom = CalledFrom

            Dim Query As String = String.Empty
            ' The updates run only after the import succeeds; otherwise the base class's
            ' ErrorMessage is copied out.
            If TryImportRecords(m_LoginId, m_Password, DataString, m_LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                SquareOffLogErrorMessage = Me.ErrorMessage
                Return Nothing
            End If

            Query = ""
            ' Each statement ends with "commit ;" and all are joined into one string sent as a
            ' single batch. Every update matches rows where nclntnam equals I3, I19 is numerically
            ' zero and M7 equals the transaction date. Each update writes a tag into I18 and
            ' copies M7 into I19.
            Query = Query + " update squarelogck set I18='L',I19=M7 where  cast(nclntnam as varchar(75))=I3 "
            Query = Query + " and  nprdcode In (4,17,18,22,23,25,30,31,33,34,36,37,39,40,59)"
            Query = Query + " and  abs(cast(I19 as number)) =0 and cast(I18 as varchar(5))<>'L' "
            ' The date is written as dd-MMM-yyyy in the current culture; for example 5 March 2024
            ' becomes '05-Mar-2024' under English month names.
            Query = Query + " and  M7='" & m_TransactionDate.ToString("dd-MMM-yyyy") & "' and dtTax<> '01-apr-2022'  commit ;"

            Query = Query + "   update squarelogck set I18='S' ,I19=M7 where  cast(nclntnam as varchar(75))=I3  "
            Query = Query + " and  nprdcode In (4,17,18,22,23,25,30,31,33,34,36,37,39,40,59)"
            Query = Query + " and  abs(cast(I19 as number)) =0 and cast(I18 as varchar(5))<>'S' "
            Query = Query + " and  M7='" & m_TransactionDate.ToString("dd-MMM-yyyy") & "'  and dtTax<> '01-apr-2022'  commit ; "

            Query = Query + " update  squarelogck   set I18='LIOPT' ,I19=M7 where "
            ' From here on, the updates only pick rows whose I18 already holds 'L' or 'S',
            ' narrowed by product code.
            Query = Query + " cast( nclntnam as varchar(75))= I3  and  nprdcode In (1,14,11)  and cast( I18 as varchar(5))='L' and abs(cast(I19 as number))=0 and M7='" & m_TransactionDate.ToString("dd-MMM-yyyy") & "' and dtTax<> '01-apr-2022' commit ;"

            Query = Query + " update squarelogck set I18='SIOPT'  ,I19=M7 where "
            Query = Query + " cast( nclntnam as varchar(75))= I3 and   nprdcode In (2,25)   and cast( I18 as varchar(5))='S'  and abs(cast(I19 as number))=0  and  M7='" & m_TransactionDate.ToString("dd-MMM-yyyy") & "' and dtTax<> '01-apr-2022'  commit ;"

            Query = Query + " update  squarelogck   set I18='LFOPT' ,I19=M7 where "
            Query = Query + " cast( nclntnam as varchar(75))= I3 "
            Query = Query + " and  nprdcode In (7)   and cast( I18 as varchar(5))='L' and abs(cast(I19 as number))=0 and M7='" & m_TransactionDate.ToString("dd-MMM-yyyy") & "' and dtTax<> '01-apr-2022' commit ;"

            Query = Query + " update squarelogck set I18='SFOPT'  ,I19=M7 where "
            Query = Query + " cast( nclntnam as varchar(75))= I3 "
            Query = Query + " and  nprdcode In (10)   and cast( I18 as varchar(5))='S' and abs(cast(I19 as number))=0  and  M7='" & m_TransactionDate.ToString("dd-MMM-yyyy") & "'  and dtTax<> '01-apr-2022' commit ;"

            ' User, computer, branch and caller values pass through SqlLiteral, and sysdate
            ' supplies the timestamp.
            If (ServerAddress <> "") = True Then
                Query = Query + " Insert into tbl_User_Session_Info(USERID,  COMPUTERNAME,BRANCHCODE,TRANDATETIME,STATUS,APPLICATION,  CALLEDFROM,DEVICETYPE,VERSION)"
                Query = Query + " values('" & SqlLiteral(m_UserId) & "','" & SqlLiteral(m_ComputerName) & "', '" & SqlLiteral(m_BranchCode) & "', sysdate, 'Successful','" & ServerAddress.Replace("'", "''") & "', '" & SqlLiteral(m_CalledFrom) & "','PORTFOLIO','" & modLDRakshak.c_LDRakshakVersion & "') commit ; "
            End If

            Dim ErrorMessage As String = String.Empty
            Dim SquareOfflogData As DataTable = SQLDatabase.clsSquareOffLog.GetSquareOffLogData(Me, Query, m_LoginId, m_Password, m_BOEnity, ErrorMessage)

            ' Only text containing m_BOErrorInSquareOffDataGeneration (ignoring case) counts as
            ' failure; any other message still returns the table.
            If ErrorMessage.IndexOf(clsModule.m_BOErrorInSquareOffDataGeneration, 0, System.StringComparison.OrdinalIgnoreCase) <> -1 Then
                SquareOffLogErrorMessage = ErrorMessage
                Return Nothing
            Else
                SquareOffLogErrorMessage = clsModule.m_NoExceptionOccured
                Return SquareOfflogData
            End If

        Catch oExp As Exception
            ' The line number comes from the trace's last frame and is 0 when no debug symbols are
            ' available.
            Dim st As New StackTrace(oExp, True)
            Dim sf As StackFrame = st.GetFrame(st.FrameCount - 1)

            SquareOffLogErrorMessage = clsModule.m_ClsSquareOffLogExpMsg & oExp.Message & clsModule.m_ExpMsg1 & Reflection.MethodBase.GetCurrentMethod().Name & clsModule.m_ExpMsg2 & sf.GetFileLineNumber()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Convert.ToString turns Nothing into an empty string, and doubling single quotes keeps the
    ''' value inside a quoted SQL literal.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal Value As Object) As String
        Return Convert.ToString(Value).Replace("'", "''")
    End Function

End Class
