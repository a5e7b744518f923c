' Imports SPAN data for one UID and pivots the SpanSummary and SpanChild rows for one report date
' into one column per exchange type. It then returns the resulting DataTable. The public
' SpanMarginComparison runs a single pivot query for the current date. SpanMarginComparisonZoom
' first checks a file name, then runs the current-date query and a previous-calendar-day query on
' two threads and polls until both stop or an error appears. The zoom reuses the date, output
' directory, caller and computer stored by the last comparison on the same instance, so a
' comparison must run first for those values to be set. Failures travel through string fields
' instead of exceptions: each entry point returns Nothing, or an empty table, and leaves the text
' in an error field.
Imports System.Threading

''' <summary>
''' Worker threads read and write the same instance fields. Overlapping calls on one instance
''' therefore share the dates, the UID, the result tables and the error slots.
''' </summary>
Public NotInheritable Class clsSpanMarginComparison
    Inherits SpanCalculate

    ''' <summary>
    ''' Holds the failure text for the last entry-point call and is emptied on success. Worker
    ''' threads also write to it, and the wait loops poll it to stop waiting early.
    ''' </summary>
    Public SpanMarginComparisonErrorMessage As String = String.Empty
    ''' <summary>
    ''' The public comparison replaces this with a new empty table. The threaded variant fills it by
    ''' merging summary tables.
    ''' </summary>
    Public SpanComparisonZoom As DataTable

    Dim mstrLoginId As String
    Dim mstrPassword As String
    ''' <summary>
    ''' Taken from the caller's data string, not from LoginId. It is the only filter value besides
    ''' the report date in every query here.
    ''' </summary>
    Dim mstrUID As String
    ''' <summary>
    ''' Only the two comparison entry points set this. The zoom workers read it without setting it,
    ''' so they use the date of the last comparison on this instance, or the DateTime default if
    ''' none has run.
    ''' </summary>
    Dim mdtCurrentDate As DateTime
    Dim mdtComparetDate As DateTime
    Dim mstrClientCode As String = String.Empty
    Dim mstrAnalysis As String = String.Empty
    Dim mblnEntireExchange As Boolean
    Dim mstrExchange As String
    ''' <summary>
    ''' Result of the public comparison. The threaded variant returns this same table.
    ''' </summary>
    Dim lastResult As New DataTable
    Dim mstrLocalOutPutDirectory As String
    ' The zoom logs in with the caller and computer of the last comparison on this instance.
    Dim CalledFromRMS As String = String.Empty
    Dim ComputerNameRMS As String = String.Empty
    ''' <summary>
    ''' Filled by the zoom's current-date worker and returned by the zoom.
    ''' </summary>
    Dim mdtSpanDataComparison As New DataTable
    ''' <summary>
    ''' Filled by the zoom's comparison-date worker and read row by row in LoadDateWiseCurrentData.
    ''' </summary>
    Dim mdtSpanDataForDate__9931 As New DataTable
    ''' <summary>
    ''' Error slot for the public comparison's query. The threaded variant reads it without writing
    ''' it.
    ''' </summary>
    Dim mstrErrorMessage_9931 As String = String.Empty
    ''' <summary>
    ''' Error slot for the zoom's current-date worker. It is read only after the zoom's wait loop
    ''' ends.
    ''' </summary>
    Dim mstrErrorMessage_9930 As String = String.Empty
    ''' <summary>
    ''' Receives exception text from the zoom's comparison-date worker. It is read only after the
    ''' wait loop ends.
    ''' </summary>
    Dim mstrErrorMessage_COMP As String = String.Empty

    ''' <summary>
    ''' Imports the records, then runs one pivot query for CurrentDate. It returns the table, or
    ''' Nothing with SpanMarginComparisonErrorMessage set. ComparisonDate, Exchange and the output
    ''' directory are only stored in fields here; this query filters on UID and CurrentDate alone.
    ''' </summary>
    Public Function SpanMarginComparison(ByVal LoginId As String, ByVal Password As String, _
                                         ByVal DataString As String, ByVal CurrentDate As DateTime, _
                                         ByVal ComparisonDate As DateTime, ByVal EntireExchange As Boolean, _
                                         ByVal Exchange As String, ByVal LocalOutPutDirectory As String, _
                                         ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try

            mstrLoginId = LoginId
            mstrPassword = Password
            ' The data string is split on character code 19 and the fifth field becomes the UID. A
            ' string with fewer than five fields throws IndexOutOfRange, which the Catch turns
            ' into Nothing plus a message.
            mstrUID = DataString.Split(Chr(19))(4)
            mdtCurrentDate = CurrentDate
            mdtComparetDate = ComparisonDate
            mblnEntireExchange = EntireExchange

            ' With EntireExchange set, the stored exchange is emptied, whatever Exchange was
            ' passed.
            If mblnEntireExchange Then
                mstrExchange = String.Empty
            Else
                mstrExchange = Exchange
            End If

            mstrLocalOutPutDirectory = LocalOutPutDirectory
            ' Stored so that a later zoom on this instance can repeat the import with the same
            ' caller and computer.
            CalledFromRMS = CalledFrom : ComputerNameRMS = ComputerName

            ' The import must succeed before querying. On failure, the inherited SpanErrorMessage
            ' is copied out, so the caller sees the import's own text.
            If TryImportRecords(mstrLoginId, mstrPassword, DataString, mstrLocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                SpanMarginComparisonErrorMessage = SpanErrorMessage
                Return Nothing
            End If

            Dim strQueryString As String = String.Empty

            ' Grouping by summary Oid, Remarks, Series and dates gives one row per series. Each
            ' Max(Case ...) keeps a value only from rows whose type matches. For example, a group
            ' whose type is NCX and whose child FOMTM is 500 yields FOMTMFONSE 500, with NULL in
            ' the BSX, NCD and CALTATRA columns.
            strQueryString = strQueryString & "SELECT A.Oid, A.Remarks, "
            strQueryString = strQueryString & "A.ReportDate,A.LoadedOn, "
            strQueryString = strQueryString & "B.Series, "
            strQueryString = strQueryString & "Max(Case When A.Type='BSX' then B.FOMTM End) AS FOMTMFOBSE, "
            strQueryString = strQueryString & "Max(Case When A.Type='NCX' then B.FOMTM End) AS FOMTMFONSE, "
            strQueryString = strQueryString & "Max(Case When A.Type='NCD' then B.FOMTM End) AS FOMTMFONSEF, "
            strQueryString = strQueryString & "Max(Case When A.Type='CALTATRA' then B.FOMTM End) AS FOMTMFOMCX, "
            strQueryString = strQueryString & "Max(Case When A.Type='NCX' then B.CMMTM End) AS CMMTMCMNSE, "
            strQueryString = strQueryString & "Max(Case When A.Type='BSX' then B.CMMTM End) AS CMMTMCMBSE, "
            strQueryString = strQueryString & "Max(Case When A.Type='MCD' then B.CMMTM End) AS CMMTMCMCD, "
            ' These columns count only child rows whose Series is the empty string. For a summary
            ' with no child, the left join gives a NULL Series, the comparison is not true, and
            ' the column stays NULL. POLIOOP is POLIO minus NETPREMIUM from the same child row:
            ' 1200 and 200 give 1000.
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='POLIO' And B.Series='' then B.POLIO-B.NETPREMIUM End) AS POLIOOP, "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='NETPREMIUM' And B.Series='' then B.NETPREMIUM End) AS NETPREMIUM,  "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='POLIO' And B.Series='' then B.POLIO End) AS POLIO,  "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='LONGOPTIONVALUE' And B.Series='' then B.LONGOPTIONVALUE End) AS LONGOPTIONVALUE,  "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='SHORTOPTIONVALUE' And B.Series='' then B.SHORTOPTIONVALUE End) AS SHORTOPTIONVALUE,  "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='IMARGIN' And B.Series='' then B.TOTALMARGIN End) AS TOTALMARGIN  "
            ' The left join keeps summaries that have no SpanChild rows, giving one row whose
            ' child columns are all NULL.
            strQueryString = strQueryString & "From SpanSummary A Left Join SpanChild B On A.oid= B.speardref  "
            ' The UID is the only caller-supplied text in the statement, so it is escaped by
            ' doubling its quotes.
            strQueryString = strQueryString & "Where  A.UID='" & SqlLiteral(mstrUID) & "' AND  "
            ' The invariant culture keeps '/' as the date separator, so the literal sent does not
            ' depend on the thread culture.
            strQueryString = strQueryString & "reportdate='" & mdtCurrentDate.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "' "
            strQueryString = strQueryString & "GROUP BY A.Oid, A.Remarks, B.Series, A.ReportDate,A.LoadedOn  "

            ' Cleared before the call so that a message left by an earlier comparison does not
            ' fail this one.
            mstrErrorMessage_9931 = String.Empty
            lastResult = UploadSpanMarginComparison(strQueryString, mstrLoginId, mstrPassword, mstrUID, mstrErrorMessage_9931)

            ' The query reports failure only through this string. A non-empty value discards the
            ' returned table.
            If mstrErrorMessage_9931 <> "" Then
                SpanMarginComparisonErrorMessage = mstrErrorMessage_9931
                Return Nothing
            End If

            SpanMarginComparisonErrorMessage = String.Empty
            SpanComparisonZoom = New DataTable
            Return lastResult

        Catch ex As Exception

            ' Both the VB Err description and the exception message are recorded, separated by a
            ' carriage return.
            SpanMarginComparisonErrorMessage = "Function SpanMarginComparison " & Err.Description & vbCr & ex.Message
            Return Nothing

        End Try
    End Function

    ''' <summary>
    ''' Builds four queries and hands them to four inherited workers on separate threads. It waits
    ''' for the workers, then assembles SpanComparisonZoom from the inherited summary tables. The
    ''' table it returns is lastResult, which only the public comparison assigns.
    ''' </summary>
    Private Function SpanMarginComparisonThreaded(ByVal LoginId As String, ByVal Password As String, _
                                                  ByVal DataString As String, ByVal CurrentDate As DateTime, _
                                                  ByVal ComparisonDate As DateTime, ByVal EntireExchange As Boolean, _
                                                  ByVal Exchange As String, ByVal LocalOutPutDirectory As String, _
                                                  ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try

            mstrLoginId = LoginId
            mstrPassword = Password
            mstrUID = DataString.Split(Chr(19))(4)
            mdtCurrentDate = CurrentDate
            mdtComparetDate = ComparisonDate
            mblnEntireExchange = EntireExchange

            If mblnEntireExchange Then
                mstrExchange = String.Empty
            Else
                mstrExchange = Exchange
            End If

            mstrLocalOutPutDirectory = LocalOutPutDirectory
            CalledFromRMS = CalledFrom : ComputerNameRMS = ComputerName

            If TryImportRecords(mstrLoginId, mstrPassword, DataString, mstrLocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                SpanMarginComparisonErrorMessage = SpanErrorMessage
                Return Nothing
            End If

            Dim strQueryString As String = String.Empty

            strQueryString = strQueryString & "SELECT A.Oid, A.Remarks, "
            strQueryString = strQueryString & "A.ReportDate,A.LoadedOn, "
            strQueryString = strQueryString & "B.Series, "
            strQueryString = strQueryString & "Max(Case When A.Type='BSX' then B.FOMTM End) AS FOMTMFOBSE, "
            strQueryString = strQueryString & "Max(Case When A.Type='NCX' then B.FOMTM End) AS FOMTMFONSE, "
            strQueryString = strQueryString & "Max(Case When A.Type='NCD' then B.FOMTM End) AS FOMTMFONSEF, "
            strQueryString = strQueryString & "Max(Case When A.Type='CALTATRA' then B.FOMTM End) AS FOMTMFOMCX, "
            strQueryString = strQueryString & "Max(Case When A.Type='NCX' then B.CMMTM End) AS CMMTMCMNSE, "
            strQueryString = strQueryString & "Max(Case When A.Type='BSX' then B.CMMTM End) AS CMMTMCMBSE, "
            strQueryString = strQueryString & "Max(Case When A.Type='MCD' then B.CMMTM End) AS CMMTMCMCD, "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='POLIO' And B.Series='' then B.POLIO-B.NETPREMIUM End) AS POLIOOP, "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='NETPREMIUM' And B.Series='' then B.NETPREMIUM End) AS NETPREMIUM,  "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='POLIO' And B.Series='' then B.POLIO End) AS POLIO,  "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='LONGOPTIONVALUE' And B.Series='' then B.LONGOPTIONVALUE End) AS LONGOPTIONVALUE,  "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='SHORTOPTIONVALUE' And B.Series='' then B.SHORTOPTIONVALUE End) AS SHORTOPTIONVALUE,  "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='IMARGIN' And B.Series='' then B.TOTALMARGIN End) AS TOTALMARGIN  "
            strQueryString = strQueryString & "From SpanSummary A Left Join SpanChild B On A.oid= B.SPEARDREF  "
            strQueryString = strQueryString & "Where  A.UID='" & SqlLiteral(mstrUID) & "' AND  "
            ' Without a culture argument, '/' in the format is replaced by the current culture's
            ' date separator. The literal sent can therefore change with the thread culture,
            ' unlike the public comparison.
            strQueryString = strQueryString & "reportdate='" & mdtCurrentDate.ToString("MM/dd/yyyy") & "' "
            strQueryString = strQueryString & "GROUP BY A.Oid, A.Remarks, B.Series, A.ReportDate,A.LoadedOn  "

            Dim strSpanQueryStringDateThread As String = String.Empty
            Dim strSpanQueryStringComparisonThread As String = String.Empty

            ' Same pivot as strQueryString, except that POLIO here has no Series filter. POLIO
            ' then takes the maximum over all child rows of a POLIO summary, not only those with
            ' an empty Series.
            strSpanQueryStringDateThread = "SELECT A.Oid, A.Remarks, " & _
            "A.ReportDate,A.LoadedOn, " & _
            "B.Series," & _
            "Max(Case When A.Type='BSX' then B.FOMTM End) AS FOMTMFOBSE," & _
            "Max(Case When A.Type='NCX' then B.FOMTM End) AS FOMTMFONSE," & _
            "Max(Case When A.Type='NCD' then B.FOMTM End) AS FOMTMFONSEF," & _
            "Max(Case When A.Type='CALTATRA' then B.FOMTM End) AS FOMTMFOMCX," & _
            "Max(Case When A.Type='NCX' then B.CMMTM End) AS CMMTMCMNSE," & _
            "Max(Case When A.Type='BSX' then B.CMMTM End) AS CMMTMCMBSE," & _
            "Max(Case When A.Type='MCD' then B.CMMTM End) AS CMMTMCMCD," & _
            "Max(Case When Trim(A.Type)='POLIO' And B.Series=''  then B.POLIO-B.NETPREMIUM End) AS POLIOOP, " & _
            "Max(Case When Trim(A.Type)='NETPREMIUM' And B.Series=''  then B.NETPREMIUM End) AS NETPREMIUM, " & _
            "Max(Case When Trim(A.Type)='POLIO'  then B.POLIO End) AS POLIO,  " & _
            "Max(Case When Trim(A.Type)='LONGOPTIONVALUE' And B.Series=''  then B.LONGOPTIONVALUE End) AS LONGOPTIONVALUE,  " & _
            "Max(Case When Trim(A.Type)='SHORTOPTIONVALUE' And B.Series=''  then B.SHORTOPTIONVALUE End) AS SHORTOPTIONVALUE,  " & _
            "Max(Case When Trim(A.Type)='IMARGIN' AND B.Series=''  then B.TOTALMARGIN End) AS TOTALMARGIN " & _
            "From SpanSummary A Left Join SpanChild B On A.oid= B.SPEARDREF " & _
            "Where A.UID='" & SqlLiteral(mstrUID) & "' AND " & _
            "reportdate='" & mdtCurrentDate.ToString("MM/dd/yyyy") & "' " & _
            "GROUP BY A.Oid, A.Remarks, B.Series, A.ReportDate,A.LoadedOn "

            ' Identical to the current-date thread query except that the report date is
            ' mdtComparetDate, the caller's ComparisonDate.
            strSpanQueryStringComparisonThread = "SELECT A.Oid, A.Remarks, " & _
            "A.ReportDate,A.LoadedOn, " & _
            "B.Series," & _
            "Max(Case When A.Type='BSX' then B.FOMTM End) AS FOMTMFOBSE," & _
            "Max(Case When A.Type='NCX' then B.FOMTM End) AS FOMTMFONSE," & _
            "Max(Case When A.Type='NCD' then B.FOMTM End) AS FOMTMFONSEF," & _
            "Max(Case When A.Type='CALTATRA' then B.FOMTM End) AS FOMTMFOMCX," & _
            "Max(Case When A.Type='NCX' then B.CMMTM End) AS CMMTMCMNSE," & _
            "Max(Case When A.Type='BSX' then B.CMMTM End) AS CMMTMCMBSE," & _
            "Max(Case When A.Type='MCD' then B.CMMTM End) AS CMMTMCMCD," & _
            "Max(Case When Trim(A.Type)='POLIO' And B.Series=''  then B.POLIO-B.NETPREMIUM End) AS POLIOOP, " & _
            "Max(Case When Trim(A.Type)='NETPREMIUM' And B.Series=''  then B.NETPREMIUM End) AS NETPREMIUM, " & _
            "Max(Case When Trim(A.Type)='POLIO'  then B.POLIO End) AS POLIO,  " & _
            "Max(Case When Trim(A.Type)='LONGOPTIONVALUE' And B.Series=''  then B.LONGOPTIONVALUE End) AS LONGOPTIONVALUE,  " & _
            "Max(Case When Trim(A.Type)='SHORTOPTIONVALUE' And B.Series=''  then B.SHORTOPTIONVALUE End) AS SHORTOPTIONVALUE,  " & _
            "Max(Case When Trim(A.Type)='IMARGIN' AND B.Series=''  then B.TOTALMARGIN End) AS TOTALMARGIN " & _
            "From SpanSummary A Left Join SpanChild B On A.oid= B.speardref " & _
            "Where A.UID='" & SqlLiteral(mstrUID) & "' AND " & _
            "reportdate='" & mdtComparetDate.ToString("MM/dd/yyyy") & "' " & _
            "GROUP BY A.Oid, A.Remarks, B.Series, A.ReportDate,A.LoadedOn "

            Dim thrMtmForSquareOffThread As Thread
            Dim thrPreviousSpanThread As Thread
            Dim thrPremiumThread As Thread
            Dim thrSpanThread As Thread

            ' Each thread gets its query as the Start argument. Square-off MTM uses the
            ' current-date query, previous span uses the comparison-date query, and premium and
            ' span both use strQueryString.
            thrMtmForSquareOffThread = New Thread(AddressOf CalculateMtmForSquareOff)
            thrMtmForSquareOffThread.Start(strSpanQueryStringDateThread)

            thrPreviousSpanThread = New Thread(AddressOf CalculatePreviousSpan)
            thrPreviousSpanThread.Start(strSpanQueryStringComparisonThread)

            thrPremiumThread = New Thread(AddressOf BuildPremiumTable)
            thrPremiumThread.Start(strQueryString)

            thrSpanThread = New Thread(AddressOf BuildSpanReport)
            thrSpanThread.Start(strQueryString)

            ' The loop ends when all four threads are Stopped or Aborted, or earlier as soon as
            ' any of the five error strings becomes non-empty. It checks every 100 ms, so with
            ' workers taking 2 s and 5 s and no errors, it ends after about 5 s.
            Do Until (thrMtmForSquareOffThread.ThreadState = Threading.ThreadState.Stopped Or thrMtmForSquareOffThread.ThreadState = Threading.ThreadState.Aborted) And _
                     (thrSpanThread.ThreadState = Threading.ThreadState.Stopped Or thrSpanThread.ThreadState = Threading.ThreadState.Aborted) And _
                     (thrPreviousSpanThread.ThreadState = Threading.ThreadState.Stopped Or thrPreviousSpanThread.ThreadState = Threading.ThreadState.Aborted) And _
                     (thrPremiumThread.ThreadState = Threading.ThreadState.Stopped Or thrPremiumThread.ThreadState = Threading.ThreadState.Aborted)

                If SpanMarginComparisonErrorMessage <> "" Then
                    Exit Do
                End If

                If SpanErrorMessage <> "" Then
                    Exit Do
                End If

                If PreviousSpanErrorMessage <> "" Then
                    Exit Do
                End If

                If PremiumErrorMessage <> "" Then
                    Exit Do
                End If

                If MtmForSquareOffWErrorMessage <> "" Then
                    Exit Do
                End If

                Threading.Thread.Sleep(100)

            Loop

            ' Abort is called on all four threads, including after an early exit when some are
            ' still running. Their partial results are then not used because an error is already
            ' set.
            thrMtmForSquareOffThread.Abort()
            thrPreviousSpanThread.Abort()
            thrPremiumThread.Abort()
            thrSpanThread.Abort()

            ' The five messages are joined with no separator. Any non-empty part makes the result
            ' non-empty: "x" and "y" become "xy".
            SpanMarginComparisonErrorMessage = SpanMarginComparisonErrorMessage & SpanErrorMessage & PreviousSpanErrorMessage & PremiumErrorMessage & MtmForSquareOffWErrorMessage

            If SpanMarginComparisonErrorMessage <> "" Then
                Return Nothing
            End If

            ' Only the public comparison writes mstrErrorMessage_9931, so this check reflects that
            ' earlier call.
            If mstrErrorMessage_9931 <> "" Then
                SpanMarginComparisonErrorMessage = SpanMarginComparisonErrorMessage & mstrErrorMessage_9931
                Return Nothing
            End If

            ' lastResult is Nothing only after a failed public comparison, or when the query
            ' returns Nothing. The zoom table is rebuilt only when a result exists.
            If lastResult Is Nothing = False Then

                ' Merging into a new empty table adds the columns of each source as it is merged,
                ' so the schema is the union of all nine tables.
                SpanComparisonZoom = New DataTable

                SpanComparisonZoom.Merge(SummaryWiseSpanBSE)
                SpanComparisonZoom.Merge(SummaryWiseSpanNSE)
                SpanComparisonZoom.Merge(SummaryWiseSpanNSEF)
                SpanComparisonZoom.Merge(SummaryWiseSpanCALTATRA)
                SpanComparisonZoom.Merge(SummaryWiseSpanNCDX)
                SpanComparisonZoom.Merge(SummaryWiseSpanMCXC)
                SpanComparisonZoom.Merge(SummaryWiseSpanNSEC)
                SpanComparisonZoom.Merge(SummaryWiseSpanMCXD)
                SpanComparisonZoom.Merge(SummaryWiseFomtm)

            End If

            ' Cleared only after every check passed, so callers can test this string instead of
            ' the return value.
            SpanMarginComparisonErrorMessage = String.Empty
            Return lastResult

        Catch ex As Exception

            SpanMarginComparisonErrorMessage = "Error in SpanMarginComparison Function in VB file " & Err.Description & vbCr & ex.Message
            Return Nothing

        End Try
    End Function


    ''' <summary>
    ''' Builds a query string for the current date, then appends one literal SELECT ... FROM DUAL
    ''' per row of the comparison-date table, joined with UNION. Each literal row lists the
    ''' comparison row's dates and pivot values.
    ''' </summary>
    Private Sub LoadDateWiseCurrentData()
        Try

            Dim strQueryString = String.Empty
            Dim i As Integer


            ' The base SELECT is the current-date pivot, with POLIO unfiltered by Series. Each
            ' following UNION part must supply the same number of columns in the same order for
            ' the statement to be valid.
            strQueryString = strQueryString & "SELECT A.Oid, A.Remarks, " & _
            "A.ReportDate,A.LoadedOn, " & _
            "B.Series," & _
            "Max(Case When A.Type='BSX' then B.FOMTM End) AS FOMTMFOBSE," & _
            "Max(Case When A.Type='NCX' then B.FOMTM End) AS FOMTMFONSE," & _
            "Max(Case When A.Type='NCD' then B.FOMTM End) AS FOMTMFONSEF," & _
            "Max(Case When A.Type='CALTATRA' then B.FOMTM End) AS FOMTMFOMCX," & _
            "Max(Case When A.Type='NCX' then B.CMMTM End) AS CMMTMCMNSE," & _
            "Max(Case When A.Type='BSX' then B.CMMTM End) AS CMMTMCMBSE," & _
            "Max(Case When A.Type='MCD' then B.CMMTM End) AS CMMTMCMCD," & _
            "Max(Case When Trim(A.Type)='POLIO' And B.Series=''  then B.POLIO-B.NETPREMIUM End) AS POLIOOP, " & _
            "Max(Case When Trim(A.Type)='NETPREMIUM' And B.Series=''  then B.NETPREMIUM End) AS NETPREMIUM, " & _
            "Max(Case When Trim(A.Type)='POLIO' then B.POLIO End) AS POLIO,  " & _
            "Max(Case When Trim(A.Type)='LONGOPTIONVALUE' And B.Series=''  then B.LONGOPTIONVALUE End) AS LONGOPTIONVALUE,  " & _
            "Max(Case When Trim(A.Type)='SHORTOPTIONVALUE' And B.Series=''  then B.SHORTOPTIONVALUE End) AS SHORTOPTIONVALUE,  " & _
            "Max(Case When Trim(A.Type)='IMARGIN' AND B.Series=''  then B.TOTALMARGIN End) AS TOTALMARGIN " & _
            "From SpanSummary A Left Join SpanChild B On A.oid= B.speardref " & _
            "Where A.UID='" & SqlLiteral(mstrUID) & "' AND " & _
            "reportdate='" & mdtCurrentDate.ToString("MM/dd/yyyy") & "' " & _
            "GROUP BY A.Oid, A.Remarks, B.Series, A.ReportDate,A.LoadedOn "

            ' With two comparison rows, the text becomes the base SELECT, then UNION row one, then
            ' UNION row two. With none, the text is the base SELECT alone.
            For i = 0 To mdtSpanDataForDate__9931.Rows.Count - 1
                With mdtSpanDataForDate__9931

                    ' The string already holds the base SELECT before the loop, so every row is
                    ' preceded by UNION.
                    If strQueryString <> "" Then strQueryString = strQueryString & " UNION "
                    strQueryString = strQueryString & "SELECT " & _
                    "TO_DATE('" & .Rows(i).Item("ReportDate").ToString("dd-MMM-yyyy") & "', 'DD-MON-YYYY')ReportDate, " & _
                    "TO_DATE('" & .Rows(i).Item("LoadedOn").ToString("dd-MMM-yyyy") & "', 'DD-MON-YYYY') LoadedOn, " & _
                    "'" & .Rows(i).Item("Series").ToString & "' Series," & _
                    "'" & .Rows(i).Item("FOMTMFOBSE").ToString & "' FOMTMFOBSE, " & _
                    "'" & .Rows(i).Item("FOMTMFONSE").ToString & "' FOMTMFONSE, " & _
                    "'" & .Rows(i).Item("FOMTMFONSEF").ToString & "' FOMTMFONSEF, " & _
                    "'" & .Rows(i).Item("FOMTMFOMCX").ToString & "' FOMTMFOMCX, " & _
                    "'" & .Rows(i).Item("CMMTMCMNSE").ToString & "' CMMTMCMNSE, " & _
                    "'" & .Rows(i).Item("CMMTMCMBSE").ToString & "' CMMTMCMBSE, " & _
                    "'" & .Rows(i).Item("CMMTMCMCD").ToString & "' CMMTMCMCD, " & _
                    "'" & .Rows(i).Item("POLIOOP").ToString & "' POLIOOP, " & _
                    "'" & .Rows(i).Item("NETPREMIUM").ToString & "' NETPREMIUM, " & _
                    "'" & .Rows(i).Item("POLIO").ToString & "' POLIO, " & _
                    "'" & .Rows(i).Item("LONGOPTIONVALUE").ToString & "' LONGOPTIONVALUE, " & _
                    "'" & .Rows(i).Item("SHORTOPTIONVALUE").ToString & "' SHORTOPTIONVALUE, " & _
                    "'" & .Rows(i).Item("TOTALMARGIN").ToString & "' TOTALMARGIN     From DUAL"

                End With
            Next

        Catch ex As Exception
            ' The zoom calls this before combining its errors, so any failure here is part of the
            ' message the zoom returns.
            SpanMarginComparisonErrorMessage = "Error in LoadDateWiseCurrentData in VB File " & ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Requires a Method value built from the client code. It imports the records, runs the
    ''' current-date and previous-day pivots in parallel, and returns the current-date table.
    ''' ErrorMessage is passed ByRef and is empty on success.
    ''' </summary>
    Public Function SpanMarginComparisonZoom(ByVal LoginId As String, ByVal Password As String, _
                                         ByVal DataString As String, ByVal ClientCode As String, _
                                         ByVal Method As String, ByVal EntireExchange As Boolean, _
                                         ByVal Exchange As String, ByRef ErrorMessage As String) As DataTable
        ' Validation and import failures return this empty table. A worker error or an exception
        ' returns Nothing.
        Dim dtSpanMarginComparison As New DataTable

        Try

            ' For ClientCode C01 the only accepted Method is RakshakC01.vb. Any other value
            ' returns the empty table with this message, before any field is touched.
            If Method <> "Rakshak" + ClientCode + ".vb" Then ErrorMessage = "VB file name is Incorrect.Please Check" : Return dtSpanMarginComparison

            mstrLoginId = LoginId
            mstrPassword = Password
            ' The same character code 19 split as the public comparison, so a short data string
            ' throws into the Catch here as well.
            mstrUID = DataString.Split(Chr(19))(4)
            mstrClientCode = ClientCode
            mblnEntireExchange = EntireExchange

            If mblnEntireExchange Then
                mstrExchange = String.Empty
            Else
                mstrExchange = Exchange
            End If

            ' The output directory, caller and computer come from the last public comparison on
            ' this instance. They are empty, or the directory is Nothing, when none has run. The
            ' branch code is always empty here.
            If TryImportRecords(mstrLoginId, mstrPassword, DataString, mstrLocalOutPutDirectory, CalledFromRMS, "", ComputerNameRMS) = False Then
                ErrorMessage = SpanErrorMessage
                Return dtSpanMarginComparison
            End If

            Dim threadSpanMarginComparison As Thread
            Dim threadSpanMarginComparisonComparisonDate As Thread

            ' Thread needs a delegate with no parameters, so AddressOf binds to the parameterless
            ' SpanMarginComparison Sub, not to the public function of the same name.
            threadSpanMarginComparison = New Thread(AddressOf SpanMarginComparison)
            threadSpanMarginComparisonComparisonDate = New Thread(AddressOf SpanMarginComparisonComparisonDate)

            ' All error slots are cleared before the workers start. Otherwise a leftover message
            ' would end the wait loop at once and be reported as this call's failure.
            SpanMarginComparisonErrorMessage = String.Empty
            SpanErrorMessage = String.Empty
            mstrErrorMessage_9930 = String.Empty
            mstrErrorMessage_COMP = String.Empty

            threadSpanMarginComparison.Start()
            threadSpanMarginComparisonComparisonDate.Start()

            ' The loop stops early only on SpanMarginComparisonErrorMessage or SpanErrorMessage. A
            ' failure recorded in mstrErrorMessage_9930 or mstrErrorMessage_COMP is noticed only
            ' after both threads stop.
            Do Until (threadSpanMarginComparison.ThreadState = Threading.ThreadState.Stopped Or threadSpanMarginComparison.ThreadState = Threading.ThreadState.Aborted) And _
                     (threadSpanMarginComparisonComparisonDate.ThreadState = Threading.ThreadState.Stopped Or threadSpanMarginComparisonComparisonDate.ThreadState = Threading.ThreadState.Aborted)

                If SpanMarginComparisonErrorMessage <> "" Then
                    Exit Do
                End If

                If SpanErrorMessage <> "" Then
                    Exit Do
                End If

                Threading.Thread.Sleep(100)

            Loop

            ' Both threads are aborted whether they finished or the loop left early on an error.
            threadSpanMarginComparison.Abort()
            threadSpanMarginComparisonComparisonDate.Abort()

            ' This runs after the wait, so it reads whatever comparison-date table the worker
            ' left.
            LoadDateWiseCurrentData()

            ' Any worker, import or LoadDateWiseCurrentData message makes the result Nothing. In
            ' that case the caller receives the joined text rather than the empty table that the
            ' validation and import paths return.
            SpanMarginComparisonErrorMessage = SpanMarginComparisonErrorMessage & SpanErrorMessage & mstrErrorMessage_9930 & mstrErrorMessage_COMP

            If SpanMarginComparisonErrorMessage <> "" Then
                ErrorMessage = SpanMarginComparisonErrorMessage
                Return Nothing
            End If

            SpanMarginComparisonErrorMessage = String.Empty

            ErrorMessage = String.Empty

            ' Only the current-date table is returned. The comparison-date rows stay in
            ' mdtSpanDataForDate__9931.
            Return mdtSpanDataComparison

        Catch ex As Exception

            ErrorMessage = "Function SpanMarginComparison " & Err.Description & vbCr & ex.Message
            SpanMarginComparisonErrorMessage = "Function SpanMarginComparison " & Err.Description & vbCr & ex.Message
            Return Nothing

        End Try
    End Function

    ''' <summary>
    ''' Worker for the zoom's current date. Unlike the other pivots, this query has no FOMTMFONSEF
    ''' or CMMTMCMCD columns, so its table has two fewer columns than the comparison-date table.
    ''' </summary>
    Private Sub SpanMarginComparison()
        Try

            Dim strQueryString As String = String.Empty

            strQueryString = strQueryString & "SELECT A.Oid, A.Remarks, "
            strQueryString = strQueryString & "A.ReportDate,A.LoadedOn, "
            strQueryString = strQueryString & "B.Series, "
            strQueryString = strQueryString & "Max(Case When A.Type='BSX' then B.FOMTM End) AS FOMTMFOBSE, "
            strQueryString = strQueryString & "Max(Case When A.Type='NCX' then B.FOMTM End) AS FOMTMFONSE, "
            strQueryString = strQueryString & "Max(Case When A.Type='CALTATRA' then B.FOMTM End) AS FOMTMFOMCX, "
            strQueryString = strQueryString & "Max(Case When A.Type='NCX' then B.CMMTM End) AS CMMTMCMNSE, "
            strQueryString = strQueryString & "Max(Case When A.Type='BSX' then B.CMMTM End) AS CMMTMCMBSE, "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='POLIO' And B.Series='' then B.POLIO-B.NETPREMIUM End) AS POLIOOP, "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='NETPREMIUM' And B.Series='' then B.NETPREMIUM End) AS NETPREMIUM,  "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='POLIO' And B.Series='' then B.POLIO End) AS POLIO,  "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='LONGOPTIONVALUE' And B.Series='' then B.LONGOPTIONVALUE End) AS LONGOPTIONVALUE,  "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='SHORTOPTIONVALUE' And B.Series='' then B.SHORTOPTIONVALUE End) AS SHORTOPTIONVALUE,  "
            strQueryString = strQueryString & "Max(Case When Trim(A.Type)='IMARGIN' And B.Series='' then B.TOTALMARGIN End) AS TOTALMARGIN  "
            strQueryString = strQueryString & "From SpanSummary A Left Join SpanChild B On A.oid= B.SPEARDREF  "
            strQueryString = strQueryString & "Where  A.UID='" & SqlLiteral(mstrUID) & "' AND  "
            strQueryString = strQueryString & "reportdate='" & mdtCurrentDate.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "' "
            strQueryString = strQueryString & "GROUP BY A.Oid, A.Remarks, B.Series, A.ReportDate,A.LoadedOn  "

            ' The error slot here is mstrErrorMessage_9930, which SpanMarginComparisonZoom checks
            ' after the wait.
            mdtSpanDataComparison = UploadSpanMarginComparison(strQueryString, mstrLoginId, mstrPassword, mstrUID, mstrErrorMessage_9930)

        Catch wx As Exception
            ' An exception here sets the shared message, which the zoom's wait loop watches, so
            ' waiting stops early.
            SpanMarginComparisonErrorMessage = "Error in SpanMarginComparison in VB File " & wx.Message
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Worker for the zoom's comparison date. It recomputes the comparison date from mdtCurrentDate
    ''' and stores its rows in mdtSpanDataForDate__9931.
    ''' </summary>
    Private Sub SpanMarginComparisonComparisonDate()
        Try
            Dim strQueryStringCompDate As String = String.Empty

            ' Always the previous calendar day, replacing any ComparisonDate stored by the
            ' comparison entry points. A Monday current date gives the Sunday before, not a
            ' previous trading day.
            mdtComparetDate = mdtCurrentDate.AddDays(-1)
            strQueryStringCompDate = strQueryStringCompDate & "SELECT A.Oid, A.Remarks, "
            strQueryStringCompDate = strQueryStringCompDate & "A.ReportDate,A.LoadedOn, "
            strQueryStringCompDate = strQueryStringCompDate & "B.Series, "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When A.Type='BSX' then B.FOMTM End) AS FOMTMFOBSE, "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When A.Type='NCX' then B.FOMTM End) AS FOMTMFONSE, "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When A.Type='NCD' then B.FOMTM End) AS FOMTMFONSEF, "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When A.Type='CALTATRA' then B.FOMTM End) AS FOMTMFOMCX, "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When A.Type='NCX' then B.CMMTM End) AS CMMTMCMNSE, "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When A.Type='BSX' then B.CMMTM End) AS CMMTMCMBSE, "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When A.Type='MCD' then B.CMMTM End) AS CMMTMCMCD, "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When Trim(A.Type)='POLIO' And B.Series=''  then B.POLIO-B.NETPREMIUM End) AS POLIOOP, "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When Trim(A.Type)='NETPREMIUM' And B.Series=''  then B.NETPREMIUM End) AS NETPREMIUM, "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When Trim(A.Type)='POLIO' then B.POLIO End) AS POLIO,  "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When Trim(A.Type)='LONGOPTIONVALUE' And B.Series=''  then B.LONGOPTIONVALUE End) AS LONGOPTIONVALUE,  "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When Trim(A.Type)='SHORTOPTIONVALUE' And B.Series=''  then B.SHORTOPTIONVALUE End) AS SHORTOPTIONVALUE,  "
            strQueryStringCompDate = strQueryStringCompDate & "Max(Case When Trim(A.Type)='IMARGIN' AND B.Series=''  then B.TOTALMARGIN End) AS TOTALMARGIN "
            strQueryStringCompDate = strQueryStringCompDate & "From SpanSummary A Left Join SpanChild B On A.oid= B.SPEARDREF "
            strQueryStringCompDate = strQueryStringCompDate & "Where A.UID='" & SqlLiteral(mstrUID) & "' AND "
            strQueryStringCompDate = strQueryStringCompDate & "reportdate='" & mdtComparetDate.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "' "
            strQueryStringCompDate = strQueryStringCompDate & "GROUP BY A.Oid, A.Remarks, B.Series, A.ReportDate,A.LoadedOn "

            ' The error slot here is the inherited SpanErrorMessage. A query failure therefore
            ' ends the zoom's wait loop early, as import failures do.
            mdtSpanDataForDate__9931 = UploadSpanMarginComparison(strQueryStringCompDate, mstrLoginId, mstrPassword, mstrUID, SpanErrorMessage)

        Catch ex As Exception
            ' Exception text goes to mstrErrorMessage_COMP, which the wait loop does not watch. It
            ' reaches the caller only once both threads have stopped.
            mstrErrorMessage_COMP = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value stays inside one SQL string literal: a'b becomes
    ''' a''b. Nothing becomes the empty string, which gives the literal ''.
    ''' </summary>
    Private Shared Function SqlLiteral(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        Return value.Replace("'", "''")
    End Function

End Class
