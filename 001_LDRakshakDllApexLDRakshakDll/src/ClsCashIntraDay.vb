''' <summary>
''' Runs an intraday cash query for one login on a worker thread and gives the resulting DataTable
''' back to the caller. CashInTraDay stores the credentials, one field of the data string, the date
''' and the output directory in instance fields, then runs TryImportRecords. It then packs the
''' arguments into a tab-delimited string, starts BSECashIntraDayInfo on a new thread and polls it
''' once a second. The worker builds the query text, fills lastResult through GetDataTable, and
''' signals failure only by setting CashIntraErrorMessage. Because the worker reads the fields
''' directly, CashInTraDay must set them before the thread starts.
''' </summary>
Public NotInheritable Class ClsCashIntraDay
    Inherits ApexClass

#Region "CashIntraDay Global Variables"
    ''' <summary>
    ''' Acts as the result channel between the two threads. It stays empty while the worker runs or
    ''' after it succeeds, holds error text on failure, and becomes "OK" once CashInTraDay succeeds.
    ''' </summary>
    Public CashIntraErrorMessage As String = String.Empty
    Private cashIntraLogId As String
    Private cashIntraPassword As String
    Private cashIntraDataString As String
    Private CashIntraTraDate As Date
    ''' <summary>
    ''' The worker thread fills this table and CashInTraDay returns it unchanged on success; any
    ''' failed call returns a new empty table instead.
    ''' </summary>
    Private lastResult As New DataTable
    Private LocalCashIntraOutPutDirectory As String
#End Region

#Region "CashIntraDay with Procedure"

    ''' <summary>
    ''' Returns lastResult on success and an empty DataTable on any failure, so callers read
    ''' CashIntraErrorMessage to tell an empty result from an error.
    ''' </summary>
    Public Function CashInTraDay(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal Exchange As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            CashIntraErrorMessage = String.Empty
            cashIntraLogId = LoginId
            cashIntraPassword = Password
            ' Splitting on CR and LF as separate characters leaves an empty entry between the two
            ' characters of each CRLF. With CRLF endings, index 8 is therefore the fifth line, and
            ' tab field 2 is that line's third column.
            cashIntraDataString = DataString.Split(vbCrLf.ToCharArray)(8).Split(vbTab)(2)
            CashIntraTraDate = TransactionDate
            LocalCashIntraOutPutDirectory = LocalOutPutDirectory

            ' A failed import ends the call with an empty table whenever CashIntraErrorMessage is
            ' not Nothing; otherwise the query still runs.
            If Not TryImportRecords(cashIntraLogId, cashIntraPassword, DataString, LocalCashIntraOutPutDirectory, CalledFrom, BranchCode, ComputerName) Then
                If Not CashIntraErrorMessage Is Nothing Then
                    Return New DataTable
                End If
            End If
            Dim ThreadArguments As String = String.Empty
            ' The vbTab + "" + vbTab separator is just two tabs and must match the split in
            ' BSECashIntraDayInfo. Fields come out as 0 login, 1 password, 2 data string, 3 date
            ' and 4 exchange, so no value may contain two tabs in a row.
            ThreadArguments = cashIntraLogId + vbTab + "" + vbTab + cashIntraPassword + vbTab + "" + vbTab + cashIntraDataString + vbTab + "" + vbTab + CashIntraTraDate.ToString(DateFormat) + vbTab + "" + vbTab + Exchange

            ' The worker writes lastResult and CashIntraErrorMessage directly, which is why every
            ' field above must be assigned before Start.
            Dim New_Thread As New System.Threading.Thread(AddressOf BSECashIntraDayInfo)
            New_Thread.SetApartmentState(System.Threading.ApartmentState.MTA)
            New_Thread.Start(ThreadArguments)

            ' Checks once a second whether the worker is still running or sleeping. It stops early
            ' as soon as the worker has put text in CashIntraErrorMessage. A successful worker
            ' never sets that text, so on success the loop ends only when the thread finishes.
            While (New_Thread.ThreadState = Threading.ThreadState.Running) Or (New_Thread.ThreadState = Threading.ThreadState.WaitSleepJoin)
                If CashIntraErrorMessage <> "" Then Exit While
                System.Threading.Thread.Sleep(1000)
            End While
            New_Thread.Abort()

            ' An empty message means the worker reached GetDataTable and got an "OK" status.
            If CashIntraErrorMessage <> "" Then
                CashIntraErrorMessage = "Intra Day Cash : " + CashIntraErrorMessage
                Return New DataTable
            Else
                CashIntraErrorMessage = "OK"
                Return lastResult
            End If

        Catch ex As Exception
            ' This path returns an empty table and records the exception text in CashIntraErrorMessage.
            CashIntraErrorMessage = String.Concat("Intra Day Cash : ", ex.Message)
            CashInTraDay = New DataTable
        End Try
    End Function

    Private Sub BSECashIntraDayInfo(ByVal ThreadArguments As String)
        Try
            ' Splitting on the two-tab separator gives five fields, but only index 4 (the
            ' exchange) is read here. Login, password, data string and date are taken from the
            ' instance fields instead.
            Dim InputArguments() As String = Split(ThreadArguments, vbTab + "" + vbTab)
            Dim QueryText As String = String.Empty
            QueryText = ""
            ' Fixed fragments are appended one at a time, and their order forms the statement text
            ' sent to GetDataTable.
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            QueryText = String.Concat(QueryText, "?")
            ' SessionId is wrapped in fixed fragments so the query is scoped to the current
            ' session.
            QueryText = QueryText + "?" + SessionId + "?"

            ' ServerAddress and ClientId are added only when they are not blank after trimming.
            If Trim(ServerAddress) <> "" Then
                QueryText = String.Concat(QueryText, ServerAddress)
            End If
            ' The exchange is trimmed and upper-cased, and any single quote in it is doubled so it
            ' stays inside one quoted literal.
            If InputArguments(4) <> "?" Then QueryText = QueryText + "?" + Trim(UCase(InputArguments(4))).Replace("'", "''") + "?"
            If Trim(ClientId) <> "" Then QueryText = String.Concat(QueryText, Replace(ClientId, "?", "?"))
            ' The date comes from CashIntraTraDate, formatted with DateFormat, not from field 3 of
            ' the thread arguments; both hold the same value.
            QueryText = QueryText + "?" + CashIntraTraDate.ToString(DateFormat) + "?"
            QueryText = String.Concat(QueryText, "?")

            Dim ErrorText As String = String.Empty
            ' GetDataTable reports its status through ErrorText. lastResult is replaced even when
            ' that status is a failure, but the caller then returns an empty table instead.
            lastResult = GetDataTable(QueryText, cashIntraLogId, cashIntraPassword, cashIntraDataString, ErrorText)

            ' Any status that does not start with "OK" counts as failure. Copying it into
            ' CashIntraErrorMessage is what makes the polling loop in CashInTraDay stop and return
            ' an empty table.
            If Mid(ErrorText, 1, 2) <> "OK" Then
                CashIntraErrorMessage = ErrorText
                Exit Sub
            End If

        Catch ex As Exception
            ' An exception cannot reach the caller from this thread, so it is turned into error
            ' text that the waiting loop picks up.
            CashIntraErrorMessage = String.Concat("Intra Day Cash : ", ex.Message)
            Exit Sub
        End Try

    End Sub

#End Region

End Class
