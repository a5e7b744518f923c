''' <summary>
''' CircuitLimit checks the caller's credentials and data through TryImportRecords and builds an
''' empty table from a pipe-delimited row of column names. It then passes that table with the raw
''' data string to GetBCENResponse, which returns the filled table and, through a ByRef argument, a
''' report text. Outcomes are shown through the public CircuitLimitErrorMessage field as well as the
''' returned table, so callers must read the field after each call. The m_ fields are overwritten on
''' every call.
''' </summary>
Public Class ClsCircuitLimit
  Inherits ApexClass

  ''' <summary>
  ''' Reset to SUCCESSFUL at the start of every call and replaced by the failure text on any failed
  ''' path. An error-structure table alone does not say which step failed.
  ''' </summary>
  Public CircuitLimitErrorMessage As String = String.Empty
  Private m_LoginId As String
  Private m_Password As String
  Private m_Data As String
  Private m_TransactionDate As Date
  Private m_OutPutDirectoryPath As String

  Public Function CircuitLimit(LoginId As String, Password As String, DataString As String, TransactionDate As Date,
                                   LocalOutPutDirectory As String, CalledFrom As String, BranchCode As String,
                                   ComputerName As String
                                   ) As DataTable

    Dim dtCircuitLimit As DataTable = New DataTable()
    Dim strOutputFile As String

    CircuitLimitErrorMessage = ErrorCodes.SUCCESSFUL

    Try
      m_LoginId = LoginId
      m_Password = Password
      ' Split keeps only the text before the first carriage return; a string with none is kept
      ' whole. The full DataString, not this first line, is what is passed to TryImportRecords and
      ' GetBCENResponse.
      m_Data = DataString.Split(vbCr)(0)
      m_OutPutDirectoryPath = LocalOutPutDirectory
      m_TransactionDate = TransactionDate

      ' Any failure of TryImportRecords is reported as InvalidUser, whatever the cause.
      If Not TryImportRecords(m_LoginId, m_Password, DataString, m_OutPutDirectoryPath, CalledFrom, BranchCode,
                                ComputerName
                                ) Then
        CircuitLimitErrorMessage = ErrorCodes.InvalidUser
        Return ErrorCodes.GenerateErrorStructure()
      End If

      strOutputFile = ""

      ' The order of these names fixes the column order of the table. The final "|" before vbCrLf
      ' leaves one empty field after PEONodeTerminator.
      strOutputFile = strOutputFile & "FileHeader"
      strOutputFile = strOutputFile & "|" & "StrBCENMessageID"
      strOutputFile = strOutputFile & "|" & "SbBCENMessageType"
      strOutputFile = strOutputFile & "|" & "StrCircuitID"
      strOutputFile = strOutputFile & "|" & "StrSenderRef"
      strOutputFile = strOutputFile & "|" & "StrSecondaryCircuitID"
      strOutputFile = strOutputFile & "|" & "FileType"
      strOutputFile = strOutputFile & "|" & "LoopID"
      strOutputFile = strOutputFile & "|" & "StrExchangeCode"
      strOutputFile = strOutputFile & "|" & "StrReceiverRef"
      strOutputFile = strOutputFile & "|" & "SbBCENStatusCode"
      strOutputFile = strOutputFile & "|" & "SbBCENStatusDescription"
      strOutputFile = strOutputFile & "|" & "SbBCENOrderStatusCode"
      strOutputFile = strOutputFile & "|" & "SbBCENOrderStatusDescription"
      strOutputFile = strOutputFile & "|" & "StrCommittedDownloadDate"
      strOutputFile = strOutputFile & "|" & "StrCircuitBandwidth"
      strOutputFile = strOutputFile & "|" & "StrCorrelationID"
      strOutputFile = strOutputFile & "|" & "ArrSbPEONodeID"
      strOutputFile = strOutputFile & "|" & "SbPEONodeID_NodeID"
      strOutputFile = strOutputFile & "|" & "FileTerminator"
      strOutputFile = strOutputFile & "|" & "BCENTransactionID"
      strOutputFile = strOutputFile & "|" & "CurrentDate"
      strOutputFile = strOutputFile & "|" & "CurrentTime"
      strOutputFile = strOutputFile & "|" & "SbNTUType"
      strOutputFile = strOutputFile & "|" & "SbWAPType"
      strOutputFile = strOutputFile & "|" & "SbIAG"
      strOutputFile = strOutputFile & "|" & "SbSwitchID"
      strOutputFile = strOutputFile & "|" & "SbOutletNumber"
      strOutputFile = strOutputFile & "|" & "StrErrorCode"
      strOutputFile = strOutputFile & "|" & "StrErrorDescription"
      strOutputFile = strOutputFile & "|" & "SbSwitchType"
      strOutputFile = strOutputFile & "|" & "PEONodeCount"
      strOutputFile = strOutputFile & "|" & "ArrSbPairID"
      strOutputFile = strOutputFile & "|" & "SbPairID_PairID"
      strOutputFile = strOutputFile & "|" & "SbPairID_PairStatus"
      strOutputFile = strOutputFile & "|" & "PairCount"
      strOutputFile = strOutputFile & "|" & "PEONodeTerminator"
      strOutputFile = strOutputFile & "|" & vbCrLf

      ' The header-only string becomes the table that GetBCENResponse receives as its request.
      dtCircuitLimit = CommonFunctions.GetFileDSFromString(strOutputFile)
      Dim CircuitLimSrReport As String = "CircuitLimit"
      ' The literal holds no line-break characters, so these four Replace calls leave it as
      ' "CircuitLimit".
      CircuitLimSrReport = CircuitLimSrReport.Replace(vbCr, "")
      CircuitLimSrReport = CircuitLimSrReport.Replace(vbLf, "")
      CircuitLimSrReport = CircuitLimSrReport.Replace(Chr(13), "")
      CircuitLimSrReport = CircuitLimSrReport.Replace(Chr(10), "")

      Dim CircuitLimitSrReport As String = String.Empty
      dtCircuitLimit = GetBCENResponse(m_LoginId, m_Password, DataString, dtCircuitLimit, CircuitLimSrReport,
                                           CircuitLimitSrReport
                                           )

      ' The match is case-insensitive and may occur anywhere. For example, "Success: 2 rows"
      ' passes, while "FAILED" becomes the error message.
      If ((CircuitLimitSrReport.IndexOf("SUCCESS", 0, StringComparison.OrdinalIgnoreCase)) = -1) Then
        CircuitLimitErrorMessage = CircuitLimitSrReport
        Return ErrorCodes.GenerateErrorStructure()
      End If

    Catch ex As Exception
      ' After logging, control falls through to the final Return. The caller then gets whatever
      ' table existed when the exception occurred: either the new empty table or the header-only
      ' one.
      CircuitLimitErrorMessage = GenerateErrorString(ErrorCodes.SERVICE_UNAVIALABLE, ex.Message)
      CommonFunctions.writeErrorLog()
    End Try

    Return dtCircuitLimit
  End Function


  ''' <summary>Sends the request table to the circuit service; the service and its reply are not in the source.</summary>
  Private Function GetBCENResponse(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal Request As DataTable, ByVal ReportName As String, ByRef Report As String) As DataTable
    ' An exception thrown here is caught by CircuitLimit's Catch block and reported as
    ' SERVICE_UNAVIALABLE.
    Throw LogicNotInSource("ClsCircuitLimit.GetBCENResponse")
  End Function

  ''' <summary>The error text for a result code; its layout is not in the source.</summary>
  Private Function GenerateErrorString(ByVal Code As String, ByVal Text As String) As String
    ' This is called inside CircuitLimit's Catch block, so an exception raised here propagates to
    ' CircuitLimit's caller.
    Throw LogicNotInSource("ClsCircuitLimit.GenerateErrorString")
  End Function

End Class
