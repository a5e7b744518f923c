''' <summary>
''' Runs three short-sales reports for one trade date in parallel and returns them together as a
''' DataSet. The public entry method copies its arguments into private fields, imports records
''' through the base class, then starts one thread per report. Each thread builds an SQL string from
''' those shared fields, fills its own DataTable through GetDataTable and writes only its own error
''' field. The entry method polls those error fields until all threads end or one reports an error,
''' then aborts the threads and either returns the tables or leaves a prefixed message in
''' ShortSalesStatisticsErrorMessage. Callers must read that field after each call, because every
''' failure returns Nothing.
''' </summary>
Public NotInheritable Class clsShortSalesStatistics
    Inherits ApexClass
#Region "Declaration"

#Region "Public Variables & Property"
    ''' <summary>
    ''' Holds the outcome of the last ShortSalesStatistics call: ApexConstants.DataExists on
    ''' success, otherwise text starting with ApexConstants.Exception or the base class
    ''' ErrorMessage.
    ''' </summary>
    Public ShortSalesStatisticsErrorMessage As String = String.Empty
#End Region

#Region "Private Variables & Property"
    Private mstrLoginId As String
    Private mstrPassword As String
    Private mstrDataString As String
    Private mdtmTransactionDate As Date
    Private mintNoOfRow As Integer
    Private mstrLocalOutPutDirectory As String
    ''' <summary>
    ''' Each worker thread writes exactly one of these three fields, and the entry method reads all
    ''' three while polling; a blank value means no error so far.
    ''' </summary>
    Private mstrShortSalesErrorMessage As String = String.Empty
    Private mstrShortSaleBySectorErrorMessage As String = String.Empty
    Private mstrShortSalesListErrorMessage As String = String.Empty
    ''' <summary>
    ''' Chooses the sign filter in the second union branch of GetShortSales: True keeps positive
    ''' amounts, False keeps negative ones.
    ''' </summary>
    Private mblnTodaysShortSales As Boolean
    ''' <summary>
    ''' Filled by the worker threads and handed to the caller inside the result DataSet.
    ''' </summary>
    Private _dtShortSalesStatistics As DataTable
    Private _dtShortSalesList As DataTable
    Private _dtShortSaleBySegment As DataTable
#End Region

