Imports System.Threading

Partial Public Class ClsScripClientCircuitInformation
    Inherits SpanCalculate
    ''' <summary>
    ''' Empty while a run is in progress; any non-empty value set by either worker thread makes the
    ''' polling loop in ScripClientCircuitInformation stop waiting. On success it ends as SOK, and
    ''' on failure it carries the "Connection denied" prefix.
    ''' </summary>
    Public ScripClientCircuitInformationErrorMessage As String = String.Empty
    Dim LoginId As String
    Dim Password As String
    Dim _DataString As String
    Dim _TransactionDate As DateTime
    Dim _LocalOutPutDirectory As String
    Dim _ClientCode As String = String.Empty
    ''' <summary>
    ''' Rebuilt on each call by merging the per-exchange span tables chosen by ClientId's tokens; it
    ''' becomes the second table of the returned DataSet.
    ''' </summary>
    Dim ClientWiseSpanDataTable As New DataTable
    ''' <summary>
    ''' Filled by ScripClientCircuitInformationThread from the query result; it becomes the first
    ''' table of the returned DataSet.
    ''' </summary>
    Dim lastResult As New DataTable

    ''' <summary>
    ''' Checks the records through TryImportRecords, runs the SQL thread and the span thread
    ''' together, waits for both, then packages both results. It returns Nothing with an error
    ''' message on any failure.
    ''' </summary>
    Public Function ScripClientCircuitInformation(ByVal LoginId As String,
                                                  ByVal Password As String,
                                                  ByVal DataString As String,
                                                  ByVal TransactionDate As Date,
                                                  ByVal LocalOutPutDirectory As String,
                                                  ByVal CalledFrom As String,
                                                  ByVal BranchCode As String,
                                                  ByVal ComputerName As String,
                                                  ByVal Check As Boolean) As DataSet
        Me.LoginId = LoginId
        Me.Password = Password
        ' Keeps only the segment after the first ChrW(253); a DataString without that separator
        ' makes index 1 raise IndexOutOfRangeException.
        Me._DataString = DataString.Split(ChrW(253))(1)
        _LocalOutPutDirectory = LocalOutPutDirectory
        _TransactionDate = TransactionDate
        ' The full, unsplit DataString goes to TryImportRecords, while the later query uses only
        ' the split segment.
        If Not TryImportRecords(Me.LoginId, Me.Password, DataString, _LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) Then
            ScripClientCircuitInformationErrorMessage = SpanErrorMessage
            Return Nothing
        End If
        Dim ParameterString As String = String.Empty
        ' Joined, this yields a quoted list such as u', 'p', 'd', '<date>', ''. The date comes
        ' from CStr, so it follows the current culture. _ClientCode is never assigned here, so the
        ' last field stays empty.
        Dim ParameterParts As String() = {Me.LoginId, "', '", Me.Password, "', '", _DataString, "', '",
                                  CStr(_TransactionDate), "', '",
                                  _ClientCode, "'"}

        ParameterString = String.Concat(ParameterParts)
        ' Reset before each run so that tables merged on an earlier call are not merged again.
        ClientWiseSpanDataTable = New DataTable
        ' Cleared before the threads start so the loop reacts only to errors raised during this
        ' run.
        ScripClientCircuitInformationErrorMessage = String.Empty

        Dim newthread As Thread = New Thread(New ParameterizedThreadStart(AddressOf ScripClientCircuitInformationThread))
        Dim newthreadClientWiseSPAN As Thread = New Thread(New ParameterizedThreadStart(AddressOf ClientWiseSpanThread))
        newthread.Name = "ScripClientCircuitInformationThread"
        newthreadClientWiseSPAN.Name = "ClientWiseSpanThread"
        newthread.Start(Check)
        newthreadClientWiseSPAN.Start(ParameterString)
        ' Polls continuously with no sleep until both threads report Stopped or either error
        ' message becomes non-empty.
        While True
            If newthreadClientWiseSPAN.ThreadState = ThreadState.Stopped And newthread.ThreadState = ThreadState.Stopped Then
                Exit While
            ElseIf Trim(ScripClientCircuitInformationErrorMessage) <> "" Then
                Exit While
            ElseIf Trim(SpanErrorMessage) <> "" Then
                Exit While
            End If
        End While
        ' Stops a thread that may still be running when the loop left early on an error.
        newthread.Abort()
        newthreadClientWiseSPAN.Abort()
        ' Combines both threads' messages so a failure from either side is reported.
        ScripClientCircuitInformationErrorMessage = String.Concat(ScripClientCircuitInformationErrorMessage, SpanErrorMessage)
        If Trim(ScripClientCircuitInformationErrorMessage) <> "" Then
            ScripClientCircuitInformationErrorMessage = String.Concat("Connection denied", ScripClientCircuitInformationErrorMessage)
            Return Nothing
        Else
            ' ClientId, with its markers replaced, is split on ChrW(253). Each token chooses which
            ' exchange span table is merged, in the order the tokens appear.
            Dim Parameter1 As String = ClientId.Replace("<x1>", "").Replace("<x2>", "").Replace("<x3>", "<x4>")
            Dim StrArryScripClientCircuitInputDataString() As String = Parameter1.Split(ChrW(253))
            For Ctr As Integer = 0 To StrArryScripClientCircuitInputDataString.Length - 1

                Dim CurrString As String = Trim(StrArryScripClientCircuitInputDataString(Ctr))
                ' Code and name tokens are recognised but add no table.
                If CurrString = ClientCode_Suffix Then

                ElseIf CurrString = ClientName_Suffix Then

                ElseIf CurrString = ClientWiseSpanNSEC_Suffix Then
                    ' Merge adds the exchange table's rows to the combined table, or updates
                    ' matching rows if a primary key is set. A token listed twice merges its table
                    ' again.
                    ClientWiseSpanDataTable.Merge(ClientWiseSpanNSEC)
                ElseIf CurrString = ClientWiseSpanNSEF_Suffix Then
                    ClientWiseSpanDataTable.Merge(ClientWiseSpanNSEF)
                ElseIf CurrString = ClientWiseSpanCALTATRA_Suffix Then
                    ClientWiseSpanDataTable.Merge(ClientWiseSpanCALTATRA)
                ElseIf CurrString = ClientWiseSpanNCDX_Suffix Then
                    ClientWiseSpanDataTable.Merge(ClientWiseSpanNCDX)
                ElseIf CurrString = ClientWiseSpanMCXC_Suffix Then
                    ClientWiseSpanDataTable.Merge(ClientWiseSpanMCXC)
                End If
            Next

            ' Table 0 holds the query rows and table 1 holds the merged span data, so callers rely
            ' on this order.
            Dim DFinal As New DataSet
            DFinal.Tables.Add(lastResult)
            DFinal.Tables.Add(ClientWiseSpanDataTable)
            ScripClientCircuitInformationErrorMessage = SOK
            Return DFinal
        End If
    End Function
    ''' <summary>
    ''' Builds one UNION ALL query and stores its result in lastResult. Any failure is reported
    ''' through ScripClientCircuitInformationErrorMessage, never thrown to the caller.
    ''' </summary>
    Private Sub ScripClientCircuitInformationThread(ByVal Check As Boolean)
        Try
            ScripClientCircuitInformationErrorMessage = ""
            Dim StrSql As String = ""
            ' The first SELECT yields a single literal row of suffix labels, which sits ahead of
            ' the data rows in the union.
            StrSql = String.Concat(StrSql, "SELECT '0','" & ClientId_Suffix & "','" & ClientCode_Suffix & "','" & ClientName_Suffix & "','")
            StrSql = String.Concat(StrSql, "','','' AS ' '")
            StrSql = String.Concat(StrSql, ",'',''")
            StrSql = String.Concat(StrSql, ",'',''")
            StrSql = String.Concat(StrSql, ",'',''")
            StrSql = String.Concat(StrSql, ",'',''")
            StrSql = String.Concat(StrSql, ",'',''")
            StrSql = String.Concat(StrSql, ",'','',''")
            StrSql = String.Concat(StrSql, ",'" & Investor_MtoM_Suffix & "','',''")
            StrSql = String.Concat(StrSql, ",'" & ClientWiseSpanNSEC_Suffix & "','" & ClientWiseSpanNSEF_Suffix & "'")
            StrSql = String.Concat(StrSql, ",'" & ClientWiseSpanCALTATRA_Suffix & "','" & ClientWiseSpanNCDX_Suffix & "'")
            StrSql = String.Concat(StrSql, ",'" & ClientWiseSpanMCXC_Suffix & "',''")

            StrSql = String.Concat(StrSql, " UNION ALL ")
            StrSql = String.Concat(StrSql, "SELECT DFD.DATA1,DFD.DATA,DFD.DATA2,DFD.TEXT_DATA,DFD.NUM_DATA4,DFD.NUM_DATA5,DFD.NUM_DATA6,DFD.NUM_DATA7,DFD.NUM_DATA8,DFD.NUM_DATA9,DFD.NUM_DATA10, ")
            StrSql = String.Concat(StrSql, "DFD.NUM_DATA11,DFD.NUM_DATA12,DFD.NUM_DATA13,DFD.NUM_DATA14,DFD.NUM_DATA15,DFD.NUM_DATA16,DFD.NUM_DATA17,DFD.NUM_DATA18,DFD.NUM_DATA19,DFD.NUM_DATA26,DFD.NUM_DATA20,'',DFD.NUM_DATA1,DFD.NUM_DATA21,DFD.NUM_DATA22,DFD.NUM_DATA31,DFD.NUM_DATA44, ")
            StrSql = String.Concat(StrSql, "DFD.NUM_DATA2, DFD.NUM_DATA3 ")
            StrSql = String.Concat(StrSql, "FROM TM_CLIENT_MASTER CM,TT_DAILY_FO_DATA DFD , TM_HOLIDAY_MASTER HM ")
            StrSql = String.Concat(StrSql, "WHERE CM.DATA=DFD.DATA ")
            ' The custom format yyyy-MM-dd gives the date as a four-digit year, month and day
            ' joined by dashes, so the comparison does not depend on the culture.
            StrSql = String.Concat(StrSql, "AND DFD.DATE_DATA1 = '", _TransactionDate.ToString("yyyy-MM-dd"), "' ")
            StrSql = String.Concat(StrSql, "AND CM.DATE_DATA3 IS NULL ")
            ' The subquery keeps only the client master row with the latest DATE_DATA1 for each
            ' client.
            StrSql = String.Concat(StrSql, "AND CM.DATE_DATA1 = (SELECT MAX(CM.DATE_DATA1) ")
            StrSql = String.Concat(StrSql, "FROM TM_CLIENT_MASTER CM WHERE CM.DATA = DFD.DATA ")
            StrSql = String.Concat(StrSql, "AND DFD.DATE_DATA1 = '", _TransactionDate.ToString("yyyy-MM-dd"), "' ")
            StrSql = String.Concat(StrSql, AccessToken.Replace("<y1>", "<y2>"))
            StrSql = String.Concat(StrSql, ") AND CM.NUM_DATA1=103 AND CM.DATA18=1 ")
            ' Drops rows whose NUM_DATA11 is empty or ends in .000000.
            StrSql = String.Concat(StrSql, "AND DFD.NUM_DATA11 <> '' ")
            StrSql = String.Concat(StrSql, "AND DFD.NUM_DATA11 NOT like '%.000000' ")
            ' TM_HOLIDAY_MASTER is joined only through this date test, so rows are returned only
            ' when it has an entry for the transaction date.
            StrSql = String.Concat(StrSql, "AND HM.DATE_DATA1 = '", _TransactionDate.ToString("yyyy-MM-dd"), "' ")
            StrSql = String.Concat(StrSql, "AND DFD.DATA2 = 'MtoM' ")
            ' A non-empty ServerAddress is appended verbatim as extra SQL conditions.
            If ServerAddress <> "" Then
                StrSql = String.Concat(StrSql, ServerAddress)
            End If
            StrSql = String.Concat(StrSql, " AND CM.TEXT_DATA2 IN ('Normal','Special','Conf') ")
            ' With Check set, clients whose NUM_DATA34 is filled are excluded.
            If Check Then
                StrSql = String.Concat(StrSql, "AND CM.NUM_DATA34 IS NULL ")
            End If
            Dim QueryErrorMessage As String = String.Empty
            lastResult = GetDataTable(StrSql, LoginId, Password, _DataString, QueryErrorMessage)
            ' Only a message whose first two characters equal SOK counts as success.
            If Mid(QueryErrorMessage, 1, 2) <> SOK Then
                ScripClientCircuitInformationErrorMessage = QueryErrorMessage
                Exit Sub
            End If
        Catch ex As Exception
            ' The message carries the stack trace, and its non-empty value ends the main method's
            ' wait.
            ScripClientCircuitInformationErrorMessage = String.Concat("Connection denied", ex.Message, " Stack Trace: ", ex.StackTrace)
        Finally
        End Try
    End Sub
End Class
