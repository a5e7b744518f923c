Imports System.IO.StringWriter


''' <summary>
''' Sealed class that runs one scrip-and-client obligation query. It copies each argument into a
''' private field, runs an import step, builds a query string, fetches a DataTable through
''' AccessBhavcopyDetails and hands itself to Parent.SaveInCSV on every exit path. The fields hold
''' only the values of the latest call, so one instance must not serve two calls at once.
''' </summary>
Public NotInheritable Class TranObligationScripClientWiseZoom
    Inherits ApexClass

    ''' <summary>
    ''' Public status text that callers read after BuildObligationTable. It is set to "Normal
    ''' Processing!" at the start. It is replaced by ErrorMessage when the import fails, by up to
    ''' 500 characters of provider text when the query reports a problem, or by "Error: " plus the
    ''' exception message. Every unquoted fragment appended to the query string is read from this
    ''' field, so its value while the string is built shapes the query.
    ''' </summary>
    Public TranObligationScripClientWiseZoomErrorMessage As String
    ''' <summary>
    ''' Login id and password are stored only to pass them on, first to TryImportRecords and then to
    ''' the query call.
    ''' </summary>
    Private TranObligationScripClientWiseZoomLoginId As String
    Private TranObligationScripClientWiseZoomPassword As String
    ''' <summary>
    ''' Holds only the 61st ';'-separated field of the DataString argument, while TryImportRecords
    ''' still receives the whole unsplit string.
    ''' </summary>
    Private TranObligationScripClientWiseZoomDataString As String
    ''' <summary>
    ''' Transaction date, written into the query twice, once in each half, using the status field as
    ''' its custom format string.
    ''' </summary>
    Private TranObligationScripClientWiseZoomTransactionDate As DateTime
    ''' <summary>
    ''' Exchange code is used once, as the last quoted value near the end of the query.
    ''' </summary>
    Private TranObligationScripClientWiseZoomExchangeCode As String
    ''' <summary>
    ''' Scrip code and series are each quoted and appended twice, once in each half of the query, so
    ''' both halves filter on the same instrument.
    ''' </summary>
    Private TranObligationScripClientWiseZoomScripCode As String
    Private TranObligationScripClientWiseZoomScripSeries As String
    ''' <summary>
    ''' Expiry date, option type and strike price reach the query only when NCashOrFuturez is 1. For
    ''' any other value they are stored but never read.
    ''' </summary>
    Private TranObligationScripClientWiseZoomExpiryDate As Date
    Private TranObligationScripClientWiseZoomOptionType As String
    Private TranObligationScripClientWiseZoomStrikePrice As Decimal
    ''' <summary>
    ''' Output directory is forwarded to TryImportRecords and used nowhere else here.
    ''' </summary>
    Private TranObligationScripClientWiseZoomLocalOutputDirectory As String

    ''' <summary>
    ''' Builds the table in a fixed order: store the arguments, import, compose the query string,
    ''' fetch, check the provider status, and save through Parent in Finally. NCashOrFuturez = 0
    ''' adds one extra group of fragments before the shared body. A value of 1 adds strike, option
    ''' type and expiry filters in both halves. Any other value adds neither. CalledFrom, BranchCode
    ''' and ComputerName are only forwarded to TryImportRecords. Both Exit Function paths return
    ''' Nothing rather than DtTemp, because the function's implicit return value is never assigned.
    ''' The caller must check for Nothing and read the status field.
    ''' </summary>
    Public Function BuildObligationTable(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As DateTime, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ExchangeCode As String, ByVal ScripCode As String, ByVal ScripSeries As String, ByVal ExpiryDate As Date, ByVal OptionType As String, ByVal StrikePrice As Decimal, ByVal NCashOrFuturez As Integer, ByVal TurnoverOnStrikePrice As Boolean, ByVal ComputerName As String) As DataTable
        Dim SQLString As String = String.Empty
        ' Starts as an empty table, so an exception thrown before the fetch still returns a
        ' non-null, zero-row table through the Return after Try.
        Dim DtTemp As New DataTable
        Try
            ' The status is reset first so a failure from an earlier call on the same instance
            ' does not carry over. The query fragments appended below rely on this value.
            TranObligationScripClientWiseZoomErrorMessage = "Normal Processing!"
            TranObligationScripClientWiseZoomLoginId = LoginId
            TranObligationScripClientWiseZoomPassword = Password
            ' GetValue(60) needs at least 61 fields. A DataString with fewer semicolons throws
            ' IndexOutOfRangeException, which the Catch turns into an "Error: ..." status. A null
            ' DataString throws in the same way. In both cases the empty DtTemp is returned.
            TranObligationScripClientWiseZoomDataString = DataString.Split(New Char() {";"c}).GetValue(60).ToString()
            TranObligationScripClientWiseZoomLocalOutputDirectory = LocalOutPutDirectory
            TranObligationScripClientWiseZoomTransactionDate = TransactionDate
            TranObligationScripClientWiseZoomScripCode = ScripCode
            TranObligationScripClientWiseZoomScripSeries = ScripSeries
            TranObligationScripClientWiseZoomExpiryDate = ExpiryDate
            TranObligationScripClientWiseZoomOptionType = OptionType
            TranObligationScripClientWiseZoomStrikePrice = StrikePrice
            TranObligationScripClientWiseZoomExchangeCode = ExchangeCode

            ' The import runs before any query text is built. On False the inherited ErrorMessage
            ' is copied into the status and the method exits. Finally still calls SaveInCSV, and
            ' the caller receives Nothing.
            If TryImportRecords(TranObligationScripClientWiseZoomLoginId, TranObligationScripClientWiseZoomPassword, DataString, TranObligationScripClientWiseZoomLocalOutputDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                TranObligationScripClientWiseZoomErrorMessage = ErrorMessage
                Exit Function
            End If

            ' The query string is rebuilt from empty on every call. Nothing from a previous query
            ' survives into the new text.
            SQLString = ""
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            ' This group is added only for NCashOrFuturez = 0. With 1 the string skips straight to
            ' the shared body, so the fragment order differs between the two modes.
            If NCashOrFuturez = 0 Then
                SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
                SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
                SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            End If

            ' Shared body of the first half, appended whatever the mode. Each line adds one more
            ' copy of the current status text, so the order of these lines is the order of the
            ' final text.
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            ' The transaction date is formatted with DateTime.ToString using the status field as
            ' the custom format, and the result is wrapped between two further status fragments.
            SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & TranObligationScripClientWiseZoomTransactionDate.ToString(TranObligationScripClientWiseZoomErrorMessage) & TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            ' Replace doubles every single quote so the value stays inside one quoted literal, and
            ' a closing quote is appended after it. For example, scrip code AB'C is written as
            ' AB''C followed by '.
            SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & Replace(TranObligationScripClientWiseZoomScripCode, "'", "''") & "'"
            SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & Replace(TranObligationScripClientWiseZoomScripSeries, "'", "''") & "'"

            ' Filters applied only when NCashOrFuturez is exactly 1. The same four appends are
            ' repeated in the second half, and both copies must be changed together.
            If NCashOrFuturez = 1 Then
                ' The Decimal strike price is turned into text by the & operator, which uses
                ' current-culture formatting. For example, 1250.5 can appear as 1250,5 under a
                ' culture whose decimal separator is a comma.
                SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & TranObligationScripClientWiseZoomStrikePrice
                SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & Replace(TranObligationScripClientWiseZoomOptionType, "'", "''") & "'"
                SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
                ' The expiry date is formatted the same way as the transaction date, with the
                ' status field as its format string, and is wrapped by two status fragments.
                SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & TranObligationScripClientWiseZoomExpiryDate.ToString(TranObligationScripClientWiseZoomErrorMessage) & TranObligationScripClientWiseZoomErrorMessage
            End If

            ' ServerAddress is added between two fragments only when it is non-empty. An empty
            ' address leaves this segment out entirely, and the second half makes the same check.
            If ServerAddress <> "" Then SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & ServerAddress & TranObligationScripClientWiseZoomErrorMessage

            ' Closing fragments of the first half. The second half starts after them and repeats
            ' the same pattern of date, scrip, futures and server segments.
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            ' Second half of the query, built independently of the first half but from the same
            ' stored field values.
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            ' The transaction date appears again here, formatted identically to the first half, so
            ' both halves see the same date text.
            SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & TranObligationScripClientWiseZoomTransactionDate.ToString(TranObligationScripClientWiseZoomErrorMessage) & TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            ' The scrip code and series are quoted again with the same single-quote doubling. An
            ' apostrophe in either value is escaped in both places.
            SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & Replace(TranObligationScripClientWiseZoomScripCode, "'", "''") & "'"
            SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & Replace(TranObligationScripClientWiseZoomScripSeries, "'", "''") & "'"

            ' Same strike, option type and expiry filters as the first half, applied under the
            ' same NCashOrFuturez = 1 condition.
            If NCashOrFuturez = 1 Then
                SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & TranObligationScripClientWiseZoomStrikePrice
                SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & Replace(TranObligationScripClientWiseZoomOptionType, "'", "''") & "'"
                SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
                SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & TranObligationScripClientWiseZoomExpiryDate.ToString(TranObligationScripClientWiseZoomErrorMessage) & TranObligationScripClientWiseZoomErrorMessage
            End If

            ' The second ServerAddress segment follows the same rule as the first: it is added
            ' only when the address is non-empty.
            If ServerAddress <> "" Then SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & ServerAddress & TranObligationScripClientWiseZoomErrorMessage

            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            ' The exchange code is the only value that appears just once. It is quoted and escaped
            ' like the scrip values, near the end of the string.
            SQLString = SQLString & TranObligationScripClientWiseZoomErrorMessage & Replace(TranObligationScripClientWiseZoomExchangeCode, "'", "''") & "'"
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage
            SQLString = SQLString + TranObligationScripClientWiseZoomErrorMessage

            ' Provider starts empty and is read after the fetch as a status text. Whatever it
            ' holds after the call decides whether the fetched table is kept.
            Dim Provider As String = ""
            ' Passes this instance, the finished query text, the credentials and the single
            ' extracted DataString field. The returned table replaces the empty DtTemp.
            DtTemp = AccessBhavcopyDetails.GetTranObligationScripClientWiseZoom(Me, SQLString, TranObligationScripClientWiseZoomLoginId, TranObligationScripClientWiseZoomPassword, TranObligationScripClientWiseZoomDataString, Provider)

            ' The first 18 characters must equal "Normal Processing!", which is exactly 18
            ' characters long. "Normal Processing! 42 rows" passes. "Timeout" fails, and so does
            ' an empty Provider, because Mid returns "" for it.
            If Mid(Provider, 1, 18) <> "Normal Processing!" Then
                ' Provider text is capped at 500 characters before it becomes the status. The
                ' method then exits, so the caller gets Nothing even though DtTemp may already
                ' hold rows.
                TranObligationScripClientWiseZoomErrorMessage = Left(Provider, 500)
                Exit Function
            End If

        Catch ex As Exception
            ' Any exception thrown here becomes an "Error: " status rather than propagating. The
            ' method then falls through to return whatever DtTemp held when the exception
            ' occurred.
            TranObligationScripClientWiseZoomErrorMessage = "Error: " + ex.Message
        Finally
            ' Runs on every path, including the early exits and the Catch. SaveInCSV therefore
            ' always sees this instance with its final status text and stored field values.
            Parent.SaveInCSV(Me)
        End Try
        ' Reached only after normal completion or after the Catch. It returns the fetched table,
        ' or the initial empty table if the fetch never ran.
        Return DtTemp
    End Function
End Class
