' Builds and runs a three-part UNION ALL query over daily price tables for one exchange segment
' and trading date, after first handing the raw input to TryImportRecords. The single public
' method copies its arguments into private fields, normalises the caller tag, and stops early with
' an empty table if the import step returns False. Every selected column is a blank string or zero
' except the four date columns, so the exchange code mainly decides which price rows, and so how
' many result rows, each part yields. FillClientInternalTradeDT runs the text with the login,
' password and the second segment of the data string; its table is kept in lastResult and
' returned, with errors in ClientInternalTradeErrorMessage.
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Math

Public NotInheritable Class clsClientInternalTrade
    Inherits ApexClass

    ''' <summary>
    ''' These fields hold the arguments of the most recent call and are overwritten at the start of
    ''' each call, so they describe only the latest run.
    ''' </summary>
    Private sLoginID As String
    Private sPassword As String
    Private sParameterXMLString As String
    Private sAsOnDate As Date
    Private sExchange As String
    Private bTradeOnsameTerm As Boolean
    Private sLocalOutPutDirectory As String
    Private sCalledFrom As String
    ''' <summary>
    ''' Shared between the early-exit, error and success paths; it is replaced with a fresh empty
    ''' table at the start of every call, so an early return never hands back the previous call's
    ''' rows.
    ''' </summary>
    Dim lastResult As New DataTable
    ''' <summary>
    ''' Cleared to an empty string on success and filled from sErrorMessage or the caught exception
    ''' otherwise; callers read it after the call returns.
    ''' </summary>
    Public ClientInternalTradeErrorMessage As String = String.Empty

    ''' <summary>
    ''' Returns the query result, or an empty table when the import or the fill step reports a
    ''' problem, or Nothing when an exception is caught, because the implicit return value is
    ''' assigned only just before each Exit Function and at the end of the Try.
    ''' </summary>
    Public Function ClientInternalTrade(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal AsOnDate As Date, ByVal Exchange As String, ByVal TradeOnsameTerm As Boolean, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable

        Try
            sLoginID = LoginId
            sPassword = Password
            ' Splits on the character produced by Chr(Val(vbCr)) and keeps the second piece; if
            ' DataString yields fewer than two pieces the index throws and control goes to the
            ' Catch, returning Nothing with the exception text in the error field.
            sParameterXMLString = Split(DataString, Chr(Val(vbCr)))(1)
            sAsOnDate = AsOnDate
            sExchange = Exchange
            bTradeOnsameTerm = TradeOnsameTerm
            sLocalOutPutDirectory = LocalOutPutDirectory
            sCalledFrom = CalledFrom

            Dim sSQLString As String = String.Empty
            Dim sErrorMessage As String
            ' Doubling single quotes keeps an exchange code that contains an apostrophe inside the
            ' quoted SQL literal where it is spliced into the WHERE clauses below.
            Dim sExchangeValue As String = Replace(sExchange, "'", "''")

            lastResult = New DataTable
            ' Case-insensitive: any caller value other than OracleIfTrade, including an empty one,
            ' is rewritten to Frontoffice before being passed to the import step.
            If UCase(sCalledFrom) <> UCase("OracleIfTrade") Then
                sCalledFrom = "Frontoffice"
            End If

            ' Receives the whole DataString, not just the second segment, and runs before any SQL
            ' is built; on False the method returns the empty table from lastResult and whatever
            ' message the error field already holds.
            If TryImportRecords(sLoginID, sPassword, DataString, sLocalOutPutDirectory, sCalledFrom, BranchCode, ComputerName) = False Then
                ClientInternalTradeErrorMessage = Me.ClientInternalTradeErrorMessage
                ClientInternalTrade = lastResult
                Exit Function
            End If

            ' First part of the union: its four date columns are the as-on date itself, whereas
            ' the second and third parts shift them by Settlement_Days working days.
            sSQLString = ""
            sSQLString = sSQLString & "Select '' As 'Broker_Code'"
            sSQLString = sSQLString & ", '' As 'Dealer_Code'"
            sSQLString = sSQLString & ", '' As 'Dealer_Name'"
            sSQLString = sSQLString & ", '' As 'Internal_Reference_No'"
            sSQLString = sSQLString & ", '' As 'Client_Code'"
            sSQLString = sSQLString & ", '' As 'Client_Sub_Code'"
            sSQLString = sSQLString & ", '' As 'Client_Name'"
            sSQLString = sSQLString & ", '' As 'BuyOrSell_Allocation'"
            sSQLString = sSQLString & ", "
            ' The "yyyy-MMM-dd" pattern writes the month as an abbreviated name, so the literal
            ' does not depend on day/month ordering, but the month text follows the current
            ' culture's abbreviations.
            sSQLString = sSQLString & " '" & Format(sAsOnDate, "yyyy-MMM-dd") & "' As 'Party_Payin_PayOut_Date',"
            sSQLString = sSQLString & " '" & Format(sAsOnDate, "yyyy-MMM-dd") & "' As 'Party_Payin_PayOut_Date',"
            sSQLString = sSQLString & " '" & Format(sAsOnDate, "yyyy-MMM-dd") & "' As 'Bank_Transaction_Date',"
            sSQLString = sSQLString & " '" & Format(sAsOnDate, "yyyy-MMM-dd") & "' As 'Actual_TransactionDate'"
            sSQLString = sSQLString & ", '' As 'Product'"
            sSQLString = sSQLString & ", '' As 'Auction'"
            sSQLString = sSQLString & ", '' As 'Exchange_Code'"
            sSQLString = sSQLString & ", '' As 'Instrument_Name_Isin'"
            sSQLString = sSQLString & ", '' As 'Internal_TransactionType'"
            sSQLString = sSQLString & ", '' As 'Instrument_Type'"
            sSQLString = sSQLString & ", '' As 'Scrip_Code'"
            ' Trade_Quantity is the only numeric placeholder; every part of the union uses the
            ' same columns in the same order, which UNION ALL requires.
            sSQLString = sSQLString & ", 0 As 'Trade_Quantity'"
            sSQLString = sSQLString & ", '' As 'Trade_Rate'"
            sSQLString = sSQLString & ", '' As 'Brokerage_Amount'"
            sSQLString = sSQLString & ", '' As 'Deposidory_Charges_Amount'"
            sSQLString = sSQLString & ", '' As 'Other_Exch_Charges_Amount'"
            sSQLString = sSQLString & ", '' As 'Other_Exch_Charges_Name'"
            sSQLString = sSQLString & ", '' As 'Service_Tax_Amount'"
            sSQLString = sSQLString & ", '' As 'Swachbharat_Cess_Amount'"
            sSQLString = sSQLString & ", '' As 'Krishibhavan_Cess_Amount'"
            sSQLString = sSQLString & ", '' As 'STT_Amount'"
            sSQLString = sSQLString & ", '' As 'Stamp_Duty_Amount'"
            sSQLString = sSQLString & ", '' As 'SEBI_Turnover_Percentage'"
            sSQLString = sSQLString & ", '' As 'SEBI_Turnover_Amount'"
            sSQLString = sSQLString & ", '' As 'Ecess_On_Other_Amt_Percentage'"
            sSQLString = sSQLString & ", '' As 'Ecess_On_Other_Amt'"

            If UCase(sExchange) = UCase("CM") Then
                ' The database name comes from the day before the as-on date, and the same lookup
                ' is repeated for every table reference in all three parts.
                sSQLString = sSQLString & " From " & CommonFunctions.GetDailyDataDatabaseToUse(sAsOnDate.AddDays(-1))
                sSQLString = sSQLString & " .dbo.Actual_Scrip_Prices_CM p1"
            Else
                sSQLString = sSQLString & " From " & CommonFunctions.GetDailyDataDatabaseToUse(sAsOnDate.AddDays(-1))
                ' A comma join with no condition of its own; the link between p1 and p2 for non-CM
                ' segments is added later as CM_Link_Code = p2.Scrip_Code.
                sSQLString = sSQLString & " .dbo.Actual_Scrip_Prices p1, "
                sSQLString = sSQLString & " " & CommonFunctions.GetDailyDataDatabaseToUse(sAsOnDate.AddDays(-1))
                sSQLString = sSQLString & " .dbo.Actual_Scrip_Prices_CM p2"
            End If


            ' The CD and CM segments filter only on date and exchange. Other segments are narrowed to
            ' index futures (FUTIDX linked to INDEX) with 0 to 8 days to expiry, positive volume
            ' and a non-empty lot and CM link code.
            If UCase(sExchange) = UCase("CD") Or UCase(sExchange) = UCase("CM") Then
                sSQLString = sSQLString & " Where p1.Trade_Date = '" & Format(sAsOnDate, "yyyy-MMM-dd") & "'"
                sSQLString = sSQLString & " and p1.Exchange_Code = '" & sExchangeValue & "'"
            Else
                sSQLString = sSQLString & " Where p2.Trade_Date = '" & Format(sAsOnDate, "yyyy-MMM-dd") & "'"
                sSQLString = sSQLString & " and p1.Trade_Date = '" & Format(sAsOnDate, "yyyy-MMM-dd") & "'"
                sSQLString = sSQLString & " and p1.Exchange_Code = '" & sExchangeValue & "'"

                sSQLString = sSQLString & " And p1.Link_Instrument_Type = 'INDEX'"
                sSQLString = sSQLString & " And p1.Instrument_Type = 'FUTIDX'"
                sSQLString = sSQLString & " And p1.Trade_Date = p2.Trade_Date"
                sSQLString = sSQLString & " And p1.Actual_Closing_Mkt_Lot <> ''"
                sSQLString = sSQLString & " And p1.Actual_Volume > 0"
                sSQLString = sSQLString & " And p1.Days_to_Expiry between 0 and 8"
                sSQLString = sSQLString & " And p1.CM_Link_Code <> ''"
            End If

            ' For CM only the single CM table is in scope, so the lot and volume filters go on p1;
            ' every other segment instead ties the derivative row to its cash row through the link
            ' code.
            If UCase(sExchange) = UCase("CM") Then
                sSQLString = sSQLString & " And p1.Actual_Closing_Mkt_Lot <> ''"
                sSQLString = sSQLString & " And p1.Actual_Volume > 0"
            Else
                sSQLString = sSQLString & " And p1.CM_Link_Code = p2.Scrip_Code"
            End If


            sSQLString = sSQLString & ""
            sSQLString = sSQLString & " "
            ' UNION ALL keeps duplicate rows, so a price row matched by more than one part appears
            ' once per part.
            sSQLString = sSQLString & " Union All"

            sSQLString = sSQLString & " Select '' As 'Broker_Code'"
            sSQLString = sSQLString & ", '' As 'Dealer_Code'"
            sSQLString = sSQLString & ", '' As 'Dealer_Name'"
            sSQLString = sSQLString & ", '' As 'Internal_Reference_No'"
            sSQLString = sSQLString & ", '' As 'Client_Code'"
            sSQLString = sSQLString & ", '' As 'Client_Sub_Code'"
            sSQLString = sSQLString & ", '' As 'Client_Name'"
            sSQLString = sSQLString & ", '' As 'BuyOrSell_Allocation'"
            sSQLString = sSQLString & ", "
            ' Dates here come from axisdb.AddWorkingDays applied to the as-on date and
            ' Settlement_Days, so they can differ from row to row unlike the first part's fixed
            ' literal.
            sSQLString = sSQLString & " axisdb.AddWorkingDays('" & Format(sAsOnDate, "yyyy-MMM-dd") & "',Settlement_Days) As 'Party_Payin_PayOut_Date',"
            sSQLString = sSQLString & " axisdb.AddWorkingDays('" & Format(sAsOnDate, "yyyy-MMM-dd") & "',Settlement_Days) As 'Party_Payin_PayOut_Date',"
            sSQLString = sSQLString & " axisdb.AddWorkingDays('" & Format(sAsOnDate, "yyyy-MMM-dd") & "',Settlement_Days) As 'Bank_Transaction_Date',"
            sSQLString = sSQLString & " axisdb.AddWorkingDays('" & Format(sAsOnDate, "yyyy-MMM-dd") & "',Settlement_Days) As 'Actual_TransactionDate'"
            sSQLString = sSQLString & ", '' As 'Product'"
            sSQLString = sSQLString & ", '' As 'Auction'"
            sSQLString = sSQLString & ", '' As 'Exchange_Code'"
            sSQLString = sSQLString & ", '' As 'Instrument_Name_Isin'"
            sSQLString = sSQLString & ", '' As 'Internal_TransactionType'"
            sSQLString = sSQLString & ", '' As 'Instrument_Type'"
            sSQLString = sSQLString & ", '' As 'Scrip_Code'"
            sSQLString = sSQLString & ", 0 As 'Trade_Quantity'"
            sSQLString = sSQLString & ", '' As 'Trade_Rate'"
            sSQLString = sSQLString & ", '' As 'Brokerage_Amount'"
            sSQLString = sSQLString & ", '' As 'Deposidory_Charges_Amount'"
            sSQLString = sSQLString & ", '' As 'Other_Exch_Charges_Amount'"
            sSQLString = sSQLString & ", '' As 'Other_Exch_Charges_Name'"
            sSQLString = sSQLString & ", '' As 'Service_Tax_Amount'"
            sSQLString = sSQLString & ", '' As 'Swachbharat_Cess_Amount'"
            sSQLString = sSQLString & ", '' As 'Krishibhavan_Cess_Amount'"
            sSQLString = sSQLString & ", '' As 'STT_Amount'"
            sSQLString = sSQLString & ", '' As 'Stamp_Duty_Amount'"
            sSQLString = sSQLString & ", '' As 'SEBI_Turnover_Percentage'"
            sSQLString = sSQLString & ", '' As 'SEBI_Turnover_Amount'"
            sSQLString = sSQLString & ", '' As 'Ecess_On_Other_Amt_Percentage'"
            sSQLString = sSQLString & ", '' As 'Ecess_On_Other_Amt'"

            ' Both branches read the same CM table as p2; the segment only changes the filters
            ' that follow.
            If UCase(sExchange) = UCase("CM") Then
                sSQLString = sSQLString & " From " & CommonFunctions.GetDailyDataDatabaseToUse(sAsOnDate.AddDays(-1))
                sSQLString = sSQLString & " .dbo.Actual_Scrip_Prices_CM p2"
            Else
                sSQLString = sSQLString & " From " & CommonFunctions.GetDailyDataDatabaseToUse(sAsOnDate.AddDays(-1))
                sSQLString = sSQLString & " .dbo.Actual_Scrip_Prices_CM p2"
            End If


            ' CD filters p2 directly on date and exchange; every other segment, CM included, joins
            ' the derivative price table and filters on p1's exchange code, so for CM the
            ' index-future conditions also apply.
            If UCase(sExchange) = UCase("CD") Then
                sSQLString = sSQLString & " Where p2.Trade_Date = '" & Format(sAsOnDate, "yyyy-MMM-dd") & "'"
                sSQLString = sSQLString & " and p2.Exchange_Code = '" & sExchangeValue & "'"
            Else
                ' A p2 row matches a p1 row dated on the same day or on p1's next trade date; with
                ' p2 limited to the as-on date, p1 rows from the as-on date or the previous
                ' trading day can qualify.
                sSQLString = sSQLString & " Inner Join " & CommonFunctions.GetDailyDataDatabaseToUse(sAsOnDate.AddDays(-1)) & ".dbo.Actual_Scrip_Prices p1 On p2.Trade_Date in (p1.Trade_Date,p1.Next_Trade_Date)"
                sSQLString = sSQLString & " Where p2.Trade_Date in ('" & Format(sAsOnDate, "yyyy-MMM-dd") & "')"
                sSQLString = sSQLString & " and p1.Exchange_Code = '" & sExchangeValue & "'"
                sSQLString = sSQLString & " And p1.Link_Instrument_Type = 'INDEX'"
                sSQLString = sSQLString & " And p1.Instrument_Type = 'FUTIDX'"
                sSQLString = sSQLString & " And p2.Next_Trade_Date = p1.Next_Trade_Date"
                sSQLString = sSQLString & " And p1.Actual_Closing_Mkt_Lot <> ''"
                sSQLString = sSQLString & " And p1.Actual_Volume > 0"
                sSQLString = sSQLString & " And p1.Days_to_Expiry between 0 and 8"
            End If

            If UCase(sExchange) = UCase("CM") Then
                sSQLString = sSQLString & " And p2.Actual_Closing_Mkt_Lot <> ''"
                sSQLString = sSQLString & " And p2.Actual_Volume > 0"
            Else
                ' Non-CM segments pair each future with its cash row through p2.Link_Scrip_Code,
                ' the reverse direction of the first part's link.
                sSQLString = sSQLString & " And p1.Scrip_Code = p2.Link_Scrip_Code"
            End If
            ' Appended for every segment, after either branch above.
            sSQLString = sSQLString & " And p1.CM_Link_Code <> ''"

            sSQLString = sSQLString & " "
            sSQLString = sSQLString & " Union All"

            ' Third part: same columns and date logic as the second, differing only in the join
            ' direction and the final non-empty link-code check on p2 rather than p1.
            sSQLString = sSQLString & " Select '' As 'Broker_Code'"
            sSQLString = sSQLString & ", '' As 'Dealer_Code'"
            sSQLString = sSQLString & ", '' As 'Dealer_Name'"
            sSQLString = sSQLString & ", '' As 'Internal_Reference_No'"
            sSQLString = sSQLString & ", '' As 'Client_Code'"
            sSQLString = sSQLString & ", '' As 'Client_Sub_Code'"
            sSQLString = sSQLString & ", '' As 'Client_Name'"
            sSQLString = sSQLString & ", '' As 'BuyOrSell_Allocation'"
            sSQLString = sSQLString & ", "
            sSQLString = sSQLString & " axisdb.AddWorkingDays('" & Format(sAsOnDate, "yyyy-MMM-dd") & "',Settlement_Days) As 'Party_Payin_PayOut_Date',"
            sSQLString = sSQLString & " axisdb.AddWorkingDays('" & Format(sAsOnDate, "yyyy-MMM-dd") & "',Settlement_Days) As 'Party_Payin_PayOut_Date',"
            sSQLString = sSQLString & " axisdb.AddWorkingDays('" & Format(sAsOnDate, "yyyy-MMM-dd") & "',Settlement_Days) As 'Bank_Transaction_Date',"
            sSQLString = sSQLString & " axisdb.AddWorkingDays('" & Format(sAsOnDate, "yyyy-MMM-dd") & "',Settlement_Days) As 'Actual_TransactionDate'"
            sSQLString = sSQLString & ", '' As 'Product'"
            sSQLString = sSQLString & ", '' As 'Auction'"
            sSQLString = sSQLString & ", '' As 'Exchange_Code'"
            sSQLString = sSQLString & ", '' As 'Instrument_Name_Isin'"
            sSQLString = sSQLString & ", '' As 'Internal_TransactionType'"
            sSQLString = sSQLString & ", '' As 'Instrument_Type'"
            sSQLString = sSQLString & ", '' As 'Scrip_Code'"
            sSQLString = sSQLString & ", 0 As 'Trade_Quantity'"
            sSQLString = sSQLString & ", '' As 'Trade_Rate'"
            sSQLString = sSQLString & ", '' As 'Brokerage_Amount'"
            sSQLString = sSQLString & ", '' As 'Deposidory_Charges_Amount'"
            sSQLString = sSQLString & ", '' As 'Other_Exch_Charges_Amount'"
            sSQLString = sSQLString & ", '' As 'Other_Exch_Charges_Name'"
            sSQLString = sSQLString & ", '' As 'Service_Tax_Amount'"
            sSQLString = sSQLString & ", '' As 'Swachbharat_Cess_Amount'"
            sSQLString = sSQLString & ", '' As 'Krishibhavan_Cess_Amount'"
            sSQLString = sSQLString & ", '' As 'STT_Amount'"
            sSQLString = sSQLString & ", '' As 'Stamp_Duty_Amount'"
            sSQLString = sSQLString & ", '' As 'SEBI_Turnover_Percentage'"
            sSQLString = sSQLString & ", '' As 'SEBI_Turnover_Amount'"
            sSQLString = sSQLString & ", '' As 'Ecess_On_Other_Amt_Percentage'"
            sSQLString = sSQLString & ", '' As 'Ecess_On_Other_Amt'"

            If UCase(sExchange) = UCase("CM") Then
                sSQLString = sSQLString & " From " & CommonFunctions.GetDailyDataDatabaseToUse(sAsOnDate.AddDays(-1))
                sSQLString = sSQLString & " .dbo.Actual_Scrip_Prices_CM p2"
            Else
                sSQLString = sSQLString & " From " & CommonFunctions.GetDailyDataDatabaseToUse(sAsOnDate.AddDays(-1))
                sSQLString = sSQLString & " .dbo.Actual_Scrip_Prices_CM p2"
            End If


            If UCase(sExchange) = UCase("CD") Then
                sSQLString = sSQLString & " Where p2.Trade_Date = '" & Format(sAsOnDate, "yyyy-MMM-dd") & "'"
                sSQLString = sSQLString & " and p2.Exchange_Code = '" & sExchangeValue & "'"
            Else
                ' Reversed relative to the second part: p1 must be dated on p2's trade date or
                ' p2's next trade date, so with p2 on the as-on date p1 rows from the as-on date
                ' or the following trading day can qualify.
                sSQLString = sSQLString & " Inner Join " & CommonFunctions.GetDailyDataDatabaseToUse(sAsOnDate.AddDays(-1)) & ".dbo.Actual_Scrip_Prices p1 On p1.Trade_Date in (p2.Trade_Date,p2.Next_Trade_Date)"
                sSQLString = sSQLString & " Where p2.Trade_Date in ('" & Format(sAsOnDate, "yyyy-MMM-dd") & "')"
                sSQLString = sSQLString & " and p1.Exchange_Code = '" & sExchangeValue & "'"
                sSQLString = sSQLString & " And p1.Link_Instrument_Type = 'INDEX'"
                sSQLString = sSQLString & " And p1.Instrument_Type = 'FUTIDX'"
                sSQLString = sSQLString & " And p2.Next_Trade_Date = p1.Next_Trade_Date"
                sSQLString = sSQLString & " And p1.Actual_Closing_Mkt_Lot <> ''"
                sSQLString = sSQLString & " And p1.Actual_Volume > 0"
                ' Days_to_Expiry between 0 and 8 is inclusive at both ends, so a future expiring
                ' on the as-on date (0) and one eight days out both pass.
                sSQLString = sSQLString & " And p1.Days_to_Expiry between 0 and 8"
            End If

            If UCase(sExchange) = UCase("CM") Then
                sSQLString = sSQLString & " And p2.Actual_Closing_Mkt_Lot <> ''"
                sSQLString = sSQLString & " And p2.Actual_Volume > 0"
            Else
                sSQLString = sSQLString & " And p1.Scrip_Code = p2.Link_Scrip_Code"
            End If
            ' Here the non-empty check is on p2's link code, while the second part checks p1's.
            sSQLString = sSQLString & " And p2.CM_Link_Code <> ''"

            sSQLString = sSQLString & " "
            sSQLString = sSQLString & " "

            sErrorMessage = String.Empty

            ' The login, password and parameter segment go to FillClientInternalTradeDT with the
            ' finished SQL; the check below relies on that call writing any failure text into
            ' sErrorMessage.
            lastResult = FillClientInternalTradeDT(Me, sSQLString, sLoginID, sPassword, sParameterXMLString, sErrorMessage)

            ' On a reported error the table returned by the fill step is still handed back,
            ' together with the message.
            If (sErrorMessage <> "") Then
                Me.ClientInternalTradeErrorMessage = sErrorMessage
                ClientInternalTrade = lastResult
                Exit Function
            End If
            ' A successful run clears any message left from an earlier call on the same instance.
            Me.ClientInternalTradeErrorMessage = ""
            ClientInternalTrade = lastResult

        Catch exp As Exception
            ' The exception is converted to text by CatchExceptionInXML and stored; no table is
            ' assigned here, so the caller receives Nothing.
            ClientInternalTradeErrorMessage = CatchExceptionInXML(exp)
        End Try
        ' Returns the implicit function value, set only on the three assigned paths above.
        Return ClientInternalTrade
    End Function

End Class