#End Region

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

    Public Function ShortSalesStatistics(ByVal LoginId As String, ByVal Password As String, _
                                    ByVal DataString As String, ByVal TransactionDate As Date, _
                                    ByVal NoOfRow As Integer, ByVal LocalOutPutDirectory As String, _
                                    ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String, _
                                    ByVal TodaysShortSales As Boolean) As DataSet
        Try
            mstrLoginId = LoginId
            mstrPassword = Password
            ' This trimmed copy, with double quotes (Chr(34)) removed, is the one the three
            ' workers pass to GetDataTable.
            mstrDataString = DataString.Trim.Replace(Chr(34), "")
            mdtmTransactionDate = TransactionDate
            mintNoOfRow = NoOfRow
            mstrLocalOutPutDirectory = LocalOutPutDirectory
            mblnTodaysShortSales = TodaysShortSales
            ' Cleared before the threads start so that a message left from an earlier call cannot
            ' end the wait loop at once.
            mstrShortSalesErrorMessage = String.Empty
            mstrShortSaleBySectorErrorMessage = String.Empty
            mstrShortSalesListErrorMessage = String.Empty

            ' An import failure stops the call before any query runs, and the base class
            ' ErrorMessage becomes the result message.
            If TryImportRecords(mstrLoginId, mstrPassword, DataString, mstrLocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                ShortSalesStatisticsErrorMessage = Me.ErrorMessage
                Return Nothing
            End If

            Dim threadShortSales As New System.Threading.Thread(AddressOf GetShortSales)
            Dim threadShortSaleBySegment As New System.Threading.Thread(AddressOf GetShortSaleBySector)
            Dim threadShortSalesList As New System.Threading.Thread(AddressOf GetShortSalesList)

            '/////////////////Threading code started

            threadShortSales.Name = "ShortSales"
            threadShortSaleBySegment.Name = "ShortSaleBySector"
            threadShortSalesList.Name = "ShortSalesList"

            threadShortSales.Start()
            threadShortSaleBySegment.Start()
            threadShortSalesList.Start()

            ' Checks every 100 ms. The loop ends when all three threads have finished, or as soon
            ' as any error field is non-blank.
            While threadShortSales.IsAlive = True Or threadShortSaleBySegment.IsAlive = True Or threadShortSalesList.IsAlive _
                = True

                If (Trim(mstrShortSalesErrorMessage) = "") = False Then Exit While
                If (Trim(mstrShortSaleBySectorErrorMessage) = "") = False Then Exit While
                If (Trim(mstrShortSalesListErrorMessage) = "") = False Then Exit While
                System.Threading.Thread.Sleep(100)
            End While

            ' Aborting stops the remaining workers once one has failed, so the call does not wait
            ' for their queries to finish.
            threadShortSales.Abort()
            threadShortSaleBySegment.Abort()
            threadShortSalesList.Abort()
            Dim strErrorMessages As String = String.Empty
            ' Each worker prefixes its own label, so the combined text reads, e.g.,
            ' "ShortSalesList : ..." after any statistics or sector messages, in that fixed order.
            strErrorMessages = String.Concat(String.Empty, mstrShortSalesErrorMessage, mstrShortSaleBySectorErrorMessage, mstrShortSalesListErrorMessage)

            If (Trim(strErrorMessages) = "") = False Then
                ShortSalesStatisticsErrorMessage = String.Concat(ApexConstants.Exception, strErrorMessages)
                Return Nothing
            End If

            ''When data found
            Dim lobjResult As New DataSet

            ' Tables go in at fixed positions: 0 is statistics, 1 is by sector and 2 is the list.
            lobjResult.Tables.Add(_dtShortSalesStatistics)
            lobjResult.Tables.Add(_dtShortSaleBySegment)
            lobjResult.Tables.Add(_dtShortSalesList)

            ShortSalesStatisticsErrorMessage = ApexConstants.DataExists
            Return lobjResult

        Catch ex As Exception
            ' Uses ex.ToString so the stack trace is kept, unlike the workers, which store only
            ' ex.Message.
            ShortSalesStatisticsErrorMessage = String.Concat(ApexConstants.Exception, ex.ToString)
            Return Nothing
        End Try
    End Function

    'Code to get the ShortSales.
    Private Sub GetShortSales()
        mstrShortSalesErrorMessage = ""
        Try
            Dim StrQuery As String = ""
            ' Builds a UNION of two selections for the trade date. The first is ordered by price
            ' change descending. The second keeps rows whose amount has the sign chosen by
            ' mblnTodaysShortSales and is ordered by price change ascending. The outer query sorts
            ' the union by the amount column descending, and UNION drops rows that appear in both
            ' branches.
            StrQuery = String.Concat(StrQuery, " Select * ")
            StrQuery = String.Concat(StrQuery, " From (Select *  ")
            ' The value of mintNoOfRow is spliced as text directly after each inner SELECT. Both
            ' branches exclude companies whose amount is null or empty.
            StrQuery = String.Concat(StrQuery, " From (SELECT    " & mintNoOfRow & "  UPC.COMPANY_ID, UPC.trade_date, COMPANY_AS_ON_DATE.COMPANY_NAME,  ")
            StrQuery = String.Concat(StrQuery, " UPC.PRICE_CHANGE_PERCENTAGE, UPC.券商淨賣超金額_1  FROM  " & PhysicalTables.UpperCircuitDowerCircuitStatistics.ToString & " UPC, " & PhysicalTables.CompanyAsInOfDate.ToString & " COMPANY_AS_ON_DATE ")
            StrQuery = String.Concat(StrQuery, " WHERE  UPC.COMPANY_ID = COMPANY_AS_ON_DATE.COMPANY_ID   ")
            StrQuery = String.Concat(StrQuery, " AND UPC.券商淨賣超金額_1  IS NOT NULL AND UPC.券商淨賣超金額_1 <> '' ")
            ' The date is written with Date.ToString(), so the format of this literal depends on
            ' the culture settings in effect.
            StrQuery = String.Concat(StrQuery, " AND UPC.TRADE_DATE = '" & mdtmTransactionDate.ToString() & "' ")
            StrQuery = String.Concat(StrQuery, "ORDER BY UPC.PRICE_CHANGE_PERCENTAGE DESC)UPC  ")
            StrQuery = String.Concat(StrQuery, "Union  ")
            StrQuery = String.Concat(StrQuery, "Select * From (SELECT * FROM (SELECT    " & mintNoOfRow & "  UPC.COMPANY_ID, UPC.trade_date, COMPANY_AS_ON_DATE.COMPANY_NAME,   ")
            StrQuery = String.Concat(StrQuery, " UPC.PRICE_CHANGE_PERCENTAGE, UPC.券商淨賣超金額_1  FROM  " & PhysicalTables.UpperCircuitDowerCircuitStatistics.ToString & " UPC, " & PhysicalTables.CompanyAsInOfDate.ToString & " COMPANY_AS_ON_DATE ")
            StrQuery = String.Concat(StrQuery, " WHERE  UPC.COMPANY_ID = COMPANY_AS_ON_DATE.COMPANY_ID   ")
            StrQuery = String.Concat(StrQuery, " AND UPC.券商淨賣超金額_1  IS  NOT NULL AND UPC.券商淨賣超金額_1  <> '' ")
            StrQuery = String.Concat(StrQuery, " AND UPC.TRADE_DATE = '" & mdtmTransactionDate.ToString() & "' ")

            ' For example, with TodaysShortSales True a company with amount 500 passes and one
            ' with -500 does not; False reverses this.
            If mblnTodaysShortSales Then
                StrQuery = String.Concat(StrQuery, " AND UPC.券商淨賣超金額_1  > 0 ) ")
            Else
                StrQuery = String.Concat(StrQuery, " AND UPC.券商淨賣超金額_1  < 0 ) ")
            End If
            StrQuery = String.Concat(StrQuery, "  ORDER BY UPC.PRICE_CHANGE_PERCENTAGE )UPC  ")

            StrQuery = String.Concat(StrQuery, "  Order By 券商淨賣超金額_1  Desc  ")

            Dim strMessage As String = String.Empty
            _dtShortSalesStatistics = Me.GetDataTable(StrQuery, mstrLoginId, mstrPassword, mstrDataString, strMessage)
            ' Success requires strMessage to begin with ApexConstants.DataExists. Otherwise the
            ' text after that prefix's length is kept; for a 4-character prefix, Mid would start
            ' at character 5. The table field may still be assigned on failure, but the entry
            ' method then returns Nothing.
            If (Mid(strMessage, 1, Len(ApexConstants.DataExists)) = ApexConstants.DataExists) = False Then
                mstrShortSalesErrorMessage = String.Concat("ShortSalesStatistics : ", Mid(strMessage, Len(ApexConstants.DataExists) + 1))
                Return
            End If

        Catch ex As Exception
            mstrShortSalesErrorMessage = String.Concat("ShortSalesStatistics : ", ex.Message)
        End Try
    End Sub

    Private Sub GetShortSalesList()
        mstrShortSalesListErrorMessage = ""
        Try
            Dim StrQuery As String = ""
            StrQuery = String.Concat(StrQuery, " SELECT * ")
            StrQuery = String.Concat(StrQuery, " FROM  (SELECT  ")
            StrQuery = String.Concat(StrQuery, "" & mintNoOfRow & "  UPC.COMPANY_ID, ")
            StrQuery = String.Concat(StrQuery, " COMPANY_AS_ON_DATE.COMPANY_NAME,   ")
            ' DECODE turns null or empty amounts into 0. Unlike the other two queries, this one
            ' therefore lists every company with a row for the date, ranked by SHORT_SALES_NET
            ' descending.
            StrQuery = String.Concat(StrQuery, " DECODE(UPC.券商淨賣超金額_1  ,'',0,NULL,0,UPC.券商淨賣超金額_1 )SHORT_SALES_NET  ")
            StrQuery = String.Concat(StrQuery, " FROM  " & PhysicalTables.UpperCircuitDowerCircuitStatistics.ToString & " UPC,  ")
            StrQuery = String.Concat(StrQuery, " " & PhysicalTables.CompanyAsInOfDate.ToString & "  COMPANY_AS_ON_DATE ")
            StrQuery = String.Concat(StrQuery, " WHERE  UPC.COMPANY_ID = COMPANY_AS_ON_DATE.COMPANY_ID  ")
            StrQuery = String.Concat(StrQuery, " AND UPC.TRADE_DATE = '" & mdtmTransactionDate.ToString() & "') ")
            StrQuery = String.Concat(StrQuery, " ORDER BY SHORT_SALES_NET DESC ")
            StrQuery = String.Concat(StrQuery, " ")

            Dim strMessage As String = String.Empty
            _dtShortSalesList = Me.GetDataTable(StrQuery, mstrLoginId, mstrPassword, mstrDataString, strMessage)
            If (Mid(strMessage, 1, Len(ApexConstants.DataExists)) = ApexConstants.DataExists) = False Then
                mstrShortSalesListErrorMessage = String.Concat("ShortSalesList : ", Mid(strMessage, Len(ApexConstants.DataExists) + 1))
                Return
            End If
        Catch ex As Exception
            mstrShortSalesListErrorMessage = String.Concat("ShortSalesList : ", ex.Message)
        End Try
    End Sub

    Private Sub GetShortSaleBySector()
        mstrShortSaleBySectorErrorMessage = ""
        Try
            Dim StrQuery As String = ""
            StrQuery = String.Concat(StrQuery, " SELECT * ")
            StrQuery = String.Concat(StrQuery, " FROM    (SELECT   " & mintNoOfRow & "     ")
            StrQuery = String.Concat(StrQuery, " INDICES.INDEX_NAME, ")
            ' Sums the amount per index name, joining companies to indices through the sector
            ' mapping. A company mapped to several indices counts toward each of them.
            StrQuery = String.Concat(StrQuery, " SUM(UPC.券商淨賣超金額_1) SHORT_SALES_NET ")
            StrQuery = String.Concat(StrQuery, "  FROM ")
            StrQuery = String.Concat(StrQuery, "" & PhysicalTables.IndexAsOnDate.ToString & "   INDICES , " & PhysicalTables.UpperCircuitDowerCircuitStatistics.ToString & " UPC,   ")
            StrQuery = String.Concat(StrQuery, " " & PhysicalTables.SectorIndexMapping.ToString & "    SECTOR_INDEX_MAPPING, ")
            StrQuery = String.Concat(StrQuery, " " & PhysicalTables.CompanyAsInOfDate.ToString & "    COMPANY_AS_ON_DATE  ")
            StrQuery = String.Concat(StrQuery, " WHERE  ")
            StrQuery = String.Concat(StrQuery, " SECTOR_INDEX_MAPPING.INDEX_ID = INDICES.INDEX_ID   ")
            StrQuery = String.Concat(StrQuery, "AND COMPANY_AS_ON_DATE.COMPANY_ID = UPC.COMPANY_ID")
            StrQuery = String.Concat(StrQuery, " AND UPC.COMPANY_ID = SECTOR_INDEX_MAPPING.COMPANY_ID")
            ' Null and empty amounts are filtered out before grouping, so they never reach SUM.
            StrQuery = String.Concat(StrQuery, "   AND UPC.券商淨賣超金額_1  IS NOT NULL AND UPC.券商淨賣超金額_1 <> ''")
            StrQuery = String.Concat(StrQuery, " AND UPC.trade_Date='" & mdtmTransactionDate.ToString & "' ")

            StrQuery = String.Concat(StrQuery, " GROUP BY  ")
            StrQuery = String.Concat(StrQuery, " INDICES.INDEX_NAME ")
            StrQuery = String.Concat(StrQuery, " ORDER BY SHORT_SALES_NET DESC) ")
            StrQuery = String.Concat(StrQuery, " ")

            Dim strMessage As String = String.Empty
            _dtShortSaleBySegment = Me.GetDataTable(StrQuery, mstrLoginId, mstrPassword, mstrDataString, strMessage)
            If (Mid(strMessage, 1, Len(ApexConstants.DataExists)) = ApexConstants.DataExists) = False Then
                mstrShortSaleBySectorErrorMessage = String.Concat("ShortSaleBySector : ", Mid(strMessage, Len(ApexConstants.DataExists) + 1))
                Return
            End If

        Catch ex As Exception
            mstrShortSaleBySectorErrorMessage = String.Concat("ShortSaleBySector : ", ex.Message)
        End Try
    End Sub

End Class
