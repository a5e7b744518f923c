' Builds and runs one SQL Server query that reports, per scrip, the net open position and the
' day's sell executions for one login on one transaction date, and returns the grouped rows as a
' DataTable. The one public method first stores its inputs in private fields. When a caller tag is
' given, it runs the inherited TryImportRecords step. It then assembles the query text by
' concatenation and hands it to the inherited ExecuteCIDashboardDataTable. Failures return Nothing
' and leave the reason in ScripWiseMarketLimitErrorMessage, which a successful call clears.
Imports System.Data.SqlClient
Imports System.Web

Public NotInheritable Class clsScripWiseMarketLimit
    Inherits ApexClass
    ''' <summary>
    ''' Callers read this after a Nothing result; it holds the import error, the query error or the
    ''' exception text of the most recent call.
    ''' </summary>
    Public ScripWiseMarketLimitErrorMessage As String = String.Empty
#Region "Private Variables"
    Private _LoginId As String
    Private _Password As String
    Private _DataString As String
    Private _TransactionDate As Date
    Private _LocalOutPutDirectory As String = String.Empty
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Exchange is a pipe-separated list such as NSE|NFO, and a blank value falls back to that
    ''' list. TransactionDate is formatted as yyyyMMdd in every filter, so only its date part
    ''' matters.
    ''' </summary>
    Public Function ScripWiseMarketLimit(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String _
                                             , ByVal TransactionDate As Date, ByVal Exchange As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, _
                                             ByVal BranchCode As String, ByVal ComputerName As String, ByVal IsNearMonthScripOnly As Boolean) As DataTable
        Try
            _LoginId = LoginId
            _Password = Password
            ' Needs a live HTTP request: outside one, HttpContext.Current is Nothing, and the
            ' resulting exception is caught below so the call returns Nothing.
            _DataString = HttpContext.Current.Server.UrlDecode(DataString)
            _TransactionDate = TransactionDate
            _LocalOutPutDirectory = LocalOutPutDirectory
            Dim SqlStr As String = String.Empty
            Dim DsResult As New DataTable
            ' A Nothing string compares equal to "" in Visual Basic, so both a null and an empty
            ' CalledFrom skip the import.
            If CalledFrom <> "" Then
                ' A False result aborts the query and reports the import's error. The raw
                ' DataString goes to the import, and the decoded one goes to the query call.
                If Not TryImportRecords(_LoginId, _Password, DataString, _LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) Then
                    ScripWiseMarketLimitErrorMessage = Me.ErrorMessage
                    Return Nothing
                End If
            End If

            ' OpenQty, NetOpenQty and TotalNetQty are the same sum, and the other quantity and
            ' value columns here are constant zeros. For example, a scrip whose inner rows carry
            ' NetOpenQty 50 and -20 reports 30 in all three quantity columns.
            SqlStr = SqlStr & "SELECT ScripCode, ScripName, SUM(NetOpenQty) AS OpenQty, SUM(NetOpenValue) as OpenValue, SUM(ExecutedQuantity) AS ExecutedQty, "
            SqlStr = SqlStr & "SUM(ExecutedValue) AS ExecutedValue, SUM(NetOpenQty) AS NetOpenQty, SUM(NetOpenValue) as NetOpenValue, CAST(0 as DECIMAL(14,2)) AS NetExecutedQty, "
            SqlStr = SqlStr & "CAST(0 as DECIMAL(14,2)) AS NetExecutedValue, SUM(NetOpenQty) AS TotalNetQty, SUM(NetOpenValue) + CAST(0 as DECIMAL(14,2)) AS TotalNetValue, "
            SqlStr = SqlStr & "CAST(0 as DECIMAL(14,2)) AS AvailableQty, CAST(0 as DECIMAL(14,2)) AS AvailableValue, CAST(0 as DECIMAL(14,2)) as MarginBlocked, "
            SqlStr = SqlStr & "CAST(0 as DECIMAL(14,2)) AS ShortageValue "
            SqlStr = SqlStr & " FROM ("
            ' ScripName joins Exch, Symbol, the expiry in style 106 (dd mon yyyy), the option type
            ' and the strike with single spaces. The ORDER BY below counts character positions in
            ' this text.
            SqlStr = SqlStr & "SELECT ExchEql AS ScripCode, Exch + ' ' + Symbol + ' ' + CONVERT(VARCHAR(12),convert(datetime,Expirydate,111),106) "
            SqlStr = SqlStr & "+ ' ' + optiontype + ' ' + CONVERT(VARCHAR(38),StrikePrice) AS ScripName, NetQty AS NetOpenQty, NetVal AS NetOpenValue, "
            SqlStr = SqlStr & "CAST(0 as DECIMAL(14,2)) AS ExecutedQuantity, CAST(0 as DECIMAL(14,2)) AS ExecutedValue "
            SqlStr = SqlStr & "FROM dbo.fnPRRiskPosition "
            ' Single quotes are doubled because the list is spliced into string literals, and the
            ' later filters wrap both sides of the match in pipes.
            Dim ExchangeList As String = If(Trim(Exchange) = "", "NSE|NFO", Trim(Exchange).Replace("'", "''"))
            ' First position source: the risk-position function called with argument 2 and the
            ' requested exchange list, keeping rows with a non-zero NetQty.
            SqlStr = SqlStr & "('" & Format(_TransactionDate, "yyyyMMdd") & "', '" & _LoginId.Replace("'", "''") & "', '" & _LoginId.Replace("'", "''") & "', 2, '" & ExchangeList & "', '', 0) WHERE NetQty <> 0 "
            SqlStr = SqlStr & "UNION ALL "
            SqlStr = SqlStr & "SELECT ExchEql AS ScripCode, Exch + ' ' + Symbol + ' ' + CONVERT(VARCHAR(12),convert(datetime,Expirydate,111),106) "
            SqlStr = SqlStr & "+ ' ' + optiontype + ' ' + CONVERT(VARCHAR(38),StrikePrice) AS ScripName, Exchqty AS NetOpenQty, ExchVal AS NetOpenValue, "
            SqlStr = SqlStr & "CAST(0 as DECIMAL(14,2)) AS ExecutedQuantity, CAST(0 as DECIMAL(14,2)) AS ExecutedValue "
            SqlStr = SqlStr & "FROM dbo.fnPRRiskPosition "
            ' Second source: the same function with argument 1 and a fixed NSE|NFO sixth argument,
            ' adding Exchqty and ExchVal. A scrip present in both sources has both amounts summed.
            SqlStr = SqlStr & "('" & Format(_TransactionDate, "yyyyMMdd") & "', '" & _LoginId.Replace("'", "''") & "', '" & _LoginId.Replace("'", "''") & "', 1, '" & ExchangeList & "', 'NSE|NFO', 0) "
            SqlStr = SqlStr & "WHERE Exchqty <> 0 "
            SqlStr = SqlStr & "UNION ALL "
            ' Constant zero rows. After grouping, the '12345678910' DUMMY group also collects the
            ' equity sell trades below, because that branch reuses this code and name.
            SqlStr = SqlStr & "SELECT '12345678910' AS ScripCode, 'DUMMY' AS ScripName, 0 AS NetOpenQty, 0 AS NetOpenValue, "
            SqlStr = SqlStr & "CAST(0 as DECIMAL(14,2)) AS ExecutedQuantity, CAST(0 as DECIMAL(14,2)) AS ExecutedValue "
            SqlStr = SqlStr & "UNION ALL "
            SqlStr = SqlStr & "SELECT '12345678911' AS ScripCode, 'DUMMY' AS ScripName, 0 AS NetOpenQty, 0 AS NetOpenValue, "
            SqlStr = SqlStr & "CAST(0 as DECIMAL(14,2)) AS ExecutedQuantity, CAST(0 as DECIMAL(14,2)) AS ExecutedValue "
            SqlStr = SqlStr & "UNION ALL "
            SqlStr = SqlStr & "SELECT '12345678911' AS ScripCode, 'DUMMY' AS ScripName, 0 AS NetOpenQty, 0 AS NetOpenValue, "
            SqlStr = SqlStr & "CAST(0 as DECIMAL(14,2)) AS ExecutedQuantity, CAST(0 as DECIMAL(14,2)) AS ExecutedValue "
            If IsNearMonthScripOnly Then
                SqlStr = SqlStr & "AND datename(month,convert(datetime,Expirydate,111)) = datename(month,'" & Format(_TransactionDate, "yyyyMMdd") & "') "
            Else
                SqlStr = SqlStr & "AND 'a' <> 'a' "
            End If
            SqlStr = SqlStr & "UNION ALL "
            SqlStr = SqlStr & "SELECT ExchEql AS ScripCode, Exch + ' ' + Symbol + ' ' + CONVERT(VARCHAR(12),convert(datetime,Expirydate,111),106) "
            SqlStr = SqlStr & "+ ' ' + optiontype + ' ' + CONVERT(VARCHAR(38),StrikePrice) AS ScripName, "
            SqlStr = SqlStr & "CAST(0 as DECIMAL(14,2)) AS OpenQty, CAST(0 as DECIMAL(14,2)) AS OpenValue, "
            ' Each sell trade adds quantity times rate, so 100 sold at 25.50 adds 2550.00 to the
            ' scrip's ExecutedValue.
            SqlStr = SqlStr & "Quantity as ExecutedQuantity, Quantity * RATE as ExecutedValue "
            SqlStr = SqlStr & "FROM UserPositions.dbo.FOTRADES "
            SqlStr = SqlStr & "WHERE tradedate = '" & Format(_TransactionDate, "yyyyMMdd") & "' "
            SqlStr = SqlStr & "AND Clcode = '" & _LoginId.Replace("'", "''") & "' "
            SqlStr = SqlStr & "AND BuySell = 'S' "
            ' The pipes make this an exact token match. With the list NSE|NFO the text searched is
            ' |NSE|NFO|, so NFO matches as a whole code.
            SqlStr = SqlStr & "AND CHARINDEX('|' + Exchange + '|', '|" & ExchangeList & "|') > 0 "
            ' With the exchange filter above, futures and options trades appear only when the
            ' Exchange list names NFO or BFO.
            SqlStr = SqlStr & "AND Exchange IN ('NFO', 'BFO') "
            SqlStr = SqlStr & "UNION ALL "
            SqlStr = SqlStr & "SELECT '12345678910' AS ScripCode, 'DUMMY' AS ScripName, "
            SqlStr = SqlStr & "CAST(0 as DECIMAL(14,2)) AS OpenQty, CAST(0 as DECIMAL(14,2)) AS OpenValue, "
            SqlStr = SqlStr & "Quantity as ExecutedQuantity , Quantity * RATE as ExecutedValue "
            ' Equity sells are not split by scrip. Every one is labelled '12345678910' DUMMY, so
            ' their quantities and values add up on that single row.
            SqlStr = SqlStr & "FROM UserPositions.dbo.EQTRADES "
            SqlStr = SqlStr & "WHERE Tradedate = '" & Format(_TransactionDate, "yyyyMMdd") & "' "
            SqlStr = SqlStr & "AND Clcode = '" & _LoginId.Replace("'", "''") & "' "
            SqlStr = SqlStr & "AND BuySell = 'S' "
            SqlStr = SqlStr & "AND CHARINDEX('|' + Exchange + '|', '|" & ExchangeList & "|') + CHARINDEX(CASE Exchange WHEN 'NSE' THEN '|NFO|' ELSE '|BFO|' END, '|" & ExchangeList & "|') > 0 "
            ' With the exchange filter above, equity trades appear when the Exchange list names NSE
            ' or BSE, or NFO or BFO, the F&O exchange of the same market.
            SqlStr = SqlStr & "AND Exchange IN ('NSE','BSE') "
            SqlStr = SqlStr & ") AS A "
            SqlStr = SqlStr & "GROUP BY ScripCode, ScripName "
            ' Sorts first by characters 5 to 14, which follow a three-letter exchange code and a
            ' space, then by a numeric tail. The nested LEN calls reduce to the text from position
            ' 16 to the end. For a 20-character name, 14..20 is 7 long and 15..20 is 6, so 16..20
            ' is tested. Only an all-digit tail is converted to int; any other tail, or an empty
            ' one, sorts as 0.
            SqlStr = SqlStr & "ORDER BY SUBSTRING(ScripName, 5, 10), CASE WHEN substring(ScripName,16,LEN(substring(ScripName,15,LEN(substring(ScripName,14,LEN(ScripName)))))) NOT LIKE '%[^0-9]%' THEN convert(int,substring(ScripName,16,LEN(substring(ScripName,15,LEN(substring(ScripName,14,LEN(ScripName))))))) ELSE 0 END"
            Dim ErrorMessage As String = String.Empty
            ' The decoded DataString goes to the query call, and ErrorMessage comes back filled
            ' when the query fails.
            DsResult = ExecuteCIDashboardDataTable(SqlStr, _LoginId, _Password, _DataString, ErrorMessage)
            ' Any non-empty message counts as failure, and Nothing is returned in place of the
            ' table.
            If Mid(ErrorMessage, 1, 1) <> "" Then
                ScripWiseMarketLimitErrorMessage = Mid(ErrorMessage, 1)
                Return Nothing
            End If
            ' Cleared on success so an earlier call's error does not stay in the public field.
            ScripWiseMarketLimitErrorMessage = ""
            Return DsResult
        Catch ex As Exception
            Dim Trace As New StackTrace(ex, True)
            Dim LineNo As Integer = Trace.GetFrame(Trace.FrameCount - 1).GetFileLineNumber()
            ScripWiseMarketLimitErrorMessage = String.Format("[{0}]ERROR IN DLL ScripWiseMarketLimit :[{1}]", ex.Message, "ScripWiseMarketLimit", System.Reflection.MethodBase.GetCurrentMethod().Name, LineNo)
            Return Nothing
        End Try
    End Function
#End Region

End Class
