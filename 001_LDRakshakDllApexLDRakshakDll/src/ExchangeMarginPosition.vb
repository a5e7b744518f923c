''' <summary>
''' Works out a client's exchange margin position by running three worker threads that each query
''' the SPAN component through CallSpanCom and leave their result tables and error text in shared
''' fields. GetPositionTable fills those fields from its arguments, imports records through the
''' SpanCalculate base, and starts the workers. It then polls once a second until every worker has
''' stopped or is waiting, or any watched error text is set, and aborts them. Errors are checked in
''' a fixed order. On success, columns 1 to 3 of row 0 in the BSE worker's table (lastResult) are
''' overwritten with totals from the other two tables.
''' </summary>
Public NotInheritable Class ExchangeMarginPosition
    Inherits SpanCalculate

    ''' <summary>
    ''' Cleared at the start of each call and set to "SUCCESS" on success or to the accumulated
    ''' error text on failure. The BSE worker also writes to it directly.
    ''' </summary>
    Public ExchangeMarginPositionErrorMessage As String = String.Empty
    ''' <summary>
    ''' These four fields copy GetPositionTable's arguments so that the parameterless thread
    ''' procedures can read them.
    ''' </summary>
    Dim iLoginId As String
    Dim iPassword As String
    Dim iUCC As String
    Dim iTransactionDate As Date
    ''' <summary>
    ''' The BSE worker replaces this with its merged table, and GetPositionTable then writes the
    ''' three totals into row 0.
    ''' </summary>
    Dim lastResult As New DataTable
    Dim iOutPutDirectory As String
    ''' <summary>
    ''' Error text from GetNSEFOMgnPosition. A non-empty value ends the polling loop early.
    ''' </summary>
    Dim iFOExchangeMgnPosErr As String = String.Empty
    ''' <summary>
    ''' Error text from GetNSEMgnPosition. It does not end the polling loop and is only checked
    ''' after the loop.
    ''' </summary>
    Dim iExchMgnPosErr As String = String.Empty
    ''' <summary>
    ''' Filled by GetNSEFOMgnPosition and summed over its Add_Tot_Margin column.
    ''' </summary>
    Dim iReturnFOExchMgnPosTbl As New DataTable
    ''' <summary>
    ''' Filled by GetNSEMgnPosition, which supplies Init_Margin and Exposure_Margin from row 0.
    ''' </summary>
    Dim iReturnExchMgnPosTbl As New DataTable


    ''' <summary>
    ''' Returns lastResult with the three margin totals, or Nothing on any failure, with the reason
    ''' left in ExchangeMarginPositionErrorMessage.
    ''' </summary>
    Public Function GetPositionTable(ByVal LoginId As String, ByVal Password As String, _
                                     ByVal DataString As String, ByVal TransactionDate As Date, _
                                     ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, _
                                     ByVal BranchCode As String, ByVal Exchange As String, ByVal ComputerName As String) As DataTable

        Try
            'Return exchange Margin postion

            iLoginId = LoginId
            iPassword = Password
            ' The data string is split on null characters and field 36 is decrypted as the client
            ' code. With fewer than 37 fields the index throws, and the Catch reports it.
            iUCC = Decrypt(DataString.Split(vbNullChar)(36))
            iTransactionDate = TransactionDate
            iOutPutDirectory = LocalOutPutDirectory
            ' These are reset before any thread starts, so text left over from an earlier call
            ' cannot end the loop or fail this one.
            ExchangeMarginPositionErrorMessage = String.Empty
            iFOExchangeMgnPosErr = String.Empty
            iExchMgnPosErr = String.Empty

            ' When the import fails, the base class's SpanErrorMessage is copied over and no
            ' worker is started.
            If TryImportRecords(iLoginId, iPassword, DataString, iOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                ExchangeMarginPositionErrorMessage = SpanErrorMessage
                Return Nothing
            End If

            Dim tGetBseDataThread, tGetNSEDataThread, tGetNSEFODataThread As System.Threading.Thread

            ' Each worker takes no arguments and communicates only through the class fields.
            tGetNSEDataThread = New Threading.Thread(AddressOf GetNSEMgnPosition) With {.Name = ""}
            tGetNSEDataThread.Start()

            tGetBseDataThread = New Threading.Thread(AddressOf GetBSEMgnPosition) With {.Name = ""}
            tGetBseDataThread.Start()

            tGetNSEFODataThread = New Threading.Thread(AddressOf GetNSEFOMgnPosition) With {.Name = ""}
            tGetNSEFODataThread.Start()

            ' The loop exits once each thread is Stopped or in WaitSleepJoin, or as soon as the
            ' base, own or derivative error text is non-empty.
            While True
                If (tGetBseDataThread.ThreadState = System.Threading.ThreadState.Stopped Or tGetBseDataThread.ThreadState = System.Threading.ThreadState.WaitSleepJoin) And _
                    (tGetNSEFODataThread.ThreadState = System.Threading.ThreadState.Stopped Or tGetNSEFODataThread.ThreadState = System.Threading.ThreadState.WaitSleepJoin) And _
                    (tGetNSEDataThread.ThreadState = System.Threading.ThreadState.Stopped Or tGetNSEDataThread.ThreadState = System.Threading.ThreadState.WaitSleepJoin) Then
                    Exit While
                End If

                If IsNothing(SpanErrorMessage) = False AndAlso SpanErrorMessage <> "" Then Exit While
                If IsNothing(ExchangeMarginPositionErrorMessage) = False AndAlso ExchangeMarginPositionErrorMessage <> "" Then Exit While
                If IsNothing(iFOExchangeMgnPosErr) = False AndAlso iFOExchangeMgnPosErr <> "" Then Exit While


                System.Threading.Thread.Sleep(1000)
            End While

            ' Aborting ends any worker still running, for example when the loop left early because
            ' of an error.
            tGetBseDataThread.Abort()
            tGetNSEFODataThread.Abort()
            tGetNSEDataThread.Abort()

            ' The first non-empty error in the order base, derivative, NSE is appended to the
            ' existing message. For example, a BSE message "X" plus a derivative error "Y" gives
            ' "XY".
            If IsNothing(SpanErrorMessage) = False AndAlso SpanErrorMessage <> "" Then
                ExchangeMarginPositionErrorMessage = ExchangeMarginPositionErrorMessage + SpanErrorMessage
                Return Nothing
            End If

            If IsNothing(iFOExchangeMgnPosErr) = False AndAlso iFOExchangeMgnPosErr <> "" Then
                ExchangeMarginPositionErrorMessage = ExchangeMarginPositionErrorMessage + iFOExchangeMgnPosErr
                Return Nothing
            End If


            If IsNothing(iExchMgnPosErr) = False AndAlso iExchMgnPosErr <> "" Then
                ExchangeMarginPositionErrorMessage = ExchangeMarginPositionErrorMessage + iExchMgnPosErr
                Return Nothing
            End If

            ' This catches an error set only by the BSE worker.
            If IsNothing(ExchangeMarginPositionErrorMessage) = False AndAlso ExchangeMarginPositionErrorMessage <> "" Then
                Return Nothing
            End If

            ' The totals stay 0 when their source table has no rows.
            Dim tTolInitMgn, tTolExpoMgn, tTolAddTotMgn As Decimal

            If iReturnExchMgnPosTbl.Rows.Count > 0 Then
                tTolInitMgn = iReturnExchMgnPosTbl.Rows(0)("Init_Margin")
                tTolExpoMgn = iReturnExchMgnPosTbl.Rows(0)("Exposure_Margin")
            End If

            If iReturnFOExchMgnPosTbl.Rows.Count > 0 Then
                ' Compute adds Add_Tot_Margin across all rows, and a negative total is clamped.
                ' For example, rows of 500 and -800 sum to -300, which is reported as 0.
                tTolAddTotMgn = iReturnFOExchMgnPosTbl.Compute("Sum(Add_Tot_Margin)", "")
                If tTolAddTotMgn < 0 Then tTolAddTotMgn = 0
            End If


            ' This needs lastResult to have a row 0 with at least four columns. Positions 1, 2 and
            ' 3 receive initial, additional and exposure margin.
            lastResult.Rows(0)(1) = tTolInitMgn
            lastResult.Rows(0)(2) = tTolAddTotMgn
            lastResult.Rows(0)(3) = tTolExpoMgn
            ExchangeMarginPositionErrorMessage = "SUCCESS"
            Return lastResult

        Catch ex As Exception

            Me.ExchangeMarginPositionErrorMessage = String.Format("Error while getting Exchange Margin Position:{0}CallStack:{1}{2}", ex.Message(), Environment.StackTrace, Now)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Sends two requests. The first response becomes the base table, and the second supplies six
    ''' rounded values for row 0, columns 1 to 6. Errors go straight into
    ''' ExchangeMarginPositionErrorMessage.
    ''' </summary>
    Private Sub GetBSEMgnPosition()
        Dim tRequest As String
        Dim tOutPutTable As DataTable
        Dim tReturnTable As DataTable = New DataTable
        tOutPutTable = New DataTable
        Try
            tReturnTable = New DataTable
            tRequest = ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""

            Dim tErrorMessage As String = String.Empty

            tOutPutTable = CallSpanCom(tRequest, iLoginId, iPassword, iUCC, tErrorMessage)

            ' The status must begin with the seven characters "SUCCESS". Otherwise the text after
            ' them becomes the message. A status shorter than seven characters makes Substring
            ' throw, and the Catch reports that.
            If tErrorMessage.Substring(0, 7) <> "SUCCESS" Then

                ExchangeMarginPositionErrorMessage = tErrorMessage.Substring(7)
                Exit Sub

            End If

            ' Merge copies the first response into the empty table, giving it the row and columns
            ' that are overwritten below.
            tReturnTable.Merge(tOutPutTable)
            tRequest = ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""

            tOutPutTable = CallSpanCom(tRequest, iLoginId, iPassword, iUCC, tErrorMessage)

            If tErrorMessage.Substring(0, 7) <> "SUCCESS" Then

                ExchangeMarginPositionErrorMessage = tErrorMessage.Substring(7)
                Exit Sub

            End If

            If tOutPutTable.Rows.Count > 0 Then
                ' Math.Round uses banker's rounding by default, so 2.5 becomes 2 and 3.5 becomes
                ' 4.
                tReturnTable.Rows(0)(1) = Math.Round(CDbl(tOutPutTable.Rows(0)("")))
                tReturnTable.Rows(0)(2) = Math.Round(CDbl(tOutPutTable.Rows(0)("")))
                tReturnTable.Rows(0)(3) = Math.Round(CDbl(tOutPutTable.Rows(0)("")))
                tReturnTable.Rows(0)(4) = Math.Round(CDbl(tOutPutTable.Rows(0)("")))
                tReturnTable.Rows(0)(5) = Math.Round(CDbl(tOutPutTable.Rows(0)("")))
                tReturnTable.Rows(0)(6) = Math.Round(CDbl(tOutPutTable.Rows(0)("")))
            End If

            ' lastResult is replaced only when both requests succeed. On an error it keeps
            ' whatever table it held before.
            lastResult = tReturnTable

        Catch ex As Exception
            Dim tStackTrace As New StackTrace(ex, True)
            ' The last frame of the exception's trace belongs to this method. Its line number,
            ' which is 0 without debug symbols, is appended at the end of the message.
            Dim tLineNumber As Integer = tStackTrace.GetFrame(tStackTrace.FrameCount - 1).GetFileLineNumber()
            Me.ExchangeMarginPositionErrorMessage = String.Format("Error in getting the BSE Exchange Exposure.{0}{1}{2}{3}", ex.Message(), "CallStack:", New StackTrace().ToString(), tLineNumber)
        Finally
            ' This runs on every exit path, including the early Exit Sub returns.
            CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Copies the shared credentials and date into locals, then fills iReturnFOExchMgnPosTbl. If
    ''' OpenConnection returns False it exits before replacing the table, so any earlier table stays
    ''' in place.
    ''' </summary>
    Private Sub GetNSEFOMgnPosition()
        Dim tUCC As String
        Dim tLoginId As String = iLoginId
        Dim tPassword As String = iPassword
        tUCC = iUCC
        Dim tRequest As String
        Dim tTransactionDate As Date = iTransactionDate

        iFOExchangeMgnPosErr = ""

        Try
            If OpenConnection() = False Then
                iFOExchangeMgnPosErr = ""
                Exit Sub
            End If

            iReturnFOExchMgnPosTbl = New DataTable
            tRequest = ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            ' The transaction date is formatted into the request at this point.
            tRequest = tRequest & String.Format("", tTransactionDate)
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ServerAddress.Replace("", "")
            ' ClientId is added only when it is not blank after trimming.
            If ClientId.Trim() <> "" Then tRequest = tRequest & ClientId.Replace("", "")
            tRequest = tRequest & AccessToken.Replace("", "")
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            tRequest = tRequest & ""

            Dim tErrorMessage As String = String.Empty

            iReturnFOExchMgnPosTbl = CallSpanCom(tRequest, tLoginId, tPassword, tUCC, tErrorMessage)

            If tErrorMessage.Substring(0, 7) <> "SUCCESS" Then

                iFOExchangeMgnPosErr = "Error in netting process of derivative" & tErrorMessage.Substring(7)
                Exit Sub

            End If

        Catch ex As Exception
            ' The full exception text, including the stack, becomes the error and ends the polling
            ' loop.
            iFOExchangeMgnPosErr = "Error in netting process of derivative" & ex.ToString()
        Finally
            CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Fills iReturnExchMgnPosTbl, whose row 0 gives the initial and exposure margin totals. Its
    ''' error text is checked only after the polling loop ends.
    ''' </summary>
    Private Sub GetNSEMgnPosition()
        Dim tUCC As String
        Dim tLoginId As String = iLoginId
        Dim tPassword As String = iPassword
        tUCC = iUCC

        iExchMgnPosErr = ""

        Try
            If OpenConnection() = False Then
                iExchMgnPosErr = ""
                Exit Sub
            End If

            iReturnExchMgnPosTbl = New DataTable
            Dim tRequest As String = ""
            ' ResponseData is formatted into the request twice.
            tRequest = tRequest & String.Format("", ResponseData)
            tRequest = tRequest & String.Format("", ResponseData)
            tRequest = tRequest & ""
            tRequest = tRequest & ""
            If ClientId.Trim() <> "" Then tRequest = tRequest & ClientId.Replace("", "")

            Dim tErrorMessage As String = String.Empty

            iReturnExchMgnPosTbl = CallSpanCom(tRequest, tLoginId, tPassword, tUCC, tErrorMessage)

            If tErrorMessage.Substring(0, 7) <> "SUCCESS" Then

                iExchMgnPosErr = "Error in getting the Net Exchange Exposure." & tErrorMessage.Substring(7)
                Exit Sub

            End If
        Catch ex As Exception
            iExchMgnPosErr = "Error in getting the Net Exchange Exposure." & ex.ToString()
        Finally
            CloseConnection()
        End Try

    End Sub

    ' The position workers talk to the SPAN component through CallSpanCom over a connection
    ' opened by OpenConnection; the component, its connection and its request format are not in
    ' the source, so opening stops with that message (reported by the workers' Catch blocks).

    Private Function OpenConnection() As Boolean
        Throw LogicNotInSource("ExchangeMarginPosition.OpenConnection")
    End Function

    ''' <summary>OpenConnection never opens a connection, so there is nothing to close.</summary>
    Private Sub CloseConnection()
    End Sub

    ''' <summary>
    ''' Callers rely on the ByRef ErrorMessage starting with "SUCCESS" and on the returned table
    ''' carrying the column names they read.
    ''' </summary>
    Private Function CallSpanCom(ByVal Request As String, ByVal LoginId As String, ByVal Password As String, ByVal UCC As String, ByRef ErrorMessage As String) As DataTable
        Throw LogicNotInSource("ExchangeMarginPosition.CallSpanCom")
    End Function
End Class
