''' <summary>
''' Builds a net position report for one client across two ledger tables, after signing in through
''' the base class. CashFuturePosition stores the credentials, date, client code and decrypted
''' connection string in fields, calls TryImportRecords, and only then calls CashPosition, which
''' reads those fields to build and run a single SQL query. Results and errors come back through
''' shared fields: CashPosition fills lastResult and CashPlusFuturesPositionZoomError, and
''' CashFuturePosition returns lastResult. Because every call overwrites these fields, concurrent
''' calls on one instance would overwrite each other's inputs and outputs.
''' </summary>
Public NotInheritable Class ClsCashFuturePositionZoom
    Inherits ApexClass

    Private m_LoginId As String
    Private m_DataString As String
    Private m_Password As String
    Private m_Date As DateTime
    Private m_ClientCode As String = [String].Empty
    ''' <summary>
    ''' Starts as an empty table. It is replaced only when the query call returns, so after an
    ''' exception inside CashPosition the previous table is what CashFuturePosition returns.
    ''' </summary>
    Private lastResult As New DataTable
    Private m_LocalOutPutDirectory As String
    ''' <summary>
    ''' Every path through CashFuturePosition writes this field: a message on sign-in failure, query
    ''' error or exception, and empty on success. Callers must check it, because a table can be
    ''' returned even when it holds a message.
    ''' </summary>
    Public CashPlusFuturesPositionZoomError As String = [String].Empty
    Private LastError2 As String = [String].Empty
    Dim ZipFullFileName As String = [String].Empty

    ''' <summary>
    ''' Returns Nothing if sign-in fails, with the error copied from the base class. An exception
    ''' also returns Nothing and sets the error field to its message.
    ''' </summary>
    Public Function CashFuturePosition(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As DateTime, ByVal ClientcCode As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable

        Try
            m_LoginId = LoginId
            m_Password = Password
            ' The character at index 32 is replaced before use, so the literal must have at least
            ' 33 characters or the resulting IndexOutOfRangeException lands in the Catch.
            Dim Keys As Char() = "REPLACE_WITH_DECRYPTION_KEY_CHARACTERS".ToCharArray()
            Keys(32) = "3"c
            ' Two decryption passes run in this order: first with Keys, then on that result with
            ' the one-character key "y". The outcome is kept in m_DataString for the query in
            ' CashPosition.
            m_DataString = ClsEncrDecr.DecryptDirect(ClsEncrDecr.DecryptDirect(DataString, Keys), "y")
            m_Date = TransactionDate
            m_LocalOutPutDirectory = LocalOutPutDirectory
            m_ClientCode = ClientcCode
            ' Sign-in receives the DataString argument as passed in, while CashPosition later uses
            ' m_DataString.
            If TryImportRecords(m_LoginId, m_Password, DataString, m_LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                CashPlusFuturesPositionZoomError = MyBase.ErrorMessage
                Return Nothing
            End If
            ' CashPosition returns nothing; its table and any error are left in fields. lastResult
            ' is therefore returned even when CashPosition recorded an error.
            CashPosition()
            Return lastResult
        Catch Ex As Exception
            CashPlusFuturesPositionZoomError = "Error while processing Cash Plus Futures Position Zoom " & Ex.Message & " Function Call -  ClsCashFuturePositionZoom.CashFuturePosition()" & CStr(DateTime.Now)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a UNION ALL of two matching aggregate SELECTs, one over Ledgerfodebit rows with
    ''' instrumenttype 'FO' and one over Ledgernsecurrency rows with 'NO'. Both join to the
    ''' settlement-code and account tables and are limited to m_ClientCode and to transactions up to
    ''' m_Date.
    ''' </summary>
    Private Sub CashPosition()
        Dim LsQuery As String = [String].Empty
        LsQuery = [String].Empty
        Dim Objdt As New DataTable
        LastError2 = ""
        Try
            LsQuery = ""
            LsQuery = LsQuery + "Select"
            LsQuery = LsQuery + " Distinct"
            LsQuery = LsQuery + " accinfo.customeracccode as ""Cl.Code"","
            ' When the join gives no instrument type, the customer code from its third character
            ' onward is shown instead. For example, "AB123" gives "123".
            LsQuery = LsQuery + " CASE WHEN settlcode.instrumenttype Is Null THEN  SUBSTR(ACCINFO.customeracccode,3) "
            LsQuery = LsQuery + " ELSE settlcode.instrumenttype END  ""ClientType"","
            LsQuery = LsQuery + " accinfo.sebitotaluniqueclientcode as ""UCC Code"","
            LsQuery = LsQuery + " accinfo.customername as ""Client Name"","
            LsQuery = LsQuery + " ledger.Settlmentnumber as ""Setl No"", "
            LsQuery = LsQuery + " ledger.exchangecode as ""Exchange"", "
            ' A scriptcode that TRIM turns into NULL is labelled 'Total'.
            LsQuery = LsQuery + " CASE WHEN TRIM(ledger.scriptcode) Is Null THEN 'Total' "
            LsQuery = LsQuery + " ELSE ledger.scriptcode END ""ScriptCode"", "
            LsQuery = LsQuery + " ledger.symbol as ""Symbol"","
            LsQuery = LsQuery + " ledger.ScriptDescription as ""Description"","
            LsQuery = LsQuery + " ledger.Expirydate as ""Expiry"","
            LsQuery = LsQuery + " ledger.strikeprice as ""Strike"","
            LsQuery = LsQuery + " ledger.optiontype as ""Type"","
            ' Debit rows add quantity and all other rows subtract it. For example, D 100 and C 40
            ' give 60.
            LsQuery = LsQuery + " sum(case when left(ledger.DRCR,1)='D' then ledger.quantity else  ledger.quantity*-1  end) as ""Total Qty"","
            ' The net amount is divided by the net quantity. NULLIF turns a zero net quantity into
            ' NULL, so a flat position yields a NULL rate rather than a division error. For
            ' example, D 100 for 5000 and C 40 for 2100 give (5000-2100)/60 = 48.33.
            LsQuery = LsQuery + " sum(case when left(ledger.DRCR,1)='D'then ledger.amount else  ledger.amount*-1  end)/NULLIF(sum(case when left(ledger.DRCR,1)='D' then ledger.quantity else  ledger.quantity*-1  end), 0) as ""Avg Rate"","
            LsQuery = LsQuery + " ledger.marketrate as ""Close"","
            ' On debit rows, terminal 'ZOIG' uses marketrate×quantity rounded to 2 places, and
            ' other terminals use the stored amount. All non-debit rows are subtracted, so this is
            ' a signed figure.
            LsQuery = LsQuery + " Sum(Case When left(ledger.DRCR,1)='D' Then Case When terminalcode='ZOIG' Then Round(ledger.marketrate*ledger.quantity, 2) Else ledger.amount End  Else ledger.amount*-1 End) ""Buy Amt"","
            ' This mirrors Buy Amt with the roles reversed: credit rows count positive and all
            ' other rows count negative.
            LsQuery = LsQuery + " Sum(Case When left(ledger.DRCR,1)='C' Then Case When terminalcode='ZOIG' Then Round(ledger.marketrate*ledger.quantity, 2) Else ledger.amount End  Else ledger.amount*-1 End) ""Sell Amt"","
            ' The signed cash flow minus signed quantity × marketrate × multiplier. The join
            ' forces settlcode.instrumenttype to equal 'FO' or 'NO', so the EQ branch never
            ' applies here and lotunits is always the multiplier. For example, D 2 for 10000 at
            ' close 110 with lotunits 50 gives 10000 - 11000 = -1000.
            LsQuery = LsQuery + " sum((case when left(ledger.DRCR,1)='D' then case when terminalcode='ZOIG' then ledger.marketrate*ledger.quantity else ledger.amount end else ledger.amount*-1 end)-(case when left(ledger.drcr,1)='D' then ledger.quantity  else -ledger.quantity end * ledger.marketrate * (case when settlcode.instrumenttype='EQ' then 1 else lotunits end))) as ""M_to_M"""
            LsQuery = LsQuery + " From "
            LsQuery = LsQuery + " Ledgerfodebit ledger,"
            LsQuery = LsQuery + " Account.Settlementcode settlcode,"
            LsQuery = LsQuery + " Account.accountinfofo accinfo"
            LsQuery = LsQuery + " Where "
            ' Doubling single quotes keeps a quote in the client code from ending the SQL literal.
            LsQuery = LsQuery + " Ledger.ClientCode = '" & Replace(m_ClientCode, "'", "''") & "' "
            ' Only accounts whose unique client code is longer than 3 characters and whose
            ' settlement segment is 'CM&F&O' are included.
            LsQuery = LsQuery + " AND settlcode.segment = 'CM&F&O' and ledger.instrumenttype = settlcode.instrumenttype and length(accinfo.sebitotaluniqueclientcode)>3"
            LsQuery = LsQuery + " AND ledger.exchangecode = settlcode.exchangecode "
            LsQuery = LsQuery + " AND ledger.instrumenttype = 'FO'"
            ' Invariant culture keeps the literal in this fixed format whatever the machine
            ' locale. The time part matters, because rows later on the same day as m_Date fall
            ' outside the range.
            LsQuery = LsQuery + " And ledger.transactiondate <= '" & m_Date.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
            LsQuery = LsQuery + " AND accinfo.customeracccode = ledger.clientcode "
            ' marketrate is a grouping column, so one script held at two different close rates
            ' produces two rows.
            LsQuery = LsQuery + " Group By "
            LsQuery = LsQuery + " accinfo.customeracccode,"
            LsQuery = LsQuery + " settlcode.instrumenttype,"
            LsQuery = LsQuery + " accinfo.sebitotaluniqueclientcode,"
            LsQuery = LsQuery + " accinfo.customername,"
            LsQuery = LsQuery + " ledger.exchangecode,"
            LsQuery = LsQuery + " ledger.Settlmentnumber,"
            LsQuery = LsQuery + " ledger.scriptcode,"
            LsQuery = LsQuery + " ledger.optiontype,"
            LsQuery = LsQuery + " ledger.Expirydate,"
            LsQuery = LsQuery + " ledger.strikeprice,"
            LsQuery = LsQuery + " ledger.marketrate,"
            LsQuery = LsQuery + " ledger.Symbol,"
            LsQuery = LsQuery + " ledger.ScriptDescription"
            ' UNION ALL keeps every row from both halves, so identical rows from the two ledgers
            ' are not merged.
            LsQuery = LsQuery + " Union All"
            LsQuery = LsQuery + " Select"
            LsQuery = LsQuery + " Distinct"
            LsQuery = LsQuery + " accinfo.customeracccode as ""Cl.Code"","
            LsQuery = LsQuery + " CASE WHEN settlcode.instrumenttype Is Null THEN  SUBSTR(ACCINFO.customeracccode,3) "
            LsQuery = LsQuery + " ELSE settlcode.instrumenttype END  ""ClientType"","
            LsQuery = LsQuery + " accinfo.sebitotaluniqueclientcode as ""UCC Code"","
            LsQuery = LsQuery + " accinfo.customername as ""Client Name"","
            LsQuery = LsQuery + " ledger.Settlmentnumber as ""Setl No"", "
            LsQuery = LsQuery + " ledger.exchangecode as ""Exchange"", "
            LsQuery = LsQuery + " CASE WHEN TRIM(ledger.scriptcode) Is Null Then 'Total' "
            LsQuery = LsQuery + " ELSE ledger.scriptcode END ""ScriptCode"", "
            LsQuery = LsQuery + " ledger.symbol as ""Symbol"","
            LsQuery = LsQuery + " ledger.ScriptDescription as ""Description"","
            LsQuery = LsQuery + " ledger.Expirydate as ""Expiry"","
            LsQuery = LsQuery + " ledger.strikeprice as ""Strike"","
            LsQuery = LsQuery + " ledger.optiontype as ""Type"","
            LsQuery = LsQuery + " sum(case when left(ledger.DRCR,1)='D' then ledger.quantity else  ledger.quantity*-1  end) as ""Total Qty"","
            LsQuery = LsQuery + " sum(case when left(ledger.DRCR,1)='D'then ledger.amount else  ledger.amount*-1  end)/NULLIF(sum(case when left(ledger.DRCR,1)='D' then ledger.quantity else  ledger.quantity*-1  end), 0) as ""Avg Rate"","
            LsQuery = LsQuery + " ledger.marketrate as ""Close"","
            LsQuery = LsQuery + " Sum(Case When left(ledger.DRCR,1)='D' Then Case When terminalcode='ZOIG' Then Round(ledger.marketrate*ledger.quantity, 2) Else ledger.amount End  Else ledger.amount*-1 End) ""Buy Amt"","
            LsQuery = LsQuery + " Sum(Case When left(ledger.DRCR,1)='C' Then Case When terminalcode='ZOIG' Then Round(ledger.marketrate*ledger.quantity, 2) Else ledger.amount End  Else ledger.amount*-1 End) ""Sell Amt"","
            LsQuery = LsQuery + " sum((case when left(ledger.DRCR,1)='D' then case when terminalcode='ZOIG' then ledger.marketrate*ledger.quantity else ledger.amount end else ledger.amount*-1 end)-(case when left(ledger.drcr,1)='D' then ledger.quantity  else -ledger.quantity end * ledger.marketrate * (case when settlcode.instrumenttype='EQ' then 1 else lotunits end))) as ""M_to_M"""
            LsQuery = LsQuery + " From "
            LsQuery = LsQuery + " Ledgernsecurrency ledger,"
            LsQuery = LsQuery + " Account.Settlementcode settlcode,"
            LsQuery = LsQuery + " Account.accountinfofo accinfo"
            LsQuery = LsQuery + " Where "
            LsQuery = LsQuery + " Ledger.ClientCode = '" & Replace(m_ClientCode, "'", "''") & "' "
            LsQuery = LsQuery + " AND settlcode.segment = 'CM&F&O' and ledger.instrumenttype = settlcode.instrumenttype and length(accinfo.sebitotaluniqueclientcode)>3 "
            LsQuery = LsQuery + " AND ledger.exchangecode = settlcode.exchangecode "
            ' This second half differs from the first only in the ledger table and this instrument
            ' type.
            LsQuery = LsQuery + " AND ledger.instrumenttype = 'NO'"
            LsQuery = LsQuery + " And ledger.transactiondate <= '" & m_Date.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
            LsQuery = LsQuery + " AND accinfo.customeracccode = ledger.clientcode"
            LsQuery = LsQuery + " Group By "
            LsQuery = LsQuery + " accinfo.customeracccode,"
            LsQuery = LsQuery + " settlcode.instrumenttype,"
            LsQuery = LsQuery + " accinfo.sebitotaluniqueclientcode,"
            LsQuery = LsQuery + " accinfo.customername,"
            LsQuery = LsQuery + " ledger.exchangecode,"
            LsQuery = LsQuery + " ledger.Settlmentnumber,"
            LsQuery = LsQuery + " ledger.scriptcode,"
            LsQuery = LsQuery + " ledger.optiontype,"
            LsQuery = LsQuery + " ledger.Expirydate,"
            LsQuery = LsQuery + " ledger.strikeprice,"
            LsQuery = LsQuery + " ledger.marketrate,"
            LsQuery = LsQuery + " ledger.Symbol,"
            LsQuery = LsQuery + " ledger.ScriptDescription"

            Dim ErrorMessage As String = String.Empty
            ' lastResult is replaced before ErrorMessage is checked, so a failing call can still
            ' leave its returned value in lastResult.
            lastResult = GetDataTableFromExchangeServer(LsQuery, m_LoginId, m_Password, m_DataString, ErrorMessage)

            If ErrorMessage <> [String].Empty Then
                CashPlusFuturesPositionZoomError = ErrorMessage
                Return
            End If
            ' This clears any message from an earlier call, so an empty field means this query
            ' succeeded.
            CashPlusFuturesPositionZoomError = [String].Empty
        Catch Ex As Exception
            ' On an exception lastResult is left unchanged, and CashFuturePosition returns it
            ' alongside this message.
            CashPlusFuturesPositionZoomError = "Error while processing Cash Plus Futures Position Zoom " & Ex.Message & " Function Call -  ClsCashFuturePositionZoom.CashPosition()" & CStr(DateTime.Now)
        End Try
    End Sub

End Class
