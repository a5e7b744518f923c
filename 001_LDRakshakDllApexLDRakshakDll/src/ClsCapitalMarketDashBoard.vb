Imports System.Reflection
''' <summary>
''' Produces a per-client capital-market dashboard table. The public CapitalMarketDashBoard entry
''' point stores the caller's credentials and settings in fields, runs the inherited
''' TryImportRecords, then calls NetFutOptRunnerMap to query and filter rows into lastResult. The
''' two methods share state only through fields, so NetFutOptRunnerMap must run after the entry
''' point has set LoginId, Password, DataString and OnlyTradedClient. Exceptions are not thrown to
''' the caller: their text goes to CapitalMarketDashBoardErrorMessage and the entry point returns
''' Nothing.
''' </summary>
Public NotInheritable Class ClsCapitalMarketDashBoard
    Inherits SpanCalculate
    ''' <summary>
    ''' Error text the caller reads after a Nothing result. Both methods overwrite it, and
    ''' NetFutOptRunnerMap also passes it into the query call and inspects it afterwards.
    ''' </summary>
    Public CapitalMarketDashBoardErrorMessage As String = String.Empty
    Public CapitalMarketDashBoardZoom As New DataTable
    Private LoginId As String
    Private Password As String
    ''' <summary>
    ''' Holds only the text before the first comma of the caller's DataString, while the full string
    ''' still goes to TryImportRecords.
    ''' </summary>
    Private DataString As String
    Private CalledFrom As String
    Private TransactionDate As Date
    Private OnlyTradedClient As Boolean
    Private DtCapitalMarketDashBoard As New DataSet
    ''' <summary>
    ''' Table returned by CapitalMarketDashBoard. It starts empty, and NetFutOptRunnerMap replaces
    ''' it with the filtered rows, a schema-only clone, or Nothing after an exception.
    ''' </summary>
    Private lastResult As New DataTable
    Private LocalOutPutDirectory As String
    Private CAMasterData As New DataTable
    Private EntityDashboardCM As New DataTable
    Private NetFutOptRunnerMapDashBoardFinal As New DataTable
    Private DtNetFOAPOTradeCheckFinal As New DataTable
    Private BranchCode As String = String.Empty
    Private ComputerName As String = String.Empty
    Private DbDate As String = String.Empty
    ''' <summary>
    ''' Receives the directory-related text when the query call leaves a message starting with
    ''' "Error(".
    ''' </summary>
    Private SpanErrorMessage As String = String.Empty
    Private CMRiskArray As String = String.Empty

    ''' <summary>
    ''' Returns the filtered dashboard table, or Nothing when the import fails, an exception is
    ''' caught, or NetFutOptRunnerMap sets lastResult to Nothing.
    ''' </summary>
    Public Function CapitalMarketDashBoard(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal OnlyTradedClient As Boolean, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            ' Splits on commas and keeps element 0, so "Conn1,Conn2" stores "Conn1", and a string
            ' with no comma is kept whole.
            Me.DataString = CStr(DataString.Split(","c).GetValue(0))
            Me.TransactionDate = TransactionDate
            Me.LocalOutPutDirectory = LocalOutPutDirectory
            Me.OnlyTradedClient = OnlyTradedClient
            Me.CalledFrom = CalledFrom
            ' The import and later steps see "CC" as "Live", but the CalledFrom parameter itself
            ' still holds "CC".
            If Me.CalledFrom = "CC" Then
                Me.CalledFrom = "Live"
            End If
            ' The parameter DataString, not the trimmed field, is passed here. On failure, the
            ' inherited ErrorMessage is wrapped into the public message.
            If Not TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, Me.CalledFrom, BranchCode, ComputerName) Then
                CapitalMarketDashBoardErrorMessage = "Error Comes In " & ErrorMessage
                Return Nothing
            End If
            NetFutOptRunnerMap()
            If lastResult Is Nothing Then Return Nothing
            ' This reads the parameter, which shadows the field, so the original "CC" still
            ' matches here even though the field now says "Live".
            If CalledFrom = "CC" Then lastResult.Columns("CLIENT_CODE").Caption = "Client Code"
            Return lastResult
        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            ' The last frame of the exception's trace is this method, so the reported line is
            ' where the failing call was made here. It is 0 when no debug symbols are available.
            Dim LineNumber As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber
            CapitalMarketDashBoardErrorMessage = "Error Is " & ex.Message & " Comes In " & MethodBase.GetCurrentMethod.Name & " Line " & LineNumber
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds one query string, runs it through OpenSelectedTable with the stored credentials, and
    ''' keeps only clients with a nonzero commitment in any of three segments.
    ''' </summary>
    Private Sub NetFutOptRunnerMap()
        Dim Query As String = String.Empty
        Try
            Dim FilterRows() As DataRow
            Query = ""
            Query &= "  SELECT "
            Query &= " CLIENT_CODE,"
            Query &= " CLEAR_CASH_BALANCE,"
            Query &= " CAPITAL_COLLATERAL,"
            Query &= " FO_COLLATERAL,"
            Query &= " FO_ALL_SPAN_BLK,"
            Query &= " FO_ALL_ADHOC_BLK,"
            Query &= " FO_CASH_COLLATERAL,"
            Query &= " FO_NONCASH_COLLATERAL,"
            Query &= " FO_TOTAL_AVAILABLE_MLOV,"
            Query &= " FO_LIQUID_NET_WORTH,"
            Query &= " FO_NET_COLLATERAL,"
            Query &= " FO_ADHOC_CASH_LIMI,"
            Query &= " FO_FREE_NOCASH_MLOV,"
            Query &= " FO_NONCASH_MLOV,"
            Query &= " FO_CASH_IMPACT_COST,"
            Query &= " CM_PROV_REQMT,"
            Query &= " SLB_PROV_REQMT,"
            Query &= " CM_ADHOC_BLKG,"
            Query &= " CM_INITIAL_MARGIN,"
            Query &= " SLB_INITIAL_MARGIN,"
            Query &= " CM_TOTAL_COM_REQ,"
            Query &= " SLB_TOTAL_COM_REQ,"
            Query &= " FO_TOTAL_COM_REQ,"
            Query &= " CM_ADHOC_MARGIN,"
            Query &= " TOTAL_HAIRCUT_DERV,"
            Query &= " TOTAL_MTM,"
            Query &= " TOTAL_VARMARGIN,"
            Query &= " CM_ADEQUACY,"
            Query &= " FO_ADEQUACY,"
            Query &= " TOTAL_MLOV_ALL,"
            Query &= " TOTAL_MLOV_CURR,"
            Query &= " TOTAL_NET_IMP_COST_INITIAL,"
            Query &= " TOTAL_INITIAL_MARGIN,"
            Query &= " RMS_DIFFERENCE,"
            Query &= " TOTAL_NET_PAY_IN_OUT,"
            Query &= " RMS_LEDGER_BALANCE,"
            Query &= " RMS_WITHDRAWBLE_BAL,"
            Query &= " TOTAL_NONCASH_COLL,"
            Query &= " TOTAL_CASH_COLL,"
            Query &= " TOTAL_BG,"
            Query &= " TOTAL_FD,"
            Query &= " TOTAL_UNCLEARED_CHEQUE,"
            Query &= " TOTAL_CLEAR_BAL,"
            Query &= " TOTAL_ADHOC_CASH_BANK,"
            Query &= " TOTAL_ADHOC_NC_BANK,"
            Query &= " ADHOC_CASH_BG,"
            Query &= " ADHOC_CASH_FD,"
            Query &= " TOTAL_MLOV_ALL,"
            Query &= " ADHOC_NC_BG,"
            Query &= " TOTAL_NET_IMP_COST_INITIAL,"
            Query &= " TOTAL_INITIAL_MARGIN,"
            Query &= " RMS_DIFFERENCE,"
            Query &= " TOTAL_NET_PAY_IN_OUT,"
            Query &= " ADHOC_NC_FD,"
            Query &= " RMS_WITHDRAWBLE_BAL,"
            Query &= " TOTAL_NONCASH_COLL,"
            Query &= " TOTAL_ADHOC_CASH_LIMIT,"
            Query &= " TOTAL_BG,"
            Query &= " TOTAL_FD,"
            Query &= " TOTAL_UNCLEARED_CHEQUE,"
            Query &= " TOTAL_CLEAR_BAL,"
            Query &= ""
            Query &= " TOTAL_ADHOC_CASH_BANK,"
            Query &= " ADHOC_CASH_CLEAR_BAL,"
            Query &= " TOTAL_MTM,"
            Query &= " ADHOC_CASH_COMM_LESS,"
            Query &= " ADHOC_CASH_TOT_ADHOC,"
            Query &= " ADHOC_CASH_APPR_LIMIT,"
            Query &= " TOTAL_MLOV_ALL,"
            Query &= " OTHER_PROV,"
            Query &= " TOTAL_NET_IMP_COST_INITIAL,"
            Query &= " TOTAL_INITIAL_MARGIN,"
            Query &= " RMS_DIFFERENCE,"
            Query &= " TOTAL_NET_PAY_IN_OUT,"
            Query &= " OTHER_COLL,"
            Query &= " RMS_WITHDRAWBLE_BAL,"
            Query &= " TOTAL_NONCASH_COLL,"
            Query &= " FO_STRESS_LOSS"
            Query &= " TOTAL_BG,"
            Query &= " TOTAL_FD,"
            Query &= " TOTAL_UNCLEARED_CHEQUE,"
            Query &= " TOTAL_CLEAR_BAL,"
            Query &= " TOTAL_ADHOC_CASH_BANK,"
            Query &= " FROM NEW_DASHBOARD_CM "
            Query &= " TOTAL_ADHOC_NC_BANK,"
            Query &= " WHERE "
            Query &= " ADHOC_CASH_FD,"
            Query &= " TOTAL_MLOV_ALL,"
            Query &= " COLUMN_61,"
            Query &= " TOTAL_NET_IMP_COST_INITIAL,"
            Query &= " TOTAL_INITIAL_MARGIN,"
            Query &= " RMS_DIFFERENCE,"
            Query &= " TOTAL_NET_PAY_IN_OUT,"
            Query &= " COLUMN_62,"
            Query &= " RMS_WITHDRAWBLE_BAL,"
            Query &= " TOTAL_NONCASH_COLL,"
            Query &= " COLUMN_63,"
            Query &= " TOTAL_BG,"
            Query &= " TOTAL_FD,"
            Query &= " TOTAL_UNCLEARED_CHEQUE,"
            Query &= " TOTAL_CLEAR_BAL,"
            Query &= ""
            Query &= " TOTAL_ADHOC_CASH_BANK,"
            Query &= " COLUMN_64,"
            Query &= " COLUMN_65,"
            Query &= " COLUMN_66,"
            Query &= " COLUMN_67,"
            Query &= " COLUMN_68,"
            Query &= " COLUMN_69,"
            Query &= " COLUMN_70,"
            ' ResponseData is converted to text with each single quote doubled before it is
            ' embedded, so O'Brien becomes O''Brien. The same value is used at all four of these
            ' places.
            Query &= String.Format(" COLUMN_71 = '{0}',", CStr(ResponseData).Replace("'", "''"))
            Query &= " COLUMN_72,"
            Query &= " COLUMN_73,"
            Query &= " COLUMN_74,"
            Query &= " COLUMN_75,"
            Query &= " COLUMN_76,"
            Query &= " COLUMN_77,"
            Query &= String.Format(" COLUMN_78 = '{0}',", CStr(ResponseData).Replace("'", "''"))
            Query &= " COLUMN_79,"
            Query &= " COLUMN_80,"
            Query &= String.Format(" COLUMN_81 = '{0}',", CStr(ResponseData).Replace("'", "''"))
            Query &= " COLUMN_82,"
            Query &= String.Format(" COLUMN_83 = '{0}'", CStr(ResponseData).Replace("'", "''"))
            Query &= " COLUMN_84"
            Query &= " COLUMN_85"
            Query &= " AND CLIENT_CODE IN ('"
            ' Quotes are doubled first, then each comma in ClientId becomes a quoted separator.
            ' "C1,C2" yields IN ('C1','C2'), and an empty ClientId yields IN ('').
            Query &= ClientId.Replace("'", "''").Replace(",", "','")
            Query &= "')"
            Query &= " COLUMN_86"
            Query &= " COLUMN_87"
            Query &= " COLUMN_88"
            If OnlyTradedClient Then
                Query &= " COLUMN_89"
            End If
            ' A non-blank ServerAddress is appended with FILTER_A swapped for FILTER_B. The
            ' FILTER_C test looks at ServerAddress, not the built query. When ServerAddress lacks
            ' " FILTER_C ", every " FILTER_C " already in Query becomes " FILTER_D ".
            If Not String.IsNullOrEmpty(Trim(ServerAddress)) Then
                Query &= ServerAddress.Replace("FILTER_A", "FILTER_B")
                If InStr(ServerAddress, " FILTER_C ") = 0 Then Query = Query.Replace(" FILTER_C ", " FILTER_D ")
            End If
            Query &= " COLUMN_90"
            Dim dt As New DataTable
            ' Uses the DataString field, which holds only the first comma segment.
            dt = OpenSelectedTable(Me, Query, LoginId, Password, DataString, CapitalMarketDashBoardErrorMessage)
            ' Success is judged from the message text after the call: a leading "Error(" means
            ' failure, and Mid from position 7 drops those six characters. Exiting here leaves
            ' lastResult untouched, so the caller returns whatever it held (initially an empty
            ' table) rather than Nothing.
            If Mid(CapitalMarketDashBoardErrorMessage, 1, 6) = "Error(" Then
                SpanErrorMessage = "Span Error Generated Means Directory Is Wrong " & Mid(CapitalMarketDashBoardErrorMessage, 7)
                Exit Sub
            End If
            ' These columns are renamed so the filter expression below can use short names, and
            ' the new names also appear in the returned table. If any of the columns is missing,
            ' Columns returns Nothing, the rename throws, and the catch sets lastResult to
            ' Nothing.
            dt.Columns("CM_TOTAL_COM_REQ").ColumnName = "COMM"
            dt.Columns("FO_TOTAL_COM_REQ").ColumnName = "FO"
            dt.Columns("SLB_TOTAL_COM_REQ").ColumnName = "CDS"
            ' A row is kept when any of the three values is nonzero, and rows are ordered by
            ' CLIENT_CODE. For example, COMM 0, FO 1500, CDS 0 is kept, while all three at 0 is
            ' dropped.
            FilterRows = dt.Select("COMM <> 0 OR FO <> 0 OR CDS <> 0", "CLIENT_CODE")
            ' CopyToDataTable throws on an empty row array, so when nothing matches, Clone gives a
            ' table with the same columns and no rows.
            If FilterRows.Length > 0 Then
                lastResult = FilterRows.CopyToDataTable()
            Else
                lastResult = dt.Clone()
            End If
        Catch ex As Exception
            CapitalMarketDashBoardErrorMessage = "Error Comes In " & ex.Message
            ' Setting Nothing here makes CapitalMarketDashBoard return Nothing.
            lastResult = Nothing
        End Try
    End Sub

End Class
