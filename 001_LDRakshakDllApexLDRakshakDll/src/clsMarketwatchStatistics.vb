''' <summary>
''' Fetches three views of market-watch rows for one exchange and returns them together as a
''' DataSet. MarketwatchStatistics stores the call's inputs in fields, calls TryImportRecords, and
''' then starts DataPart1, DataPart2 and DataPart3 on separate threads. Each worker builds its own
''' SQL over the marketwatch and marketwatch_history tables, calls getTableInfo, and writes only its
''' own table field and its own error field. The main thread polls those error fields until every
''' worker has stopped or one has reported an error. It then returns Nothing with an "Error:"
''' status, or the three tables in a fixed order.
''' </summary>
Public NotInheritable Class clsMarketwatchStatistics
    Inherits ApexClass

    ''' <summary>
    ''' These fields are set by MarketwatchStatistics before any worker thread starts, and the
    ''' workers only read them, so they must stay assigned in that order.
    ''' </summary>
    Private LoginId As String
    Private Password As String
    ''' <summary>
    ''' Holds the text after the first Chr(40) in the DataString argument; each worker passes it to
    ''' getTableInfo.
    ''' </summary>
    Private UpdateString As String
    Private TradeDate As Date
    ''' <summary>
    ''' Appended to each worker's query as its LIMIT, so a value of 50 gives " LIMIT 50" and caps
    ''' each returned table at 50 rows.
    ''' </summary>
    Private NoOfRow As Integer

    Private LocalOutPutDirector As String

    Private Exchange As String

    Private lastResult As DataTable = New DataTable

    ''' <summary>
    ''' There is one slot for each worker: DataPart1 writes 2, DataPart2 writes 3 and DataPart3
    ''' writes 4. Any non-blank value counts as a failure to the polling loop.
    ''' </summary>
    Private ErrorMessage2 As String = String.Empty
    Private ErrorMessage3 As String = String.Empty
    Private ErrorMessage4 As String = String.Empty

    ''' <summary>
    ''' Each worker assigns its table here, and the three tables are added to the result DataSet in
    ''' the order 2, 3, 4.
    ''' </summary>
    Private _dtFilteredData2 As DataTable
    Private _dtFilteredData3 As DataTable
    Private _dtFilteredData4 As DataTable

    ''' <summary>
    ''' After each call this holds "No Error!" on success, the inherited ErrorMessage when
    ''' TryImportRecords fails, or text starting with "Error:".
    ''' </summary>
    Public MarketwatchStatisticsErrorMessage As String = String.Empty
    Public Function MarketwatchStatistics(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal NoOfRow As Integer, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal Exchange As String, ByVal ComputerName As String) As DataSet

        Try

            Me.LoginId = LoginId
            Me.Password = Password

            ' Index 1 is the text between the first and second Chr(40). If DataString has no such
            ' character, this throws, and the outer Catch returns Nothing.
            Me.UpdateString = DataString.Split(Chr(40))(1)
            Me.TradeDate = TransactionDate

            Me.NoOfRow = NoOfRow

            Me.LocalOutPutDirector = LocalOutPutDirectory

            Me.Exchange = Exchange

            ' The slots are cleared first so that errors left from an earlier call cannot end this
            ' call's polling loop at once.
            ErrorMessage2 = String.Empty
            ErrorMessage3 = String.Empty
            ErrorMessage4 = String.Empty

            If TryImportRecords(Me.LoginId, Me.Password, DataString, LocalOutPutDirector, CalledFrom, BranchCode, ComputerName) = False Then
                Me.MarketwatchStatisticsErrorMessage = Me.ErrorMessage
                Return Nothing

            Else

                ' The three queries run at the same time. Each thread writes only its own fields,
                ' so the results never collide.
                Dim DataPart1Thread As System.Threading.Thread = New System.Threading.Thread(AddressOf DataPart1)
                Dim DataPart2Thread As System.Threading.Thread = New System.Threading.Thread(AddressOf DataPart2)
                Dim DataPart3Thread As System.Threading.Thread = New System.Threading.Thread(AddressOf DataPart3)

                DataPart1Thread.Name = "DataPart1"
                DataPart2Thread.Name = "DataPart2"
                DataPart3Thread.Name = "DataPart3"

                DataPart1Thread.Start()
                DataPart2Thread.Start()
                DataPart3Thread.Start()

                ' Checks every 200 ms. The loop ends when all three threads are Stopped or
                ' Unstarted, or as soon as any single error slot is non-blank, even while the
                ' other threads are still running.
                Do
                    'Threading End Condition Same For C2
                    If (((DataPart1Thread.ThreadState = Threading.ThreadState.Stopped) Or (DataPart1Thread.ThreadState = Threading.ThreadState.Unstarted)) And ((DataPart2Thread.ThreadState = Threading.ThreadState.Stopped) Or (DataPart2Thread.ThreadState = Threading.ThreadState.Unstarted)) And ((DataPart3Thread.ThreadState = Threading.ThreadState.Stopped) Or (DataPart3Thread.ThreadState = Threading.ThreadState.Unstarted))) Then

                        Exit Do
                    End If
                    If Trim(ErrorMessage2) <> "" Then
                        Exit Do
                    End If
                    If Trim(ErrorMessage3) <> "" Then
                        Exit Do
                    End If
                    If Trim(ErrorMessage4) <> "" Then
                        Exit Do
                    End If

                    System.Threading.Thread.Sleep(200)

                Loop
                ' Ends any thread still running when the loop left early because of an error.
                DataPart1Thread.Abort()
                DataPart2Thread.Abort()
                DataPart3Thread.Abort()

                Dim CombinedErrorMessage As String = String.Empty
                ' With only DataPart2 failing with "timeout", this gives " timeout ". That is
                ' non-blank, so the status becomes "Error: timeout ".
                CombinedErrorMessage = ErrorMessage2 & " " & ErrorMessage3 & " " & ErrorMessage4
                If Trim(CombinedErrorMessage) <> "" Then
                    Me.MarketwatchStatisticsErrorMessage = "Error:" & CombinedErrorMessage
                    Return Nothing
                End If

                ' Table order matches the workers' order: index 0 is the date-ordered table, index
                ' 1 is ordered by descending scrip name and index 2 by ascending scrip name.
                Dim ResultDataSet As DataSet = New DataSet()

                ResultDataSet.Tables.Add(_dtFilteredData2)
                ResultDataSet.Tables.Add(_dtFilteredData3)
                ResultDataSet.Tables.Add(_dtFilteredData4)

                Me.MarketwatchStatisticsErrorMessage = "No Error!"
                Return ResultDataSet

            End If

        Catch ex As Exception
            ' This also catches a DataString without Chr(40) and any failure while building the
            ' DataSet.
            Me.MarketwatchStatisticsErrorMessage = "Error:" & ex.Message
            Return Nothing

        End Try

    End Function
    ''' <summary>
    ''' Returns the rows from both the live and history tables for the exchange from TradeDate
    ''' onward, newest first. Unlike the other two workers, it also selects marketwatch_date.
    ''' </summary>
    Private Sub DataPart1()
        Dim LineNumber As Integer = 0

        Try

            Dim Sql As String

            Sql = "SELECT marketwatch_scrip_name, marketwatch_instrument_name, marketwatch_expiry_date, marketwatch_strike_price"
            Sql = Sql & ", marketwatch_last_traded_price, marketwatch_traded_qty, marketwatch_turnover, marketwatch_date FROM "
            Sql = Sql & ServerAddress
            Sql = Sql & "marketwatch WHERE marketwatch_exchange = '[Exchange]'"
            ' The date is written as yyyy-MM-dd text, so the comparison does not depend on the
            ' thread's culture settings.
            Sql = Sql & " AND marketwatch_date >= '" & TradeDate.ToString("yyyy-MM-dd") & "'"
            ' Doubling quotes keeps an exchange value such as A'B inside the literal as 'A''B'.
            ' The placeholder is replaced here and again after the second SELECT because each
            ' SELECT adds its own placeholder.
            Sql = Replace(Sql, "[Exchange]", Replace(Exchange, "'", "''"))
            ' ClientId is treated as a ready-made SQL fragment. Its [Column] token is replaced
            ' with the client-id column, and the fragment is appended to each SELECT's WHERE
            ' clause.
            If Trim(ClientId) <> "" Then
                Sql = Sql & Replace(ClientId, "[Column]", "marketwatch_client_id")
            End If
            Sql = Sql & " UNION ALL SELECT marketwatch_scrip_name, marketwatch_instrument_name, marketwatch_expiry_date, marketwatch_strike_price"
            Sql = Sql & ", marketwatch_last_traded_price, marketwatch_traded_qty, marketwatch_turnover, marketwatch_date FROM "
            Sql = Sql & ServerAddress
            Sql = Sql & "marketwatch_history WHERE marketwatch_exchange = '[Exchange]'"
            Sql = Sql & " AND marketwatch_date >= '" & TradeDate.ToString("yyyy-MM-dd") & "'"
            Sql = Replace(Sql, "[Exchange]", Replace(Exchange, "'", "''"))
            If Trim(ClientId) <> "" Then Sql = Sql & Replace(ClientId, "[Column]", "marketwatch_client_id")
            ' ORDER BY and LIMIT are written once, after both SELECTs, rather than inside either
            ' branch.
            Sql = Sql & " ORDER BY marketwatch_date DESC"
            Sql = Sql & " LIMIT " & CStr(Me.NoOfRow) & " "

            Dim Output As String = String.Empty

            _dtFilteredData2 = getTableInfo(Sql, LoginId, Password, UpdateString, Output)
            ' Success is recognised only when Output begins with the nine characters "No Error!".
            ' Any other text is copied whole into this worker's error slot.
            If Mid(Output, 1, 9) <> "No Error!" Then
                ErrorMessage2 = Mid(Output, 1)
                Exit Sub
            End If

        Catch ex As Exception
            If ex.StackTrace.Contains(":line") Then If Val(ex.StackTrace.LastIndexOf(":line")) > 0 Then LineNumber = CInt(LineNumber & Mid(ex.StackTrace, ex.StackTrace.LastIndexOf(":line") + 7))
            ErrorMessage2 = "Error: " & ex.Message & " in " & System.Reflection.MethodBase.GetCurrentMethod().Name & " at line " & LineNumber

        End Try
    End Sub

    ''' <summary>
    ''' Uses the same filters as DataPart1 but drops the date column and orders by scrip name from Z
    ''' to A.
    ''' </summary>
    Private Sub DataPart2()
        Dim LineNumber As Integer = 0

        Try

            Dim Sql As String

            Sql = "SELECT marketwatch_scrip_name, marketwatch_instrument_name, marketwatch_expiry_date, marketwatch_strike_price"
            Sql = Sql & ", marketwatch_last_traded_price, marketwatch_traded_qty, marketwatch_turnover FROM "
            Sql = Sql & ServerAddress
            Sql = Sql & "marketwatch WHERE marketwatch_exchange = '[Exchange]'"
            Sql = Sql & " AND marketwatch_date >= '" & TradeDate.ToString("yyyy-MM-dd") & "'"
            Sql = Replace(Sql, "[Exchange]", Replace(Exchange, "'", "''"))
            If Trim(ClientId) <> "" Then
                Sql = Sql & Replace(ClientId, "[Column]", "marketwatch_client_id")
            End If
            Sql = Sql & " UNION ALL SELECT marketwatch_scrip_name, marketwatch_instrument_name, marketwatch_expiry_date, marketwatch_strike_price"
            Sql = Sql & ", marketwatch_last_traded_price, marketwatch_traded_qty, marketwatch_turnover FROM "
            Sql = Sql & ServerAddress
            Sql = Sql & "marketwatch_history WHERE marketwatch_exchange = '[Exchange]'"
            Sql = Sql & " AND marketwatch_date >= '" & TradeDate.ToString("yyyy-MM-dd") & "'"
            Sql = Replace(Sql, "[Exchange]", Replace(Exchange, "'", "''"))
            If Trim(ClientId) <> "" Then Sql = Sql & Replace(ClientId, "[Column]", "marketwatch_client_id")
            ' The ordering comes before the LIMIT, so the rows kept are the highest scrip names.
            Sql = Sql & " ORDER BY marketwatch_scrip_name DESC"
            Sql = Sql & " LIMIT " & CStr(Me.NoOfRow) & " "

            Dim Output As String = String.Empty

            _dtFilteredData3 = getTableInfo(Sql, LoginId, Password, UpdateString, Output)
            If Mid(Output, 1, 9) <> "No Error!" Then
                ErrorMessage3 = Mid(Output, 1)
                Exit Sub
            End If

        Catch ex As Exception
            If ex.StackTrace.Contains(":line") Then If Val(ex.StackTrace.LastIndexOf(":line")) > 0 Then LineNumber = CInt(LineNumber & Mid(ex.StackTrace, ex.StackTrace.LastIndexOf(":line") + 7))
            ErrorMessage3 = "Error: " & ex.Message & " in " & System.Reflection.MethodBase.GetCurrentMethod().Name & " at line " & LineNumber

        End Try
    End Sub
    ''' <summary>
    ''' Mirrors DataPart2 but sorts A to Z, so it keeps the lowest scrip names. The two tables can
    ''' overlap when fewer than twice NoOfRow rows match.
    ''' </summary>
    Private Sub DataPart3()
        Dim LineNumber As Integer = 0

        Try

            Dim Sql As String = ""

            Sql = "SELECT marketwatch_scrip_name, marketwatch_instrument_name, marketwatch_expiry_date, marketwatch_strike_price"
            Sql = Sql & ", marketwatch_last_traded_price, marketwatch_traded_qty, marketwatch_turnover FROM "
            Sql = Sql & ServerAddress
            Sql = Sql & "marketwatch WHERE marketwatch_exchange = '[Exchange]'"
            Sql = Sql & " AND marketwatch_date >= '" & TradeDate.ToString("yyyy-MM-dd") & "'"
            Sql = Replace(Sql, "[Exchange]", Replace(Exchange, "'", "''"))
            If Trim(ClientId) <> "" Then
                Sql = Sql & Replace(ClientId, "[Column]", "marketwatch_client_id")
            End If
            Sql = Sql & " UNION ALL SELECT marketwatch_scrip_name, marketwatch_instrument_name, marketwatch_expiry_date, marketwatch_strike_price"
            Sql = Sql & ", marketwatch_last_traded_price, marketwatch_traded_qty, marketwatch_turnover FROM "
            Sql = Sql & ServerAddress
            Sql = Sql & "marketwatch_history WHERE marketwatch_exchange = '[Exchange]'"
            Sql = Sql & " AND marketwatch_date >= '" & TradeDate.ToString("yyyy-MM-dd") & "'"
            Sql = Replace(Sql, "[Exchange]", Replace(Exchange, "'", "''"))
            If Trim(ClientId) <> "" Then Sql = Sql & Replace(ClientId, "[Column]", "marketwatch_client_id")
            Sql = Sql & " ORDER BY marketwatch_scrip_name ASC"
            Sql = Sql & " LIMIT " & CStr(Me.NoOfRow) & ""

            Dim Output As String = String.Empty

            _dtFilteredData4 = getTableInfo(Sql, LoginId, Password, UpdateString, Output)
            If Mid(Output, 1, 9) <> "No Error!" Then
                ErrorMessage4 = Mid(Output, 1)
                Exit Sub
            End If

        Catch ex As Exception
            ' Records the line number the same way as DataPart1. GetCurrentMethod reports
            ' "DataPart3", so the message names this worker.
            If ex.StackTrace.Contains(":line") Then If Val(ex.StackTrace.LastIndexOf(":line")) > 0 Then LineNumber = CInt(LineNumber & Mid(ex.StackTrace, ex.StackTrace.LastIndexOf(":line") + 7))
            ErrorMessage4 = "Error: " & ex.Message & " in " & System.Reflection.MethodBase.GetCurrentMethod().Name & " at line " & LineNumber

        End Try
    End Sub

End Class
