''' <summary>
''' Fetches a per-account summary of fund balances, securities totals and risk-cover sums from the
''' NSE client balance table and returns it as a DataTable, with status or error text left in the
''' public message field. The public function stores credentials and paths in fields and checks the
''' import and the session. It then runs the query on a worker thread and polls a shared error field
''' every 10 ms until the thread stops or reports an error. The worker hands its table and error
''' text back through fields. Every failure path returns the shared null table instead of throwing.
''' </summary>
Public Class ClsClientPureRiskNonTrade
    Inherits ApexClass
    ''' <summary>
    ''' Holds the data-fetched success message after a good call, otherwise the reason the null
    ''' table was returned.
    ''' </summary>
    Public ClientPureRiskNonTradeErrorMessage As String = String.Empty
    Private LoginId As String
    Private Password As String
    Private WorkingDirectory As String
    Private TransactionDate As Date
    ''' <summary>
    ''' Written only by the worker thread after a successful fetch, then returned by the public
    ''' function once the wait ends.
    ''' </summary>
    Private lastResult As New DataTable
    ''' <summary>
    ''' Error text shared by the worker and the polling loop; any non-blank value ends the wait
    ''' early.
    ''' </summary>
    Private LastError2 As String = String.Empty
    Private FinalOutputPath As String = String.Empty
    Private IsExceptionClient As Boolean
    Public Function ClientPureRiskNonTrade(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String _
                  , ByVal CalledFrom As String _
                  , ByVal BranchCode As String _
                  , ByVal ComputerName As String) As DataTable
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            Me.WorkingDirectory = LDRakshakDll.Apex.LDRakshak.Dll.ApexClass.AddDirectorySeperator(ApexClass.ApplicationWorkingFolder(Me.ApplicationType))
            Me.TransactionDate = TransactionDate
            Me.FinalOutputPath = LocalOutPutDirectory
            ' A failed import is reported as a database connection failure, and no session check
            ' or query follows.
            If Not TryImportRecords(Me.LoginId, Me.Password, DataString, Me.FinalOutputPath, CalledFrom, BranchCode, ComputerName) Then
                Me.ClientPureRiskNonTradeErrorMessage = LDRakshakDll.Apex.LDRakshak.Dll.ResourceClassFinacle.DatabaseConnectionFailedMessages
                Return LDRakshakDll.Apex.LDRakshak.Dll.Global_Renamed.NullTable
            End If
            ' A blank or whitespace-only SessionId stops the call before any query runs.
            If Trim(SessionId) = String.Empty Then
                Me.ClientPureRiskNonTradeErrorMessage = "Working Directory is not available"
                Return LDRakshakDll.Apex.LDRakshak.Dll.Global_Renamed.NullTable
            End If
            ' Staff and third-party ids are passed as zero; only the ExceptionClient login type
            ' sets this flag.
            Me.IsExceptionClient = If(LDRakshakDll.Apex.LDRakshak.Dll.ApexClass.GetSystemInformation(Me.LoginId, StaffNumber:=0, ThirdPartyId:=0) = Apex.ApexEnumerations.EnumLoginType.ExceptionClient, True, False)
            Dim thrSaveClientPureRiskNonTrade As New Threading.Thread(AddressOf SaveClientPureRiskNonTrade)
            thrSaveClientPureRiskNonTrade.Name = "Client Pure Risk NonTrade Data"
            ' Cleared before Start so a stale error from an earlier call cannot end the polling
            ' loop at once.
            Me.LastError2 = String.Empty
            thrSaveClientPureRiskNonTrade.Start()
            ' The loop keeps waiting while the worker is Running or WaitSleepJoin, and leaves when
            ' it reaches any other state or posts an error.
            While thrSaveClientPureRiskNonTrade.ThreadState = Threading.ThreadState.Running Or thrSaveClientPureRiskNonTrade.ThreadState = Threading.ThreadState.WaitSleepJoin
                If Not Trim(Me.LastError2) = String.Empty Then
                    Exit While
                Else
                    System.Threading.Thread.Sleep(10)
                End If
            End While
            thrSaveClientPureRiskNonTrade.Abort()
            ' The error text goes through GetFileName with the report's resource name, and any
            ' non-blank result is reported with code 704.
            Me.LastError2 = LDRakshakDll.Apex.LDRakshak.Dll.GetFileName(LDRakshakDll.Apex.LDRakshak.Dll.ResourceClassFinacle._ClientPureRiskNonTrade_, Me.LastError2)
            If Not Trim(Me.LastError2) = String.Empty Then
                Me.ClientPureRiskNonTradeErrorMessage = LDRakshakDll.Apex.LDRakshak.Dll.ResourceClassFinacle.FileSaveFailedMessage(704, Me.LastError2)
                Return LDRakshakDll.Apex.LDRakshak.Dll.Global_Renamed.NullTable
            End If
            Me.ClientPureRiskNonTradeErrorMessage = LDRakshakDll.Apex.LDRakshak.Dll.ResourceClassFinacle.DatabaseSuccessMessage_DataFetched()
            Return lastResult
        Catch ex As Exception
            ' Combines the exception message with the line found by GetFileLineNumber.
            Me.ClientPureRiskNonTradeErrorMessage = LDRakshakDll.Apex.LDRakshak.Dll.ResourceClassFinacle.FuntionFailedMessages("ClientPureRiskNonTrade", ex.Message, LDRakshakDll.Apex.LDRakshak.Dll.ApexClass.GetFileLineNumber(ex))
            Return LDRakshakDll.Apex.LDRakshak.Dll.Global_Renamed.NullTable
        End Try
    End Function
    Private Sub SaveClientPureRiskNonTrade()
        Dim _ClientPureRiskNonTradeQuery As String = String.Empty
        Dim _ClientPureRiskNonTradeDt As New DataTable
        Me.LastError2 = ""
        Try
            Dim _Temp As String = String.Empty
            _ClientPureRiskNonTradeDt = New DataTable
            _ClientPureRiskNonTradeQuery = ""
            ' Groups by customer, account, name and region. For example, two rows with collateral
            ' 100 and 50 and BMSF cover 20 and 0 give CASH_RMS_COV 170.
            _ClientPureRiskNonTradeQuery = _ClientPureRiskNonTradeQuery & "SELECT B.CUST_ID,B.ACCT_ID,B.ACCT_NAME,B.DIBA_REGION_CODE,SUM(B.FUND_BAL) AS FUND_BAL,SUM(B.SEC_TOTAL) AS SEC_TOTAL"
            _ClientPureRiskNonTradeQuery = _ClientPureRiskNonTradeQuery & " ,SUM(B.ACCT_COLL_AGAINST_TR_LMT+B.ACCT_COLL_AGAINST_TR_BMSF_COV) AS CASH_RMS_COV "
            ' SEC_RMS_COV adds the marginable value limit and the two securities cover columns on
            ' each row before summing.
            _ClientPureRiskNonTradeQuery = _ClientPureRiskNonTradeQuery & " ,SUM(B.SUR_MBL_TV_LMT+B.SEC_AGNST_FR_CASH_TR_LMT+B.SEC_AGNST_TR_BMSF_COV) AS SEC_RMS_COV "
            _ClientPureRiskNonTradeQuery = _ClientPureRiskNonTradeQuery & " FROM " & ClientBalanceDataNSETOD_.TableName & " B"
            _ClientPureRiskNonTradeQuery = _ClientPureRiskNonTradeQuery & " GROUP BY B.CUST_ID,B.ACCT_ID,B.ACCT_NAME"
            _ClientPureRiskNonTradeQuery = _ClientPureRiskNonTradeQuery & " ,B.DIBA_REGION_CODE "

            _ClientPureRiskNonTradeDt = ExecuteDataTable(_ClientPureRiskNonTradeQuery, Me.LoginId, Me.Password, Me.WorkingDirectory, _Temp)
            ' Only a prefix is compared: the first Len(success message) characters of _Temp must
            ' equal that message. Otherwise _Temp becomes the error and lastResult is left
            ' unchanged.
            If Not Mid(_Temp, 1, Len(LDRakshakDll.Apex.LDRakshak.Dll.ResourceClassFinacle.DatabaseSuccessMessage_DataFetched())) = LDRakshakDll.Apex.LDRakshak.Dll.ResourceClassFinacle.DatabaseSuccessMessage_DataFetched() Then
                Me.LastError2 = _Temp
                Return
            End If

            Me.lastResult = _ClientPureRiskNonTradeDt
        Catch ex As Exception
            ' Formats the fetch-failed message with the exception text and the line number from
            ' Erl().
            Me.LastError2 = String.Format(LDRakshakDll.Apex.LDRakshak.Dll.ResourceClassFinacle.DatabaseErrorMessages(Messages.Fetch_Query_Failed_), ex.Message, Erl())
        End Try
    End Sub

    ''' <summary>The job's application type, which picks its working folder; not in the source.</summary>
    Private ReadOnly Property ApplicationType As Object
        Get
            Throw LogicNotInSource("ClsClientPureRiskNonTrade.ApplicationType")
        End Get
    End Property

End Class
