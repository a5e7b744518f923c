Option Strict On
Imports System.Threading

Partial Public NotInheritable Class clsScripWiseSpanComparision
    Inherits SpanCalculate


    ''' <summary>
    ''' Holds the outcome of the last call: emptied on entry, filled when import, a worker or the
    ''' final stage fails, and cleared again just before a successful return, so a caller can test
    ''' it after ScripSpanMarginComparison returns Nothing.
    ''' </summary>
    Public ScripWiseSpanComparisionErrorMessage As String = String.Empty
    ''' <summary>
    ''' Rebuilt only when ReturnDataSetForGui yields a table; it then holds the rows of the nine
    ''' summary tables merged in a fixed order.
    ''' </summary>
    Public ScripSpanComparisonZoom As DataTable
    Dim _loginId As String
    Dim _password As String
    Dim _processedData As String
    Dim _currentDate As Date
    Dim _comparisonDate As Date
    Dim _entireExchange As Boolean
    Dim _exchange As String
    Dim _localOutputDirectory As String
    ''' <summary>
    ''' Reset on every call and checked only after the GUI table is built; a non-empty value makes
    ''' the call return Nothing even though the workers succeeded.
    ''' </summary>
    Dim _pendingErrorMessage As String = String.Empty
    Dim _resultDataSet As DataSet

    Public Function ScripSpanMarginComparison(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal CurrentDate As Date, ByVal ComparisonDate As Date, ByVal EntireExchange As Boolean, ByVal Exchange As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            _loginId = LoginId
            _password = Password
            ' Only the text before the first "|" is put into the queries, while the whole
            ' DataString goes to TryImportRecords; for example "ABC|XYZ" gives "ABC". A string
            ' with no "|" is used whole, and a Nothing DataString throws into the Catch below.
            _processedData = DataString.Split(CChar("|"))(0)
            _currentDate = CurrentDate
            _comparisonDate = ComparisonDate
            _entireExchange = EntireExchange
            _exchange = Exchange
            _localOutputDirectory = LocalOutPutDirectory
            ' Both messages are cleared first because the polling loop stops on any non-empty
            ' message, so one left over from a previous call would end the wait at once.
            ScripWiseSpanComparisionErrorMessage = String.Empty
            _pendingErrorMessage = String.Empty

            ' If the import fails, no query is built and the base class ErrorMessage becomes this
            ' call's error.
            If Not TryImportRecords(_loginId, _password, DataString, _localOutputDirectory, CalledFrom, BranchCode, ComputerName) Then
                ScripWiseSpanComparisionErrorMessage = ErrorMessage
                Return Nothing
            End If

            Dim QryNormal As String = My.Resources.ScripwiseSpanCalculate
            Dim QryComparison As String = String.Empty
            Dim ZoomTable As New DataTable

            'as on current date 
            Dim QryAsOnSpan As String = String.Format(QryNormal, _loginId, _password, _processedData, _currentDate)
            ' For the whole exchange, the same scrip-wise query is run for both dates and joined
            ' with UNION. Otherwise the comparison half comes from the exchange-specific resource,
            ' which takes Exchange as a fifth argument.
            If _entireExchange Then
                'as on comparison date
                QryComparison = String.Format(My.Resources.ScripwiseSpanCalculate, _loginId, _password, _processedData, ComparisonDate)
                QryAsOnSpan = QryAsOnSpan & " UNION " & QryComparison

            Else
                Dim QryExchange As String = My.Resources.ScripwiseSpanExchange
                QryComparison = String.Format(QryExchange, _loginId, _password, _processedData, ComparisonDate, Exchange)
                ' The Exchange text is concatenated straight onto the end of the current-date
                ' query, before the UNION.
                QryAsOnSpan = QryAsOnSpan & Exchange & " UNION " & QryComparison
            End If

            ' Because it comes after the UNION, this ORDER BY sorts the combined rows of both
            ' dates.
            QryAsOnSpan &= vbCrLf & "    ORDER BY Scriptname ,exchange,instType,Symbol	 "

            ' Four worker threads each receive their query as the start argument. Both the
            ' NextSpan thread and the ForwardFourthSpanValue thread get the same current-date FOM
            ' query, and ForwardThirdSpanValue gets the comparison-date query alone.
            Dim StockSearchThread As Thread = New Thread(AddressOf AsOnSpan)
            StockSearchThread.Name = "ThreadAsOnSpan"
            Dim ThreadAsOnSpan = StockSearchThread
            ThreadAsOnSpan.Start(QryAsOnSpan)


            Dim StockSearchThreadComp As Thread = New Thread(AddressOf NextSpan)
            StockSearchThreadComp.Name = "ThreadNextSpan"
            Dim ThreadNextSpan = StockSearchThreadComp
            ThreadNextSpan.Start(String.Format(My.Resources.ScripwiseSpanFom, _loginId, _password, _processedData, CurrentDate))

            Dim StockSearchThreadMtmFomCom As Thread = New Thread(AddressOf ForwardThirdSpanValue)
            StockSearchThreadMtmFomCom.Name = "ThreadFOMCom"
            Dim ThreadFOMCom = StockSearchThreadMtmFomCom
            ThreadFOMCom.Start(QryComparison)

            Dim StockSearchThreadMtmFom As Thread = New Thread(AddressOf ForwardFourthSpanValue)
            StockSearchThreadMtmFom.Name = "ThreadFOM"
            Dim ThreadFOM = StockSearchThreadMtmFom
            ThreadFOM.Start(String.Format(My.Resources.ScripwiseSpanFom, _loginId, _password, _processedData, CurrentDate))

            ' The loop polls every 500 ms and keeps going only while all four threads report
            ' Running or Suspended. It ends as soon as any one thread reports another state or any
            ' error message becomes non-empty.
            While (ThreadAsOnSpan.ThreadState = ThreadState.Running Or ThreadAsOnSpan.ThreadState = ThreadState.Suspended) And (ThreadNextSpan.ThreadState = ThreadState.Running Or ThreadNextSpan.ThreadState = ThreadState.Suspended) And (ThreadFOMCom.ThreadState = ThreadState.Running Or ThreadFOMCom.ThreadState = ThreadState.Suspended) And (ThreadFOM.ThreadState = ThreadState.Running Or ThreadFOM.ThreadState = ThreadState.Suspended)
                If String.Compare(Trim(ScripWiseSpanComparisionErrorMessage), "", True) <> 0 Then
                    Exit While
                End If

                If String.Compare(Trim(SpanErrorMessage), "", True) <> 0 Then
                    Exit While
                End If

                If String.Compare(Trim(PreviousSpanErrorMessage), "", True) <> 0 Then
                    Exit While
                End If

                If String.Compare(Trim(PremiumErrorMessage), "", True) <> 0 Then
                    Exit While
                End If

                If String.Compare(Trim(MtmForSquareOffWErrorMessage), "", True) <> 0 Then
                    Exit While
                End If

                Thread.Sleep(500)
            End While

            ' These Joins wait for every thread to end whichever way the loop exited, so the error
            ' messages and summary tables read below are final.
            ThreadAsOnSpan.Join()
            ThreadFOMCom.Join()
            ThreadFOM.Join()
            ThreadNextSpan.Join()

            ' The four worker messages are appended to this call's message, and any non-empty
            ' result abandons the result table.
            ScripWiseSpanComparisionErrorMessage = String.Concat(ScripWiseSpanComparisionErrorMessage, SpanErrorMessage)
            ScripWiseSpanComparisionErrorMessage = String.Concat(ScripWiseSpanComparisionErrorMessage, PreviousSpanErrorMessage)
            ScripWiseSpanComparisionErrorMessage = String.Concat(ScripWiseSpanComparisionErrorMessage, PremiumErrorMessage)
            ScripWiseSpanComparisionErrorMessage = String.Concat(ScripWiseSpanComparisionErrorMessage, MtmForSquareOffWErrorMessage)
            If String.Compare(Trim(ScripWiseSpanComparisionErrorMessage), "", True) <> 0 Then
                Return Nothing
            End If
            ZoomTable = ReturnDataSetForGui()

            If String.Compare(Trim(_pendingErrorMessage), "", True) <> 0 Then
                ScripWiseSpanComparisionErrorMessage = String.Concat(ScripWiseSpanComparisionErrorMessage, _pendingErrorMessage)
                Return Nothing
            End If

            ' DataTable.Merge adds each summary table's rows, and any columns not yet present, in
            ' the order BSE, NSE, NSEF, MCXD, CALTATRA, NCDX, MCXC, NSEC, then FOM.
            If ZoomTable IsNot Nothing Then
                ScripSpanComparisonZoom = New DataTable
                ScripSpanComparisonZoom.Merge(SummaryWiseSpanBSE) 'BSE
                ScripSpanComparisonZoom.Merge(SummaryWiseSpanNSE) 'NSE
                ScripSpanComparisonZoom.Merge(SummaryWiseSpanNSEF) 'NSEF
                ScripSpanComparisonZoom.Merge(SummaryWiseSpanMCXD) 'MCXD
                ScripSpanComparisonZoom.Merge(SummaryWiseSpanCALTATRA) 'CALTATRA
                ScripSpanComparisonZoom.Merge(SummaryWiseSpanNCDX) 'NCDX
                ScripSpanComparisonZoom.Merge(SummaryWiseSpanMCXC) 'MCXC
                ScripSpanComparisonZoom.Merge(SummaryWiseSpanNSEC) 'NSEC
                ScripSpanComparisonZoom.Merge(SummaryWiseFomtm) 'FOM
            End If
            ScripWiseSpanComparisionErrorMessage = ""

            Return ZoomTable
        Catch ex As Exception
            ' The parts of the message are separated by "<br>" tags, so the text can be shown as
            ' HTML; the caller gets Nothing.
            ScripWiseSpanComparisionErrorMessage = "Stage=ScripWiseSpanCalculate,<br>err=" & ex.ToString & ",<br>StackTrace=" & ex.StackTrace
            Return Nothing
        End Try
    End Function

End Class
