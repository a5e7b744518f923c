' Two report classes each run one SQL Server query for a transaction date and return the rows as a
' DataTable, with a public string field carrying an error key. Each fetch method stores the
' caller's credentials and date in instance fields and derives a key from a hash of DataString. It
' must then pass TryImportRecords before it builds any query. The query text goes to
' GetDataTableFromQuery with the credentials and key, and that call's ErrorString output is
' searched for the Chr(679) character. A hit there, like a failed import, returns
' DataTableHolder.Table instead of the query result.
Imports Support

''' <summary>
''' Builds futures rows with nonzero open interest for the transaction date, joined to contract and
''' margin data and filtered to one exchange code or to the EntireExchange filter.
''' </summary>
Public NotInheritable Class MarketRateWatch
    Inherits ApexClass
    ''' <summary>
    ''' Each FetchMarketRates call sets this to Chr(679) at its start and replaces it only on a
    ''' failure path, so after a successful call it still holds that character.
    ''' </summary>
    Public MarketRateWatchErrorMessage As String = String.Empty
    ''' <summary>
    ''' Each call overwrites these, so one instance holds only the most recent call's credentials
    ''' and key.
    ''' </summary>
    Private txtLoginId As String, txtPassword As String, txtPublicKey As String
    Private dtTransactionDate As DateTime
    Private strLocalOutputDirectory As String
    Public Function FetchMarketRates(LoginId As String, Password As String, DataString As String, TransactionDate As DateTime, _
            LocalOutPutDirectory As String, CalledFrom As String, BranchCode As String, EntireExchange As Boolean, ExchangeCode As String, ComputerName As String) As DataTable
        Dim dt As DataTable = New DataTable
        Dim txtQuery As String
        MarketRateWatchErrorMessage = Chr(679)
        Try
            txtLoginId = LoginId
            txtPassword = Password
            ' The key is DataString hashed by ComputeHash with a length argument of 24, decoded
            ' from hex to bytes and turned back into a string; it travels with the credentials to
            ' GetDataTableFromQuery.
            txtPublicKey = ModuleModifier.ConvertToUnsafeString(ModuleModifier.FromHex(ModuleObject.ComputeHash(DataString, 24)))
            strLocalOutputDirectory = LocalOutPutDirectory
            dtTransactionDate = TransactionDate
            ' When TryImportRecords returns False, no query runs and DataTableHolder.Table is
            ' returned.
            If TryImportRecords(txtLoginId, txtPassword, DataString, strLocalOutputDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                MarketRateWatchErrorMessage = GetErrorKeyData(Me)
                Return DataTableHolder.Table
            End If
            txtQuery = ""
            ' The batch first loads two mode values: GCGenMode from the first non-system
            ' GeneralControl row (1 when null), and BodMode from the GCHistory row with the latest
            ' BodTime for the transaction date.
            txtQuery = txtQuery & "  declare @GCGenMode as int "
            txtQuery = txtQuery & "  declare @GCBodMode as int "
            txtQuery = txtQuery & "   "
            txtQuery = txtQuery & "  select top 1 @GCGenMode =isnull(GCGenMode,1) from GeneralControl where IsSystem ='N' "
            txtQuery = txtQuery & "  select top 1 @GCBodMode =BodMode from GCHistory where ProcessDate ='" & ModuleObject.GetDateForDB(dtTransactionDate) & "' order by BodTime desc "
            txtQuery = txtQuery & "   "
            txtQuery = txtQuery & "  select  Exchtable.ExchCode as Exchange, "
            txtQuery = txtQuery & "        Isnull(exchtable.Rate, 0) As MTM, Isnull(ShortMargin, 0) as ElmMargin, "
            txtQuery = txtQuery & "        Isnull(ShortMargin, 0) as FlatMargin, "
            txtQuery = txtQuery & "         '" & Chr(37492) & "' as FOType,  "
            txtQuery = txtQuery & "         '" & StringTable.GetString(297987) & "' as ExchType, "
            txtQuery = txtQuery & "         '' as Symbol, '' Series, 0 as StrikePrice, "
            ' Expiry carries the current date from Now, not the contract expiry used in the joins.
            txtQuery = txtQuery & "         0 as OptType, '" & ModuleObject.GetDateForDB(Now) & "' as Expiry, "
            ' BuyAvg and QTY are Volume minus OpenInterest; for example, Volume 15 and
            ' OpenInterest 10 give 5.
            txtQuery = txtQuery & "         0 as BuyQty, Volume - openinterest as BuyAvg, openinterest as SellQty,  "
            txtQuery = txtQuery & "         BodystockFutures.LTP as SellAvg, Volume - openinterest as QTY ,  "
            ' With OpenInterest 10, ClosePrice 100, LTP 90 and Volume 15, MarketValue is 10*100 -
            ' 90*5 = 550 and TurnOver is 10*90 = 900.
            txtQuery = txtQuery & "         (openinterest * Bodystockfutures.Closeprice) - (BodystockFutures.Ltp *  (Volume - openinterest)) as MarketValue, "
            txtQuery = txtQuery & "         openinterest * Bodystockfutures.LTP  as TurnOver, "
            ' Narration joins "FUT.", the exchange code, " -- ", the transaction date as dd MMM
            ' yyyy and a fixed time text.
            txtQuery = txtQuery & "         0 as Brokerage, 'FUT.' + exchtable.exchcode + ' -- ' + '" & Format(dtTransactionDate, "dd MMM yyyy") & "' + ' 17:08:49' as Narration, "
            txtQuery = txtQuery & "         OpenInterest *  Exchtable.contractsize as tlmvar, "
            ' When BodMode is 3 the underlying name comes from the futures row's exchange code;
            ' otherwise it comes from Exchtable.
            txtQuery = txtQuery & "         iif(@GCBodMode = 3 , BodystockFutures.Exchcode ,Exchtable.exchcode) as UnderlyingName, "
            txtQuery = txtQuery & "         Exchtable.contractsize as MarketLots "
            txtQuery = txtQuery & "                From Exchtable (nolock) "
            txtQuery = txtQuery & "         Inner join  (select * from BodStockFutures where processdate = '" & ModuleObject.GetDateForDB(dtTransactionDate) & "') BodStockFutures on  "
            ' Which futures rows match depends on both modes: GCGenMode 3 with a BodMode other
            ' than 3 selects 'BSEFO', and every other combination, including a null BodMode,
            ' selects 'BMFO'.
            txtQuery = txtQuery & "            (case when @gcgenmode =3 and @GCBodMode <> 3 then  'BSEFO' else 'BMFO' end) = BodStockFutures.Exchcode and "
            txtQuery = txtQuery & "             Exchtable.Symbol = BodStockFutures.Symbol and Exchtable.Expirydate = BodStockFutures.Expirydate    and "
            txtQuery = txtQuery & "             Exchtable.Exchtype='" & StringTable.GetString(74840) & "'  and ISNULL(ExchTable.Isdeleted,'')<>'Y'  and  ISNull(ExchTable.Group1,'')<>'Z' "
            ' Because this is an inner join, contracts with no margin row for the same symbol,
            ' expiry and exchange type on the transaction date are dropped.
            txtQuery = txtQuery & "         Inner Join (Select * From ProcessMarginDetails (Nolock) where processdate = '" & ModuleObject.GetDateForDB(dtTransactionDate) & "' )ProcessMarginDetails "
            txtQuery = txtQuery & "         On "
            txtQuery = txtQuery & "         Exchtable.Symbol=ProcessMarginDetails.Symbol "
            txtQuery = txtQuery & "         And Exchtable.Expirydate=ProcessMarginDetails.Expirydate "
            txtQuery = txtQuery & "         And Exchtable.ExchType=ProcessMarginDetails.ExchType "
            txtQuery = txtQuery & "         Where (BodStockFutures.OpenInterest <> 0 ) "
            txtQuery = txtQuery & "         And Isnull(Exchtable.Isdeleted,'')<> 'Y' "
            ' EntireExchange filters by a value that FormatField builds from ClientId; otherwise
            ' the caller's ExchangeCode is used with each single quote doubled, so A'B becomes
            ' 'A''B'.
            If EntireExchange Then
                txtQuery = txtQuery & " And Exchtable.Exchcode=" & ModuleObject.FormatField(ClientId, StringTable.GetString(74840), StringTable.GetString(1025125))
            Else
                txtQuery = txtQuery & "         And exchtable.exchcode ='" & Replace(ExchangeCode, "'", "''") & "' "
            End If
            txtQuery = txtQuery & " And Exchtable.Expirydate >='" & ModuleObject.GetDateForDB(dtTransactionDate) & "' "
            ' Unlike the ISNULL test in the join, this plain comparison also removes rows whose
            ' Group1 is null.
            txtQuery = txtQuery & "         And Exchtable.Group1<>'Z' "
            dt = New DataTable
            Dim ErrorString As String = String.Empty
            dt = GetDataTableFromQuery(Me, txtQuery, txtLoginId, txtPassword, txtPublicKey, ErrorString)
            ' Line breaks are stripped from ErrorString before the search for Chr(679), and any
            ' result other than 0 counts as a failure.
            If StringSearch(GetDbNullData(Replace(ErrorString, Chr(13) & Chr(10), "")), Chr(679)) <> 0 Then
                MarketRateWatchErrorMessage = GetErrorKeyData(ErrorString)
                Return DataTableHolder.Table
            End If
        Catch er As Exception
            ' After an exception the method falls through and returns dt, which is the empty table
            ' made at entry unless the query had already returned.
            MarketRateWatchErrorMessage = GetErrorKeyData(er)
        Finally
        End Try
        Return dt
    End Function
End Class
''' <summary>
''' Follows the same call sequence as MarketRateWatch but has no exchange filter; it lists clients
''' whose start date is the transaction date.
''' </summary>
Public NotInheritable Class NewClientReport
    Inherits ApexClass
    Public NewClientReportErrorMessage As String = String.Empty
    Private txtLoginId As String, txtPassword As String, txtPublicKey As String
    Private dtTransactionDate As DateTime
    Private strLocalOutputDirectory As String
    Public Function FetchNewClientReport(LoginId As String, Password As String, DataString As String, TransactionDate As DateTime, _
            LocalOutPutDirectory As String, CalledFrom As String, BranchCode As String, ComputerName As String) As DataTable
        Dim dt As DataTable = New DataTable
        Dim txtQuery As String
        ' As in MarketRateWatch, this initial Chr(679) stays in place when no failure path runs.
        NewClientReportErrorMessage = Chr(679)
        Try
            txtLoginId = LoginId
            txtPassword = Password
            txtPublicKey = ModuleModifier.ConvertToUnsafeString(ModuleModifier.FromHex(ModuleObject.ComputeHash(DataString, 24)))
            strLocalOutputDirectory = LocalOutPutDirectory
            dtTransactionDate = TransactionDate
            ' When TryImportRecords returns False, no query runs and DataTableHolder.Table is
            ' returned.
            If TryImportRecords(txtLoginId, txtPassword, DataString, strLocalOutputDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                NewClientReportErrorMessage = GetErrorKeyData(Me)
                Return DataTableHolder.Table
            End If
            txtQuery = ""
            ' Inactive clients (IsInActive 'Y') show their client code in the Short Name column
            ' instead of ShortName, and both values are trimmed.
            txtQuery = txtQuery & " select  ltrim(rtrim(ClientMaster.ClientCode))  as [Client Code]  "
            txtQuery = txtQuery & " ,Case  "
            txtQuery = txtQuery & "  when isnull(ClientMaster.IsInActive,'') <> 'Y' then   "
            txtQuery = txtQuery & " ltrim(rtrim(ClientMaster.ShortName))  "
            txtQuery = txtQuery & "  else   "
            txtQuery = txtQuery & "  ltrim(rtrim(ClientMaster.ClientCode))   "
            txtQuery = txtQuery & " End as [Short Name] "
            ' Style 103 formats the start date as dd/mm/yyyy, and a null introducer becomes an
            ' empty string.
            txtQuery = txtQuery & ", Convert(varchar(20),ClientMaster.startDate,103)  as [Start Date]  "
            txtQuery = txtQuery & "  , Ltrim(rtrim(Isnull(ClientMaster.IntroducerCode,'')))  as [Introducer]  "
            txtQuery = txtQuery & "  From ClientMaster (NoLock)   "
            ' Only clients whose StartDate equals the value GetDateForDB produces for the
            ' transaction date are returned.
            txtQuery = txtQuery & "  where ClientMaster.StartDate='" & ModuleObject.GetDateForDB(dtTransactionDate) & "' "
            Dim ErrorString As String = String.Empty
            dt = GetDataTableFromQuery(Me, txtQuery, txtLoginId, txtPassword, txtPublicKey, ErrorString)
            If StringSearch(GetDbNullData(Replace(ErrorString, Chr(13) & Chr(10), "")), Chr(679)) <> 0 Then
                ' Unlike MarketRateWatch, this stores the raw ErrorString rather than a key from
                ' GetErrorKeyData.
                NewClientReportErrorMessage = ErrorString
                Return DataTableHolder.Table
            End If
        Catch er As Exception
            ' An exception thrown before the query result is assigned leaves dt as the empty table
            ' made at entry.
            NewClientReportErrorMessage = GetErrorKeyData(er)
        End Try
        Return dt
    End Function
End Class
