' Builds a client snapshot DataSet. It copies the call's arguments into fields of the class,
' derives a SQL Server connection string and runs a preparatory import. It then queries stock rows
' to build a scrip list and packs it, with the login details and date, into one pipe-delimited
' string handed to the first of eight worker threads; the other seven start without arguments.
' Once every thread has been joined, text in any error field aborts the call; otherwise
' FillSnapshotTables runs and _snapShotDataSet is returned. Every failure returns Nothing and sets
' ClientSnapShotErrorMessage, so callers must check that property.
Imports System.Data.SqlClient
Imports System.Threading

Partial Public NotInheritable Class ClsClientSnapShot
    Inherits SpanCalculate

#Region "Client SnapShot"


    Public Function ClientSnapShot(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal ClientCode As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String, ByVal Includespan As Boolean, ByVal UseFoQuery As Boolean, ByVal SegType As Integer, Optional ByVal IsClientPureRiskMTM As Boolean = False) As DataSet
        Try
            ' Replaced on every call; this is the object handed back on success.
            _snapShotDataSet = New DataSet
            Dim CallType As String = CalledFrom
            ' Arguments land in fields whose names do not match the parameters (LoginId goes to
            ' ClientCode, Password to ClientName, ClientCode to _clientName), and the rest of this
            ' method relies on that mapping, so keep it intact when renaming.
            Me.ClientCode = LoginId
            ClientName = Password
            ' Only the text before the first semicolon becomes the data source; a DataString
            ' without a semicolon is used whole.
            _snapShotPath = Trim(DataString.Split(";"c).ElementAt(0))
            ClientGroup = DataString
            _snapshotTime = TransactionDate
            _clientName = ClientCode
            ProductCode = LocalOutPutDirectory
            _isSnapShotReady = Includespan
            ClientType = BranchCode
            SpanKey = CalledFrom
            StatusCode = ComputerName
            _isExportEnabled = UseFoQuery
            _includeHistory = IsClientPureRiskMTM
            Version = SegType
            ' Used below as the connection string for the stock query.
            QueryTail = String.Format("Data Source={0};User ID={1};Password={2}", _snapShotPath, Me.ClientCode, ClientName)

            ' CallType starts as CalledFrom and is remapped for just these two forms; any other
            ' value reaches TryImportRecords unchanged, while SpanKey keeps the raw value.
            If CallType = "CstHld" Then
                CallType = "PledgeMarginUpload"
            ElseIf Mid(CalledFrom, 1, 4) = "MTM_" Then
                CallType = "MTMPhysicalPath"
                ' For "MTM_a_b_c" the remainder "a_b_c" splits on underscores into ClientId a,
                ' AccessToken b and SessionId c; fewer than three parts makes ElementAt throw,
                ' which the outer Catch reports.
                Dim PhysicalPath As String = Mid(CalledFrom, 5)
                ClientId = Trim(PhysicalPath.Split("_"c).ElementAt(0))
                AccessToken = Trim(PhysicalPath.Split("_"c).ElementAt(1))
                SessionId = Trim(PhysicalPath.Split("_"c).ElementAt(2))
            End If
            ' The import runs before any query or thread starts; on failure its ErrorMessage is
            ' passed on and nothing is returned.
            If TryImportRecords(Me.ClientCode, ClientName, DataString, ProductCode, CallType, BranchCode, ComputerName) = False Then
                ClientSnapShotErrorMessage = Me.ErrorMessage
                Return Nothing
            End If

            Dim SQLSTR As String = String.Empty
            Dim ProcedureName As String = String.Empty
            ' Two procedure calls are batched in one command text, each given the date as
            ' dd-MMM-yyyy (month abbreviation from the current culture) and the client code with
            ' single quotes doubled, so a value like O'Neil stays one string literal.
            ProcedureName = ProcedureName & "Exec SP_ClientStocK"
            ProcedureName = ProcedureName & " "
            ProcedureName = ProcedureName & String.Format("'{0:dd-MMM-yyyy}'", _snapshotTime)
            ProcedureName = ProcedureName & String.Format(",'{0}'", Replace(_clientName, "'", "''"))
            ProcedureName = ProcedureName & ";"
            ProcedureName = ProcedureName & "Exec SP_ClientSnapShot"
            ProcedureName = ProcedureName & " "
            ProcedureName = ProcedureName & String.Format("'{0:dd-MMM-yyyy}'", _snapshotTime)
            ProcedureName = ProcedureName & String.Format(",'{0}'", Replace(_clientName, "'", "''"))
            Dim MarginCalculationDataTable As New DataTable
            Try
                ' The adapter is held as Object, so Fill is bound at run time; filling a single
                ' DataTable takes only the first result set of the batch.
                Dim SnapShotAdapter As Object = New SqlDataAdapter(ProcedureName, QueryTail)
                SnapShotAdapter.Fill(MarginCalculationDataTable)
            Catch ex As Exception
                ' A failed query is not fatal: the scrip list simply ends up empty, and pooled
                ' connections are discarded.
                MarginCalculationDataTable = New DataTable
                SqlConnection.ClearAllPools()
            End Try

            Dim SnapShotString As String = String.Empty
            ' Rows with an empty ScripCode add only Scrip; others add ScripCode then Scrip. Rows
            ' ("", "A") and ("X", "B") give ",A,X,B".
            For Each MarginCalculationDatarow As Object In MarginCalculationDataTable.Rows
                If CStr(MarginCalculationDatarow.Item("ScripCode")) = "" Then
                    SnapShotString = SnapShotString & String.Format(",{0}", MarginCalculationDatarow.Item("Scrip"))
                Else
                    SnapShotString = SnapShotString & String.Format(",{0}", MarginCalculationDatarow.Item("ScripCode"))
                    SnapShotString = SnapShotString & String.Format(",{0}", MarginCalculationDatarow.Item("Scrip"))
                End If
            Next
            ' Drops the leading comma, so ",A,X,B" becomes "A,X,B", then caps the list at 8000
            ' characters.
            If Len(SnapShotString) > 0 Then
                SnapShotString = Mid(SnapShotString, 2, Len(SnapShotString) - 1)
                SnapShotString = Left(SnapShotString, 8000)
            End If
            ' Field order is login, password, data source, date, client code and scrip list; this
            ' string is the only argument given to any thread.
            SQLSTR = String.Format("{0}|{1}|{2}|{3:dd-MMM-yyyy}|{4}|{5}", Me.ClientCode, ClientName, _snapShotPath, _snapshotTime, _clientName, SnapShotString)

            Dim T1 As Thread
            Dim T2 As Thread
            Dim T3 As Thread
            Dim t4 As Thread
            Dim T5 As Thread
            Dim T6 As Thread
            Dim T7 As Thread
            Dim T8 As Thread

            T1 = New Thread(AddressOf HandleSourceChanged)
            T2 = New Thread(AddressOf BuildSnapshot)
            T3 = New Thread(AddressOf FetchClientSnapshot)
            t4 = New Thread(AddressOf LoadSnapshotTable)
            T5 = New Thread(AddressOf BuildSnapshot2)
            T6 = New Thread(AddressOf CollectClientSnapShot)
            T7 = New Thread(AddressOf GenerateSnapshot)
            T8 = New Thread(AddressOf FetchSummaryData)

            T1.Name = "Channel Thread"
            T2.Name = "Snap Thread"
            T3.Name = "SpanCalc Thread"
            t4.Name = "Mtm span Long Thread"
            T5.Name = "Pay In Thread"
            T6.Name = "PayOut Thread"
            T7.Name = "Span Long Thread"
            T8.Name = "Span Short Thread"

            ' Only T1 receives an argument, and the start order differs from the declaration order
            ' (T8 starts before T6 and T7).
            T1.Start(SQLSTR)
            T2.Start()
            T3.Start()
            t4.Start()
            T5.Start()
            T8.Start()
            T6.Start()
            T7.Start()

            ' Exits once all eight threads are seen as Running or WaitSleepJoin in the same
            ' pass, as soon as any thread has stopped, or as soon as any error field is set.
            ' Either way the Joins below still wait for every thread to finish.
            While True
                If (T2.ThreadState = Threading.ThreadState.Running Or T2.ThreadState = Threading.ThreadState.WaitSleepJoin) And (T3.ThreadState = Threading.ThreadState.Running Or T3.ThreadState = Threading.ThreadState.WaitSleepJoin) And _
                    (t4.ThreadState = Threading.ThreadState.Running Or t4.ThreadState = Threading.ThreadState.WaitSleepJoin) And (T8.ThreadState = Threading.ThreadState.Running Or T8.ThreadState = Threading.ThreadState.WaitSleepJoin) And _
                    (T5.ThreadState = Threading.ThreadState.Running Or T5.ThreadState = Threading.ThreadState.WaitSleepJoin) And (T6.ThreadState = Threading.ThreadState.Running Or T6.ThreadState = Threading.ThreadState.WaitSleepJoin) And _
                    (T7.ThreadState = Threading.ThreadState.Running Or T7.ThreadState = Threading.ThreadState.WaitSleepJoin) And (T1.ThreadState = Threading.ThreadState.Running Or T1.ThreadState = Threading.ThreadState.WaitSleepJoin) Then
                    Exit While
                End If
                If SpanErrorMessage <> "" Then
                    Exit While
                End If
                If MtmForSquareOffWErrorMessage <> "" Then
                    Exit While
                End If
                If FirstError <> "" Then
                    Exit While
                End If
                If _reportName <> "" Then
                    Exit While
                End If
                If FinancialErrorMessage <> "" Then
                    Exit While
                End If
                If CachedKey <> "" Then
                    Exit While
                End If
                If _reportTitle <> "" Then
                    Exit While
                End If
                If T1.ThreadState = Threading.ThreadState.Stopped Or T2.ThreadState = Threading.ThreadState.Stopped Or T3.ThreadState = Threading.ThreadState.Stopped Or t4.ThreadState = Threading.ThreadState.Stopped Or _
                    T5.ThreadState = Threading.ThreadState.Stopped Or T6.ThreadState = Threading.ThreadState.Stopped Or T7.ThreadState = Threading.ThreadState.Stopped Or T8.ThreadState = Threading.ThreadState.Stopped Then
                    Exit While
                End If
                ' Polls every quarter second until one of the exit conditions holds.
                Thread.Sleep(250)
            End While
            ' Each Join blocks until its thread ends, so everything below runs only after all
            ' eight have finished, whichever way the loop exited.
            T1.Join()
            T2.Join()
            T3.Join()
            t4.Join()
            T8.Join()
            T5.Join()
            T6.Join()
            T7.Join()

            Dim ThreadErrorMessage As String
            ' Nine error fields are concatenated without separators; any non-empty one fails the
            ' whole snapshot.
            ThreadErrorMessage = String.Format("{0}{1}{2}{3}{4}{5}{6}{7}{8}", SpanErrorMessage, MtmForSquareOffWErrorMessage, FirstError, CachedKey, _reportName, _reportTitle, SecondError, _errorMessage2, FinancialErrorMessage)
            If ThreadErrorMessage <> "" Then
                ClientSnapShotErrorMessage = "Error : " & ThreadErrorMessage
                Return Nothing
            End If
            FillSnapshotTables()
            ' After the tables are filled, a non-empty _exportFileName is treated as error text.
            If _exportFileName <> "" Then
                ClientSnapShotErrorMessage = "Error : " & _exportFileName
                Return Nothing
            End If
            ' Cleared only on this success path, so a message from an earlier call does not
            ' linger.
            ClientSnapShotErrorMessage = ""
            Return _snapShotDataSet
        Catch ex As Exception
            Dim ErrorTrace As New StackTrace(ex, True)
            ' The last frame of an exception's trace is the method that caught it, so the line
            ' reported lies in this method, or 0 when no debug symbols are present.
            Dim LineNumber As Integer = ErrorTrace.GetFrame(ErrorTrace.FrameCount - 1).GetFileLineNumber()
            ClientSnapShotErrorMessage = String.Format("{0}{1}{2} Line No : {3}", ex.Message, " In ", Reflection.MethodBase.GetCurrentMethod().Name, LineNumber)
            ' Pooled connections are discarded on any unexpected failure, as in the query's own
            ' Catch.
            SqlConnection.ClearAllPools()
            Return Nothing
        End Try
    End Function

#End Region
End Class
