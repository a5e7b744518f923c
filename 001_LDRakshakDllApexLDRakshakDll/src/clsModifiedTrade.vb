''' <summary>
''' Fetches a table of modified-trade records. ModifiedTrade first stores the login and transaction
''' inputs in fields and runs TryImportRecords as a gate. It then builds a query string from column
''' constants, the formatted transaction date and connection values not declared here, and hands it
''' to ModifiedTradeData. Failures are not thrown: each failing path returns a new, empty DataTable
''' and leaves the reason in ModifiedTradeErrorMessage, which is emptied on success, so callers must
''' check that field. The fields are overwritten on every call, so an instance carries state from
''' one call to the next.
''' </summary>
Public NotInheritable Class clsModifiedTrade
    Inherits ApexClass
#Region "Variables Declaration"
    ''' <summary>
    ''' Outcome of the latest ModifiedTrade call: empty after success, otherwise the reason the
    ''' returned table is empty.
    ''' </summary>
    Public ModifiedTradeErrorMessage As String = String.Empty
    Dim msLoginID As String = String.Empty
    Dim msPassword As String = String.Empty
    Dim msDataString As String = String.Empty
    Dim mxd_TransactionDate As DateTime
    Dim msOutPutDirectoryName As String = String.Empty
    ''' <summary>
    ''' Holds whatever ModifiedTradeData returned last, even when that call reported an error,
    ''' although only the success path returns it.
    ''' </summary>
    Dim mdtBSEModifiedTrade As DataTable = New DataTable
#End Region

    Function ModifiedTrade(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As DateTime, ByVal Exchange As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Dim sQuery As String = String.Empty
        Try
            msLoginID = LoginId
            msPassword = Password
            Dim strArr1() As String = DataString.Split(Chr(Asc("~")))
            ' Only the decrypted piece is kept in msDataString for ModifiedTradeData;
            ' TryImportRecords below still receives the raw, undecrypted DataString.
            Me.msDataString = Decrypt(strArr1(Asc("~")))
            Me.mxd_TransactionDate = TransactionDate
            msOutPutDirectoryName = LocalOutPutDirectory
            ' If TryImportRecords fails, no query is built and DBConMsg becomes the error message.
            If Not TryImportRecords(msLoginID, msPassword, DataString, msOutPutDirectoryName, CalledFrom, BranchCode, ComputerName) Then
                ModifiedTradeErrorMessage = DBConMsg
                Return New DataTable
            End If
            sQuery = ""
            ' The query is built by appending the column constants in this fixed order, then the
            ' formatted date, ServerAddress, the optional client and exchange values and
            ' AccessToken; reordering these lines changes the string passed to ModifiedTradeData.
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Action_Flag_H)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Auth_Status_H)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Tran_Id_H)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Tran_Id_Type_H)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.IDTAG)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.IDREF)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Id_Ref_Type)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Dp_Id)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Dpc_Id)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Client_Id)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Nse_Mem_Id)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Clientbo_Id)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Secb_Id)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Ref_Id)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Dis_Qty)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Con_Fir_Ref1)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Scheme_Id)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Pmt_Mode)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Pmt_Bankcode)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Pmt_Drawnon)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Pmt_Date)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Pmt_Refno)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Tran_Id_D)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Cm_Id_Branch)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Sys_Id)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Prg_Dt)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Prg_Id)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Oth_1)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Oth_2)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Oth_3)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Oth_4)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Oth_5)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Oth_6)
            sQuery = String.Concat(sQuery, MasterBseModifiedTradeColunm.Filler)
            sQuery = String.Concat(sQuery, "")
            sQuery = String.Concat(sQuery, "")
            sQuery = String.Concat(sQuery, "")
            sQuery = String.Concat(sQuery, "")
            ' The transaction date is rendered with the pattern from Util.GetDateFormatString, so
            ' its text depends on that pattern.
            sQuery = String.Concat(sQuery, "", String.Format("{0:" & Util.GetDateFormatString & "}", mxd_TransactionDate), "")
            sQuery = String.Concat(sQuery, ServerAddress)
            ' ClientId and Exchange are appended only when they are non-blank after trimming;
            ' Exchange is appended in trimmed form.
            If Trim(ClientId) <> "" Then sQuery = String.Concat(sQuery, Replace(ClientId, "", ""))
            If Trim(Exchange) <> "" Then sQuery = String.Concat(sQuery, "", Trim(Exchange), "")
            sQuery = String.Concat(sQuery, Replace(AccessToken, "", ""))
            Dim sErrorMessage As String = String.Empty

            ' Passes this instance along with the query, the credentials and the decrypted data;
            ' the callee reports failure through sErrorMessage, which is checked next.
            Me.mdtBSEModifiedTrade = ModifiedTradeData(Me, sQuery, msLoginID, msPassword, Me.msDataString, sErrorMessage)
            ' A non-empty sErrorMessage after the call marks a failure. Its text from the second
            ' character on becomes the message.
            If Mid(sErrorMessage, 1, 1) <> "" Then
                ModifiedTradeErrorMessage = String.Concat("", Mid(sErrorMessage, 2))
                Return New DataTable
            End If

            ' Cleared on success so that text left over from an earlier failed call on this
            ' instance is not read as a new error.
            ModifiedTradeErrorMessage = ""
            Return Me.mdtBSEModifiedTrade
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace(ex, True)
            ' The last frame of the exception's trace belongs to this method, so iLineNo is the
            ' line here where the failure surfaced; it is 0 when no debug symbols are available.
            Dim iLineNo As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()
            ' Joins the exception text, this method's name and that line number; the exception is
            ' not rethrown, so this message and the empty table are all the caller sees.
            ModifiedTradeErrorMessage = "" & ex.Message & "" & System.Reflection.MethodBase.GetCurrentMethod().Name & "" & CStr(iLineNo)
            Return New DataTable
        End Try
    End Function
End Class
