' Builds one SQL query as a UNION of three SELECTs over transactions (obligation type O,
' obligation type E and the configuration type), runs it, and returns the rows as a DataTable.
' TransactionMainObligation first copies its inputs into the private fields and calls
' TryImportRecords, and only then assembles the SQL, taking filters, template literals and the
' text after each FROM from ReportingCommon. When TurnOverOnStrikePrice is set, the O and
' configuration branches gain extra strike-price UNION parts, and the O branch reads its
' underlying price from a ReportingCommon expression. The outcome is left in
' TranObligationErrorMessage, and the reporting connection is released on every exit.
Option Compare Text

''' <summary>
''' Keeps the inputs of the latest TransactionMainObligation call in private fields and reports its
''' status through TranObligationErrorMessage, so a caller reads that field after each call rather
''' than relying on the returned table alone.
''' </summary>
Public NotInheritable Class TransactionObligation
    Inherits ApexClass

    'Private Member Variables
    Dim privateLogin, privatePassword, privateDataString As String
    ''' <summary>
    ''' The report date that every date filter below is built from, including the expiry-date match
    ''' in the E branch.
    ''' </summary>
    Dim privateTransactionDate As DateTime
    ''' <summary>
    ''' Switches both the UNDERLYING_PRICE expression in the O branch and whether extra strike-price
    ''' UNION parts are added after the O and configuration branches.
    ''' </summary>
    Dim privateTurnOverOnStrikePrice As Boolean
    ''' <summary>
    ''' Written, with quotes doubled, into every returned row as the constant INPUT_FILE_NAME
    ''' column.
    ''' </summary>
    Dim privateLocalOutPutDirectory As String

    ''' <summary>
    ''' Set to "Success" at the start of each call and replaced by a connection, query or exception
    ''' message when something fails.
    ''' </summary>
    Public TranObligationErrorMessage As String

    ''' <summary>
    ''' Returns ReportingCommon.SqlTableNull when the import step or the query reports failure;
    ''' after an exception it returns the table as it stood, so TranObligationErrorMessage is the
    ''' reliable status. BranchCode and ComputerName are only forwarded to TryImportRecords.
    ''' </summary>
    Public Function TransactionMainObligation(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As DateTime, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal TurnOverOnStrikePrice As Boolean, ByVal ComputerName As String) As DataTable
        ' Stays an empty DataTable unless the query result is assigned, and that is what an
        ' exception before that point returns.
        Dim ReturnTransactionObligtionDataTable As New DataTable
        Dim TransactionObligtionSql As String
        Try
            ' Reset first so a message left by an earlier call on the same instance does not
            ' survive a successful run.
            TranObligationErrorMessage = "Success"

            privateLogin = LoginId
            privatePassword = Password
            ' Spaces are trimmed, the text uppercased, then outer tabs removed: " ab" followed by
            ' a tab becomes "AB".
            privateDataString = UCase(Trim(DataString)).Trim(Chr(9))
            privateLocalOutPutDirectory = LocalOutPutDirectory
            privateTransactionDate = TransactionDate
            privateTurnOverOnStrikePrice = TurnOverOnStrikePrice
            ' TryImportRecords receives DataString exactly as passed in, while the query later
            ' gets the normalised copy. Execution continues only when it returns False; a True
            ' result ends the call below.
            If Not TryImportRecords(privateLogin, privatePassword, DataString, privateLocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) Then

            Else
                ' The message comes from ReportingDbConnection, not from TryImportRecords itself.
                TranObligationErrorMessage = ReportingDbConnection.ConnectionErrorMsg
                ' Returning here still runs the Finally block, so the connection is released.
                Return ReportingCommon.SqlTableNull
            End If

            ' Both values are embedded inside single-quoted SQL literals, so each quote is
            ' doubled: a directory named Rep's becomes Rep''s and the literal stays closed.
            Dim SqlOutPutDirectory As String = Replace(privateLocalOutPutDirectory, "'", "''")
            Dim SqlCalledFrom As String = Replace(CalledFrom, "'", "''")

            'IF Business is O
            TransactionObligtionSql = ""
            ' First branch of the UNION: transactions of obligation type O. Its column aliases
            ' name the columns of the returned DataTable, since UNION takes result names from the
            ' first SELECT.
            TransactionObligtionSql = TransactionObligtionSql + " SELECT "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.COMMODITY_CODE, "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.COMMODITY_NAME, "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.PERIOD_OF_OBLIGATION COMMODITY_PERIOD_OF_OBLIGATION, "
            ' TRANSACTION_DATE is returned as text, while TRADE_DATE is parsed from its
            ' description into a date, so the two columns differ in type.
            TransactionObligtionSql = TransactionObligtionSql + " TO_CHAR(TRANSACTIONS.TRANSACTION_TIME,'dd-Mon-yyyy') TRANSACTION_DATE, "
            TransactionObligtionSql = TransactionObligtionSql + " TO_DATE(TRADE_DATE.TRADE_DATE_DESCRIPTION,'dd-Mon-yyyy') TRADE_DATE, "
            TransactionObligtionSql = TransactionObligtionSql + " EXPIRY.SETTLEMENT_CYCLE_DESCRIPTION EXPIRY_DATE, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTION_TYPE.TRANSACTION_TYPE_NAME, "
            ' Rows whose security prefix is B, in any case, get the BOND_OPTION_CATEGORY_TEMPLATE
            ' text instead of the valuation product type name.
            TransactionObligtionSql = TransactionObligtionSql + " DECODE(UPPER(SECURITIES.PREFIX), 'B','"
            TransactionObligtionSql = TransactionObligtionSql + ReportingCommon.BOND_OPTION_CATEGORY_TEMPLATE
            TransactionObligtionSql = TransactionObligtionSql + "', VALUATION_PRODUCTS_TYPES.VALUATION_PRODUCT_TYPE_NAME ) VALUATION_PRODUCT_TYPE_NAME, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.QUANTITY,"
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.PRICE, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.BROKERAGE_RATE, "
            ' CURRENCY_CODE is filled only for the exchange matching BSE_EXCHANGE_CODE; DECODE
            ' without a default gives NULL for every other exchange.
            TransactionObligtionSql = TransactionObligtionSql + " DECODE (EXCHANGES.EXCHANGE_CODE, '" + ReportingCommon.BSE_EXCHANGE_CODE
            TransactionObligtionSql = TransactionObligtionSql + "' , MASTER_CURRENCIES.CURRENCY_CODE, NULL ) CURRENCY_CODE, "
            TransactionObligtionSql = TransactionObligtionSql + " DECODE (EXCHANGES.EXCHANGE_CODE, EXCHANGES.EXCHANGE_CODE || '@' || 'IND99' || '@' || MASTER_CURRENCIES.CURRENCY_CODE, NULL ) FX_RATE, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.ORDER_NUMBER ORDER_ID, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.TRADER_LOGIN_NAME TRADER_ID, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.TRANSACTION_UNIQUE_IDENTIFIER TRANSACTION_UID, "
            ' Joins four codes with '@', giving text of the form REF@EXCH@MARKET@SECURITY.
            TransactionObligtionSql = TransactionObligtionSql + " SETT_INST.INVESTMENT_PROD_EXT_REF || '@' || EXCHANGES.EXCHANGE_CODE  || '@' || MARKETS.MARKET_CODE || '@' || SECURITIES.SECURITY_CODE EXTERNAL_SETT_INSTR_CODE , "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.SETT_INSTR_UNIQUE_IDENTIFIER SETT_INSTR_UID, "

            ' Only the column expression differs between the two cases; the alias is appended once
            ' after the If.
            If privateTurnOverOnStrikePrice = True Then
                TransactionObligtionSql = TransactionObligtionSql + ReportingCommon.GetTransactionUnderlyingPriceQueryString
            Else
                TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.UNDERLYING_PRICE "
            End If
            ' Because the alias is added here for both cases, the ReportingCommon expression must
            ' end without its own alias or trailing comma.
            TransactionObligtionSql = TransactionObligtionSql + " UNDERLYING_PRICE, "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.COMMODITY_LABEL  COMMODITY_LABEL, "
            ' Emits the escaped output directory as the same constant on every row.
            TransactionObligtionSql = TransactionObligtionSql + " DECODE('" + SqlOutPutDirectory + "', NULL, '', '" + SqlOutPutDirectory + "') INPUT_FILE_NAME, "
            ' Prefix B selects the bond template, prefix FUTURE the future template, and anything
            ' else the option template.
            TransactionObligtionSql = TransactionObligtionSql + " DECODE(UPPER(SECURITIES.PREFIX), 'B', '" + ReportingCommon.BOND_TRADED_TEMPLATE + "', 'FUTURE', '" + ReportingCommon.FUTURE_TRADED_TEMPLATE + "', '" + ReportingCommon.OPTION_TRADED_TEMPLATE + "') TRADED_SECURITY_TEMPLATE, "
            TransactionObligtionSql = TransactionObligtionSql + " SETT_INST_PROPERTIES.PROPERTY_VALUE AS ISIN, "
            TransactionObligtionSql = TransactionObligtionSql + " MARKETS.MARKET_CODE AS MARKET_MIC, "
            TransactionObligtionSql = TransactionObligtionSql + " EXCHANGES.EXCHANGE_CODE AS SRC_MARKETCODE, "
            TransactionObligtionSql = TransactionObligtionSql + " SETT_INST.DISPLAY_ORDER AS MTF_CODE, "
            TransactionObligtionSql = TransactionObligtionSql + " TRADERS.LOGIN_NAME AS SENDERNAME, "
            TransactionObligtionSql = TransactionObligtionSql + " TRADERS.LOGIN_NAME AS REGISTEREDENTITY, "
            TransactionObligtionSql = TransactionObligtionSql + " ' ' AS DEALINGENTITY, "
            TransactionObligtionSql = TransactionObligtionSql + " CALL_PUT.CALL_PUT AS PUTCALL, "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.COMMODITY_CODE AS PRODUCTSECTOR, "
            TransactionObligtionSql = TransactionObligtionSql + " BUY_SELL.BUY_SELL AS BUYSELL "
            TransactionObligtionSql = TransactionObligtionSql + " FROM "

            ' The SELECT list refers to aliases such as TRANSACTIONS, COMMMODITYS and SETT_INST,
            ' and the only text after FROM comes from this call, so its returned string must
            ' supply them; the WHERE added next follows directly on it.
            TransactionObligtionSql = ReportingCommon.PrepareSourceFileSql(TransactionObligtionSql, "TRANSACTION_OBLIGATION")
            TransactionObligtionSql = TransactionObligtionSql + " WHERE "
            ' Restricts this branch to obligation type O; the E and configuration branches use the
            ' same query shape with their own type constant.
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.FO_OBLIGATION_TYPE = '" + ReportingCommon.TRANSACTION_OBLIGATION_TYPE_O + "' "
            ' Appended with no connector of its own, so the filter text must begin with its own
            ' AND.
            TransactionObligtionSql = TransactionObligtionSql + ReportingCommon.MainCurrencyFilter
            ' Rows whose underlying price is not above zero are dropped; the same condition
            ' appears in every branch.
            TransactionObligtionSql = TransactionObligtionSql + " AND TRANSACTIONS.UNDERLYING_PRICE > '0' "
            ' A row qualifies if it is an open position as of the report date, judged on trade
            ' date and quantity, or falls under the final-obligation condition on transaction
            ' time; the OR sits inside one parenthesised group so it does not escape the ANDs
            ' before it.
            TransactionObligtionSql = TransactionObligtionSql + " AND ( ( " + ReportingCommon.GetDateConditionToRetrieveOpenPositionsRecordsFromTransactionTable("TRANSACTIONS.TRADE_DATE_IDENTIFIER_ID", "TRANSACTIONS.QUANTITY", privateTransactionDate)
            TransactionObligtionSql = TransactionObligtionSql + " ) OR ( " + ReportingCommon.GetDateConditionToRetrieveRecordsForFinalObligation("TRANSACTIONS.TRANSACTION_TIME", privateTransactionDate)
            TransactionObligtionSql = TransactionObligtionSql + "   )  )"

            ' The strike-price helper text is joined twice around
            ' AddUnionToTransactionQueryStringForStrikePrice, and the conditions that follow
            ' attach to the last copy only, so that text must leave a WHERE clause open.
            If privateTurnOverOnStrikePrice = True Then
                TransactionObligtionSql = TransactionObligtionSql + " UNION "
                TransactionObligtionSql = TransactionObligtionSql + ReportingCommon.GetTransactionQueryStringForStrikePrice
                TransactionObligtionSql = TransactionObligtionSql + ReportingCommon.AddUnionToTransactionQueryStringForStrikePrice
                TransactionObligtionSql = TransactionObligtionSql + ReportingCommon.GetTransactionQueryStringForStrikePrice
                TransactionObligtionSql = TransactionObligtionSql + " AND ( ( " + ReportingCommon.GetDateConditionToRetrieveOpenPositionsRecordsFromTransactionTable("TRANSACTIONS.TRADE_DATE_IDENTIFIER_ID", "TRANSACTIONS.QUANTITY", privateTransactionDate)
                TransactionObligtionSql = TransactionObligtionSql + " ) OR ( " + ReportingCommon.GetDateConditionToRetrieveRecordsForFinalObligation("TRANSACTIONS.TRANSACTION_TIME", privateTransactionDate)
                TransactionObligtionSql = TransactionObligtionSql + "   )  )"
                TransactionObligtionSql = TransactionObligtionSql + "  AND TRANSACTIONS.UNDERLYING_PRICE > '0' "
            End If
            'IF Business is E

            TransactionObligtionSql = TransactionObligtionSql + " UNION "
            ' Second branch: obligation type E. It has no UNDERLYING_PRICE column but adds
            ' DELIVERY_MONTH_NAME, keeping the total number of columns equal to the O branch as
            ' UNION requires.
            TransactionObligtionSql = TransactionObligtionSql + " SELECT "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.COMMODITY_CODE, "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.COMMODITY_NAME, "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.PERIOD_OF_OBLIGATION COMMODITY_PERIOD_OF_OBLIGATION, "
            TransactionObligtionSql = TransactionObligtionSql + " TO_CHAR(TRANSACTIONS.TRANSACTION_TIME,'dd-Mon-yyyy') TRANSACTION_DATE, "
            TransactionObligtionSql = TransactionObligtionSql + " TO_DATE(TRADE_DATE.TRADE_DATE_DESCRIPTION,'dd-Mon-yyyy') TRADE_DATE, "
            ' DECODE compares the template quoted as a literal with the same text placed unquoted,
            ' so it is evaluated as SQL; only on a match is DELIVERY_MONTH_NAME the expiry
            ' formatted by INPUT_FILE_EXPIRY_DATE_FORMAT with the escaped CalledFrom value,
            ' otherwise NULL.
            TransactionObligtionSql = TransactionObligtionSql + " DECODE('" + ReportingCommon.DELIVERY_MONTH_NAME_TEMPLATE
            TransactionObligtionSql = TransactionObligtionSql + "'," + ReportingCommon.DELIVERY_MONTH_NAME_TEMPLATE
            TransactionObligtionSql = TransactionObligtionSql + "," + ReportingCommon.INPUT_FILE_EXPIRY_DATE_FORMAT + "(SETT_INST_EXPIRY.EXPIRY_DATE,'" + SqlCalledFrom
            TransactionObligtionSql = TransactionObligtionSql + "')) DELIVERY_MONTH_NAME," + ReportingCommon.INPUT_FILE_EXPIRY_DATE_FORMAT + "(SETT_INST_EXPIRY.EXPIRY_DATE,'" + SqlCalledFrom
            TransactionObligtionSql = TransactionObligtionSql + "') EXPIRY_DATE, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTION_TYPE.TRANSACTION_TYPE_NAME, "
            ' Unlike the O branch, bonds here get OPTION_CATEGORY_TEMPLATE.
            TransactionObligtionSql = TransactionObligtionSql + " DECODE(UPPER(SECURITIES.PREFIX), 'B','" + ReportingCommon.OPTION_CATEGORY_TEMPLATE
            TransactionObligtionSql = TransactionObligtionSql + "', VALUATION_PRODUCTS_TYPES.VALUATION_PRODUCT_TYPE_NAME ) VALUATION_PRODUCT_TYPE_NAME, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.QUANTITY,"
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.PRICE, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.BROKERAGE_RATE, "
            TransactionObligtionSql = TransactionObligtionSql + " DECODE (EXCHANGES.EXCHANGE_CODE, '" + ReportingCommon.BSE_EXCHANGE_CODE
            TransactionObligtionSql = TransactionObligtionSql + "' , MASTER_CURRENCIES.CURRENCY_CODE, NULL ) CURRENCY_CODE, "
            TransactionObligtionSql = TransactionObligtionSql + " DECODE (EXCHANGES.EXCHANGE_CODE, EXCHANGES.EXCHANGE_CODE || '@' || 'IND99' || '@' || MASTER_CURRENCIES.CURRENCY_CODE, NULL ) FX_RATE, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.ORDER_NUMBER ORDER_ID, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.TRADER_LOGIN_NAME TRADER_ID, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.TRANSACTION_UNIQUE_IDENTIFIER TRANSACTION_UID, "
            TransactionObligtionSql = TransactionObligtionSql + " SETT_INST.INVESTMENT_PROD_EXT_REF || '@' || EXCHANGES.EXCHANGE_CODE  || '@' || MARKETS.MARKET_CODE || '@' || SECURITIES.SECURITY_CODE EXTERNAL_SETT_INSTR_CODE , "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.SETT_INSTR_UNIQUE_IDENTIFIER SETT_INSTR_UID, "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.COMMODITY_LABEL  COMMODITY_LABEL, "
            TransactionObligtionSql = TransactionObligtionSql + " DECODE('" + SqlOutPutDirectory + "', NULL, '', '" + SqlOutPutDirectory + "') INPUT_FILE_NAME, "
            ' Prefix F selects the future template; otherwise a source side of exactly 'SPOT -
            ' BUY' selects the bond template, and everything else the option template.
            TransactionObligtionSql = TransactionObligtionSql + " DECODE (UPPER(SECURITIES.PREFIX), 'F', '" + ReportingCommon.FUTURE_TRADED_TEMPLATE + "', DECODE (TRANSACTIONS.SOURCE_BUY_SELL, 'SPOT - BUY','" + ReportingCommon.BOND_TRADED_TEMPLATE
            TransactionObligtionSql = TransactionObligtionSql + "','" + ReportingCommon.OPTION_TRADED_TEMPLATE + "')) TRADED_SECURITY_TEMPLATE, "
            TransactionObligtionSql = TransactionObligtionSql + " SETT_INST_PROPERTIES.PROPERTY_VALUE AS ISIN, "
            TransactionObligtionSql = TransactionObligtionSql + " MARKETS.MARKET_CODE AS MARKET_MIC, "
            TransactionObligtionSql = TransactionObligtionSql + " EXCHANGES.EXCHANGE_CODE AS SRC_MARKETCODE, "
            TransactionObligtionSql = TransactionObligtionSql + " SETT_INST.DISPLAY_ORDER AS MTF_CODE, "
            TransactionObligtionSql = TransactionObligtionSql + " TRADERS.LOGIN_NAME AS SENDERNAME, "
            TransactionObligtionSql = TransactionObligtionSql + " TRADERS.LOGIN_NAME AS REGISTEREDENTITY, "
            TransactionObligtionSql = TransactionObligtionSql + " ' ' AS DEALINGENTITY, "
            ' Only PUT is rewritten, to PFUT; FUT and any other value pass through unchanged.
            TransactionObligtionSql = TransactionObligtionSql + " DECODE(CALL_PUT.CALL_PUT, 'PUT','PFUT', 'FUT', CALL_PUT.CALL_PUT, CALL_PUT.CALL_PUT)AS PUTCALL, "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.COMMODITY_CODE AS PRODUCTSECTOR, "
            TransactionObligtionSql = TransactionObligtionSql + " BUY_SELL.BUY_SELL AS BUYSELL "
            TransactionObligtionSql = TransactionObligtionSql + " FROM "
            TransactionObligtionSql = ReportingCommon.PrepareSourceFileSql(TransactionObligtionSql, "TRANSACTION_OBLIGATION")
            TransactionObligtionSql = TransactionObligtionSql + " WHERE "
            ' The E branch uses no open-position or final-obligation test; its date rule is the
            ' expiry match appended below.
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.FO_OBLIGATION_TYPE = '" + ReportingCommon.TRANSACTION_OBLIGATION_TYPE_E + "' "
            TransactionObligtionSql = TransactionObligtionSql + ReportingCommon.MainCurrencyFilter
            TransactionObligtionSql = TransactionObligtionSql + " AND TRANSACTIONS.UNDERLYING_PRICE > '0' "
            ' Keeps only rows whose formatted expiry equals the report date; a report date of day
            ' 7, month 1 is written as 07-01 followed by the four-digit year and parsed back with
            ' the matching mask.
            TransactionObligtionSql = TransactionObligtionSql + " AND " + ReportingCommon.INPUT_FILE_EXPIRY_DATE_FORMAT + "( SETT_INST_EXPIRY.EXPIRY_DATE, '" + SqlCalledFrom
            ' The report date is written with a numeric month, so neither the thread culture
            ' nor the session's date language affects the conversion.
            TransactionObligtionSql = TransactionObligtionSql + "' ) = TO_DATE( '" + UCase(Trim(privateTransactionDate.ToString("dd-MM-yyyy", System.Globalization.CultureInfo.InvariantCulture))) + "', 'dd-mm-yyyy' )"

            'IF CONFIGURATION

            TransactionObligtionSql = TransactionObligtionSql + " UNION "

            ' Third branch: the configuration obligation type, with the same columns as the E
            ' branch.
            TransactionObligtionSql = TransactionObligtionSql + " SELECT "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.COMMODITY_CODE, "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.COMMODITY_NAME, "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.PERIOD_OF_OBLIGATION COMMODITY_PERIOD_OF_OBLIGATION, "
            TransactionObligtionSql = TransactionObligtionSql + " TO_CHAR(TRANSACTIONS.TRANSACTION_TIME,'dd-Mon-yyyy') TRANSACTION_DATE, "
            TransactionObligtionSql = TransactionObligtionSql + " TO_DATE(TRADE_DATE.TRADE_DATE_DESCRIPTION,'dd-Mon-yyyy') TRADE_DATE, "
            TransactionObligtionSql = TransactionObligtionSql + " DECODE('" + ReportingCommon.DELIVERY_MONTH_NAME_TEMPLATE
            TransactionObligtionSql = TransactionObligtionSql + "'," + ReportingCommon.DELIVERY_MONTH_NAME_TEMPLATE
            TransactionObligtionSql = TransactionObligtionSql + "," + ReportingCommon.INPUT_FILE_EXPIRY_DATE_FORMAT + "(SETT_INST_EXPIRY.EXPIRY_DATE,'" + SqlCalledFrom
            TransactionObligtionSql = TransactionObligtionSql + "')) DELIVERY_MONTH_NAME," + ReportingCommon.INPUT_FILE_EXPIRY_DATE_FORMAT + "(SETT_INST_EXPIRY.EXPIRY_DATE, '" + SqlCalledFrom
            TransactionObligtionSql = TransactionObligtionSql + "') EXPIRY_DATE, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTION_TYPE.TRANSACTION_TYPE_NAME, "
            ' Bonds here get OPTION_EXPIRY_CATEGORY_TEMPLATE, the third category template across
            ' the branches.
            TransactionObligtionSql = TransactionObligtionSql + " DECODE(UPPER(SECURITIES.PREFIX), 'B','" + ReportingCommon.OPTION_EXPIRY_CATEGORY_TEMPLATE
            TransactionObligtionSql = TransactionObligtionSql + "', VALUATION_PRODUCTS_TYPES.VALUATION_PRODUCT_TYPE_NAME ) VALUATION_PRODUCT_TYPE_NAME, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.QUANTITY,"
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.PRICE, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.BROKERAGE_RATE, "
            TransactionObligtionSql = TransactionObligtionSql + " DECODE (EXCHANGES.EXCHANGE_CODE, '" + ReportingCommon.BSE_EXCHANGE_CODE
            TransactionObligtionSql = TransactionObligtionSql + "' , MASTER_CURRENCIES.CURRENCY_CODE, NULL ) CURRENCY_CODE, "
            TransactionObligtionSql = TransactionObligtionSql + " DECODE (EXCHANGES.EXCHANGE_CODE, EXCHANGES.EXCHANGE_CODE || '@' || 'IND99' || '@' || MASTER_CURRENCIES.CURRENCY_CODE, NULL ) FX_RATE, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.ORDER_NUMBER ORDER_ID, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.TRADER_LOGIN_NAME TRADER_ID, "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.TRANSACTION_UNIQUE_IDENTIFIER TRANSACTION_UID, "
            TransactionObligtionSql = TransactionObligtionSql + " SETT_INST.INVESTMENT_PROD_EXT_REF || '@' || EXCHANGES.EXCHANGE_CODE  || '@' || MARKETS.MARKET_CODE || '@' || SECURITIES.SECURITY_CODE EXTERNAL_SETT_INSTR_CODE , "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.SETT_INSTR_UNIQUE_IDENTIFIER SETT_INSTR_UID, "
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.COMMODITY_LABEL  COMMODITY_LABEL, "
            TransactionObligtionSql = TransactionObligtionSql + " DECODE('" + SqlOutPutDirectory + "', NULL, '', '" + SqlOutPutDirectory + "') INPUT_FILE_NAME,"
            ' Only prefix F gets the future template; every other prefix, bonds included, gets the
            ' option template.
            TransactionObligtionSql = TransactionObligtionSql + " DECODE (UPPER(SECURITIES.PREFIX), 'F', '" + ReportingCommon.FUTURE_TRADED_TEMPLATE + "','" + ReportingCommon.OPTION_TRADED_TEMPLATE + "') TRADED_SECURITY_TEMPLATE, "
            TransactionObligtionSql = TransactionObligtionSql + " SETT_INST_PROPERTIES.PROPERTY_VALUE AS ISIN, "
            TransactionObligtionSql = TransactionObligtionSql + " MARKETS.MARKET_CODE AS MARKET_MIC, "
            TransactionObligtionSql = TransactionObligtionSql + " EXCHANGES.EXCHANGE_CODE AS SRC_MARKETCODE, "
            TransactionObligtionSql = TransactionObligtionSql + " SETT_INST.DISPLAY_ORDER AS MTF_CODE, "
            TransactionObligtionSql = TransactionObligtionSql + " TRADERS.LOGIN_NAME AS SENDERNAME, "
            TransactionObligtionSql = TransactionObligtionSql + " TRADERS.LOGIN_NAME AS REGISTEREDENTITY, "
            TransactionObligtionSql = TransactionObligtionSql + " ' ' AS DEALINGENTITY, "
            TransactionObligtionSql = TransactionObligtionSql + " DECODE(CALL_PUT.CALL_PUT, 'PUT','PFUT', 'FUT', CALL_PUT.CALL_PUT, CALL_PUT.CALL_PUT) AS PUTCALL,"
            TransactionObligtionSql = TransactionObligtionSql + " COMMMODITYS.COMMODITY_CODE AS PRODUCTSECTOR, "
            TransactionObligtionSql = TransactionObligtionSql + " BUY_SELL.BUY_SELL AS BUYSELL "
            TransactionObligtionSql = TransactionObligtionSql + " FROM "
            TransactionObligtionSql = ReportingCommon.PrepareSourceFileSql(TransactionObligtionSql, "TRANSACTION_OBLIGATION")
            TransactionObligtionSql = TransactionObligtionSql + " WHERE "
            TransactionObligtionSql = TransactionObligtionSql + " TRANSACTIONS.FO_OBLIGATION_TYPE = '" + ReportingCommon.INPUT_FILE_OBLIGATION_TYPE_CONFIGURATION + "' "
            TransactionObligtionSql = TransactionObligtionSql + ReportingCommon.MainCurrencyFilter
            TransactionObligtionSql = TransactionObligtionSql + " AND TRANSACTIONS.UNDERLYING_PRICE > '0' "
            TransactionObligtionSql = TransactionObligtionSql + " AND (((" + ReportingCommon.GetDateConditionToRetrieveOpenPositionsRecordsFromTransactionTable("TRANSACTIONS.TRADE_DATE_IDENTIFIER_ID", "TRANSACTIONS.QUANTITY", privateTransactionDate)
            TransactionObligtionSql = TransactionObligtionSql + " ) OR ( " + ReportingCommon.GetDateConditionToRetrieveRecordsForFinalObligation("TRANSACTIONS.TRANSACTION_TIME", privateTransactionDate)
            ' Adds a third way to qualify: the row's ObligationDate lies between the start and end
            ' dates of the weekly configuration row flagged IsThisWeek = 'Y'. The quoted names are
            ' case-sensitive. With no flagged row both subqueries give NULL and this part adds
            ' nothing; with more than one flagged row the scalar subqueries raise an error and the
            ' query fails.
            TransactionObligtionSql = TransactionObligtionSql + "  )) OR ( " + """TRANSACTION_OBLIGATION_WEEKLY_CONFIGURATION"".""ObligationDate"" BETWEEN (SELECT ""TRANSACTION_OBLIGATION_WEEKLY_CONFIGURATION"".""ObligationDate"" FROM ""TRANSACTION_OBLIGATION_WEEKLY_CONFIGURATION"" WHERE ""TRANSACTION_OBLIGATION_WEEKLY_CONFIGURATION"".""IsThisWeek""='Y') AND (SELECT ""TRANSACTION_OBLIGATION_WEEKLY_CONFIGURATION"".""ObligationEndDate"" FROM ""TRANSACTION_OBLIGATION_WEEKLY_CONFIGURATION"" WHERE ""TRANSACTION_OBLIGATION_WEEKLY_CONFIGURATION"".""IsThisWeek""='Y') ))"

            ' Same strike-price union as in the O branch, but the overload used last receives the
            ' configuration type and report date directly, so only the price condition is appended
            ' after it.
            If privateTurnOverOnStrikePrice = True Then
                TransactionObligtionSql = TransactionObligtionSql + " UNION "
                TransactionObligtionSql = TransactionObligtionSql + ReportingCommon.GetTransactionQueryStringForStrikePrice
                TransactionObligtionSql = TransactionObligtionSql + ReportingCommon.AddUnionToTransactionQueryStringForStrikePrice
                TransactionObligtionSql = TransactionObligtionSql + ReportingCommon.GetTransactionQueryStringForStrikePrice(ReportingCommon.INPUT_FILE_OBLIGATION_TYPE_CONFIGURATION, privateTransactionDate)
                ' UNDERLYING_PRICE is unqualified here, so it must resolve to a single column in
                ' the strike-price text.
                TransactionObligtionSql = TransactionObligtionSql + " AND UNDERLYING_PRICE > '0' "
            End If

            Dim QueryErrorMessage As String = String.Empty
            ' The status is read back from QueryErrorMessage after the call, so
            ' ExecuteQueryObligation is expected to write "Success" or an error text into it.
            ReturnTransactionObligtionDataTable = ExecuteQueryObligation(TransactionObligtionSql, privateLogin, privatePassword, privateDataString, QueryErrorMessage)

            ' Option Compare Text makes this comparison case-insensitive, and Trim ignores outer
            ' spaces, so " success" counts as success while any other text is treated as failure.
            If Trim(QueryErrorMessage) <> "Success" Then
                'Query failed: pass its error message on
                TranObligationErrorMessage = QueryErrorMessage
                Return ReportingCommon.SqlTableNull
            End If
        Catch Ex As Exception
            ' No return here: execution falls through to the final Return with whatever table was
            ' assigned, while the message records the exception.
            TranObligationErrorMessage = ERR_MSG_APPL_ERROR + " : " + BuildExceptionMessage(Ex)
        Finally
            ' Runs on every exit path, including the early returns and after an exception, so the
            ' connection opened for this call is released.
            DisconnectToReportingDb(Me)
        End Try
        ' Reached after a successful query or after an exception; check TranObligationErrorMessage
        ' to tell the two apart.
        Return ReturnTransactionObligtionDataTable
    End Function

End Class
