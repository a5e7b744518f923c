' Builds a per-strategy net-position report for one trading date by running a single SQL statement
' and returning its rows as a DataTable. The one public function first copies its inputs into
' fields and runs TryImportRecords. Only if that step succeeds does it build the query text and
' pass it to ExecuteTradeQueryReturnDataTable, along with the login, the password and the third
' Chr(209)-separated field of the data string. The query joins exchange-filtered summary rows to
' derivative rows tagged as strategy 'V' with UNION ALL, then sums them per strategy. Exceptions
' raised inside the function are caught; every failure returns Nothing and leaves its text in
' ClientNetPositionErrorMessage.
Imports System.Data.SqlClient

''' <summary>
''' ErrorMessage, TryImportRecords and ExecuteTradeQueryReturnDataTable are used unqualified and are
''' not declared in this class, so renaming or removing the base type breaks those calls.
''' </summary>
Public NotInheritable Class clsClientNetPosition
    Inherits ApexClass
    ''' <summary>
    ''' Outcome text for the latest call. Every exit path overwrites it: with ErrorMessage after a
    ''' failed import or after success, with the third Chr(209) field of the query status on a query
    ''' error, or with a five-field Chr(209)-joined string when an exception is caught.
    ''' </summary>
    Public ClientNetPositionErrorMessage As String = String.Empty
    ''' <summary>
    ''' These fields hold only the most recent call's inputs, because each call to ClientNetPosition
    ''' overwrites them before doing anything else.
    ''' </summary>
    Dim mLoginId As String
    Dim mPassword As String
    Dim mDataString As String
    ''' <summary>
    ''' Only the year, month and day of this value reach the SQL, through the formatting at the
    ''' WHERE clauses, so its time of day never affects which rows match.
    ''' </summary>
    Dim mTransactionDate As Date
    Dim lastResult As New DataTable
    Dim mLocalOutPutDirectory As String
    ''' <summary>
    ''' Returns the summed table, or Nothing on any failure. A successful query that matches no rows
    ''' still returns a table, with zero rows, because the outer GROUP BY yields no groups.
    ''' CalledFrom, BranchCode, ComputerName and LocalOutPutDirectory go only to the import step,
    ''' and Exchange filters only the first branch of the query.
    ''' </summary>
    Public Function ClientNetPosition(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal Exchange As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            mLoginId = LoginId
            mPassword = Password
            ' Index 2 takes the third field, so "a" & Chr(209) & "b" & Chr(209) & "c" stores "c".
            ' A string with fewer than three fields throws IndexOutOfRangeException, and a Nothing
            ' string throws NullReferenceException; both reach the Catch block. The import below
            ' still receives the whole DataString, not this field.
            mDataString = DataString.Split(Chr(209))(2)
            mTransactionDate = TransactionDate
            mLocalOutPutDirectory = LocalOutPutDirectory
            ' A False result ends the call before any query runs, returning Nothing with
            ' the import's ErrorMessage as the error text.
            If Not TryImportRecords(mLoginId, mPassword, DataString, mLocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) Then
                ClientNetPositionErrorMessage = ErrorMessage
                Return Nothing
            End If

            Dim CommandText As String = String.Empty
            ' This empty table is replaced by whatever the query helper returns, so the initial
            ' instance never reaches the caller.
            Dim mClientNetPositionData As DataTable = New DataTable
            CommandText = ""
            ' The outer SELECT sums every column of the derived table NRI per Strategy_ID and
            ' Strategy. SQL SUM skips NULLs, so a row whose inner expression is NULL because one
            ' operand is NULL adds nothing, and a group with only NULLs yields NULL.
            CommandText = CommandText + "SELECT " + vbCrLf
            CommandText = CommandText + "NRI.STrategy_ID," + vbCrLf
            CommandText = CommandText + "NRI.Strategy," + vbCrLf
            CommandText = CommandText + "Sum(NetTransQty) NetTransQty," + vbCrLf
            CommandText = CommandText + "Sum(NetPassiveQty) NetPassiveQty," + vbCrLf
            CommandText = CommandText + "Sum(NetAggressiveQty) NetAggressiveQty," + vbCrLf
            CommandText = CommandText + "Sum(NetOpenQty) NetOpenQty," + vbCrLf
            CommandText = CommandText + "Sum(NetPendingQty) NetPendingQty," + vbCrLf
            CommandText = CommandText + "Sum(NetTrades) NetTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetPassiveTrades) NetPassiveTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetAggressiveTrades) NetAggressiveTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetPendingTrades) NetPendingTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetTotalPreOpenQty) NetTotalPreOpenQty," + vbCrLf
            CommandText = CommandText + "Sum(NetPreOpenPassiveTrades) NetPreOpenPassiveTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetPreOpenAggressiveTrades) NetPreOpenAggressiveTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetPreOpenTrades) NetPreOpenTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetTotalQty) NetTotalQty," + vbCrLf
            CommandText = CommandText + "Sum(NetTotalTrades) NetTotalTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetBuyPassiveQty) NetBuyPassiveQty, " + vbCrLf
            CommandText = CommandText + "Sum(NetBuyAggressiveQty) NetBuyAggressiveQty," + vbCrLf
            CommandText = CommandText + "Sum(NetBuyTransQty) NetBuyTransQty," + vbCrLf
            CommandText = CommandText + "Sum(NetBuyPendingQty) NetBuyPendingQty, " + vbCrLf
            CommandText = CommandText + "Sum(NetBuyOpenQty) NetBuyOpenQty," + vbCrLf
            CommandText = CommandText + "Sum(NetBuyTrades) NetBuyTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetBuyPassiveTrades) NetBuyPassiveTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetBuyAggressiveTrades) NetBuyAggressiveTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetBuyPendingTrades) NetBuyPendingTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetSellPassiveTrades) NetSellPassiveTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetSellAggressiveTrades) NetSellAggressiveTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetSellPendingTrades) NetSellPendingTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetSellPassiveQty) NetSellPassiveQty," + vbCrLf
            CommandText = CommandText + "Sum(NetSellAggressiveQty) NetSellAggressiveQty," + vbCrLf
            CommandText = CommandText + "Sum(NetSellTransQty) NetSellTransQty," + vbCrLf
            CommandText = CommandText + "Sum(NetSellPendingQty) NetSellPendingQty," + vbCrLf
            CommandText = CommandText + "Sum(NetSellOpenQty) NetSellOpenQty," + vbCrLf
            CommandText = CommandText + "Sum(NetSellTrades) NetSellTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetBuyPreOpenQty) NetBuyPreOpenQty," + vbCrLf
            CommandText = CommandText + "Sum(NetBuyPrepaidTrades) NetBuyPrepaidTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetBuyPreOpenTrades) NetBuyPreOpenTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetBuyPreOpenPassiveTrades) NetBuyPreOpenPassiveTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetBuyPreOpenAggressiveTrades) NetBuyPreOpenAggressiveTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetSellPreOpenQty) NetSellPreOpenQty," + vbCrLf
            CommandText = CommandText + "Sum(NetSellPrepaidTrades) NetSellPrepaidTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetSellPreOpenTrades) NetSellPreOpenTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetSellPreOpenPassiveTrades) NetSellPreOpenPassiveTrades," + vbCrLf
            CommandText = CommandText + "Sum(NetSellPreOpenAggressiveTrades) NetSellPreOpenAggressiveTrades" + vbCrLf
            CommandText = CommandText + "FROM" + vbCrLf
            CommandText = CommandText + "(" + vbCrLf
            ' First branch: one row per summary row for the date and exchange, turning buy and
            ' sell totals into net figures. For example, TotalBuyAggressiveQty 100 and
            ' TotalSellPassiveQty 30 give NetTransQty 70.
            CommandText = CommandText + "SELECT" + vbCrLf
            CommandText = CommandText + "STrategy_ID," + vbCrLf
            CommandText = CommandText + "Strategy," + vbCrLf
            ' The inner column order must match the outer SUM list and the second branch position
            ' for position, because UNION ALL pairs columns by position, not by alias.
            CommandText = CommandText + "(TotalBuyAggressiveQty -TotalSellPassiveQty) NetTransQty," + vbCrLf
            CommandText = CommandText + "TotalBuyPassiveQty + TotalSellAggressiveQty NetPassiveQty," + vbCrLf
            CommandText = CommandText + "TotalBuyAggressiveQty + TotalSellPassiveQty NetAggressiveQty," + vbCrLf
            CommandText = CommandText + "(TotalBuyOPEN - TotalSellOpen) NetOpenQty," + vbCrLf
            CommandText = CommandText + "(TotalBuyQty - TotalSellQty) NetPendingQty," + vbCrLf
            CommandText = CommandText + "(BuyTrades - SellTrades) NetTrades," + vbCrLf
            CommandText = CommandText + "TotalBuyPassiveTrades + TotalSellAggressiveTrades NetPassiveTrades," + vbCrLf
            CommandText = CommandText + "TotalBuyAggressiveTrades + TotalSellPassiveTrades NetAggressiveTrades," + vbCrLf
            CommandText = CommandText + "(TotalBuyAggressiveTrades - TotalSellAggressiveTrades) NetPendingTrades," + vbCrLf
            CommandText = CommandText + "(TotalBuyPrevOpenQtyAMO + TotalBuyPrevOpenQty- TotalSellPrevOpenQty) NetTotalPreOpenQty," + vbCrLf
            CommandText = CommandText + "(TotalBuyPassivePrevOpenTrades + TotalBuyAggressivePreOpenTrades - TotalSellPassivePrevOpenTrades)" + vbCrLf
            CommandText = CommandText + "NetPreOpenPassiveTrades," + vbCrLf
            ' The constant 0 only holds this column's place in the union, so this branch adds
            ' nothing to NetPreOpenAggressiveTrades.
            CommandText = CommandText + "0 NetPreOpenAggressiveTrades," + vbCrLf
            CommandText = CommandText + "(TotalBuyPrevOpenTrades + TotalBuyPrevOpenTradesAMO - TotalSellPrevOpenTrades ) NetPreOpenTrades," + vbCrLf
            CommandText = CommandText + "(TotalBuyQty - TotalSellQty + TotalBuyPrevOpenQty - TotalSellPrevOpenQty+" + vbCrLf
            CommandText = CommandText + "TotalBuyPrevOpenQtyAMO )NetTotalQty," + vbCrLf
            CommandText = CommandText + "(BuyTrades - SellTrades+TotalBuyPrevOpenTrades-TotalSellPrevOpenTrades + TotalBuyPrevOpenTradesAMO)" + vbCrLf
            CommandText = CommandText + "NetTotalTrades," + vbCrLf
            CommandText = CommandText + "(TotalBuyPassiveQty + TotalSellAggressiveQty)NetBuyPassiveQty, " + vbCrLf
            CommandText = CommandText + "(TotalBuyAggressiveQty-TotalSellPassiveQty)NetBuyAggressiveQty," + vbCrLf
            CommandText = CommandText + "(TotalBuyAggressiveQty-TotalSellPassiveQty)NetBuyTransQty," + vbCrLf
            CommandText = CommandText + "(TotalBuyQty - TotalSellQty )NetBuyPendingQty, " + vbCrLf
            CommandText = CommandText + "(TotalBuyOPEN - TotalSellOpen) NetBuyOpenQty," + vbCrLf
            CommandText = CommandText + "(BuyTrades) NetBuyTrades," + vbCrLf
            CommandText = CommandText + "(TotalBuyPassiveTrades + TotalSellAggressiveTrades)NetBuyPassiveTrades ," + vbCrLf
            CommandText = CommandText + "(TotalBuyAggressiveTrades - TotalSellPassiveTrades)NetBuyAggressiveTrades," + vbCrLf
            ' Several Buy and Sell columns here mix buy and sell inputs, so a change to one
            ' formula must be checked against the matching column in the second branch.
            CommandText = CommandText + "(TotalBuyAggressiveTrades -TotalBuyPassiveTrades)NetBuyPendingTrades," + vbCrLf
            CommandText = CommandText + "(TotalSellPassiveTrades + TotalBuyAggressiveTrades )NetSellPassiveTrades," + vbCrLf
            CommandText = CommandText + "(TotalSellAggressiveTrades - TotalBuyPassiveTrades)NetSellAggressiveTrades," + vbCrLf
            CommandText = CommandText + "(TotalSellAggressiveTrades - TotalSellPassiveTrades)NetSellPendingTrades," + vbCrLf
            CommandText = CommandText + "(TotalSellPassiveQty + TotalBuyAggressiveQty)NetSellPassiveQty," + vbCrLf
            CommandText = CommandText + "(TotalSellAggressiveQty-TotalBuyPassiveQty)NetSellAggressiveQty," + vbCrLf
            CommandText = CommandText + "(TotalSellAggressiveQty-TotalSellPassiveQty )NetSellTransQty," + vbCrLf
            CommandText = CommandText + "(TotalSellQty - TotalBuyQty)NetSellPendingQty," + vbCrLf
            CommandText = CommandText + "(TotalSellOPEN- TotalBuyOpen) NetSellOpenQty," + vbCrLf
            CommandText = CommandText + "(SellTrades) NetSellTrades," + vbCrLf
            CommandText = CommandText + "(TotalBuyPrevOpenQtyAMO + TotalBuyPrevOpenQty) NetBuyPreOpenQty," + vbCrLf
            CommandText = CommandText + "(TotalBuyPrevOpenTradesAMO) NetBuyPrepaidTrades," + vbCrLf
            CommandText = CommandText + "(TotalBuyPrevOpenTradesAMO + TotalBuyPrevOpenTrades)NetBuyPreOpenTrades," + vbCrLf
            CommandText = CommandText + "(TotalBuyPassivePrevOpenTrades + TotalBuyAggressivePreOpenTrades)" + vbCrLf
            CommandText = CommandText + "NetBuyPreOpenPassiveTrades," + vbCrLf
            CommandText = CommandText + "(TotalBuyAggressivePreOpenTrades - TotalBuyPassivePrevOpenTrades)" + vbCrLf
            CommandText = CommandText + "NetBuyPreOpenAggressiveTrades," + vbCrLf
            CommandText = CommandText + "TotalSellPrevOpenQty NetSellPreOpenQty," + vbCrLf
            CommandText = CommandText + "0 NetSellPrepaidTrades," + vbCrLf
            CommandText = CommandText + "TotalSellPrevOpenTrades NetSellPreOpenTrades," + vbCrLf
            CommandText = CommandText + "(TotalSellPassivePrevOpenTrades + TotalBuyPassivePrevOpenTrades )" + vbCrLf
            CommandText = CommandText + "NetSellPreOpenPassiveTrades," + vbCrLf
            CommandText = CommandText + "(TotalSellAggressivePreOpenTrades - TotalBuyAggressivePreOpenTrades)" + vbCrLf
            CommandText = CommandText + "NetSellPreOpenAggressiveTrades" + vbCrLf
            CommandText = CommandText + "FROM " + vbCrLf
            ' The NoLock hint reads without shared locks, so the figures can include rows from
            ' transactions that have not committed yet.
            CommandText = CommandText + "OMS.DBO.ClientNetPositionSummary(NoLock)" + vbCrLf
            CommandText = CommandText + "WHERE" + vbCrLf
            ' The invariant culture keeps the yyyy/MM/dd literal the same on any machine locale;
            ' with the current culture a different date separator could appear.
            CommandText = CommandText + "OPENDate='" + mTransactionDate.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) + "'" + vbCrLf
            ' Doubling single quotes keeps the exchange value inside its SQL literal, so an input
            ' of ab'c is written as 'ab''c'.
            CommandText = CommandText + "AND EXCHANGE='" + Replace(Exchange, "'", "''") + "'" + vbCrLf
            ' UNION ALL keeps duplicate rows, so identical rows from both branches are both
            ' counted in the sums.
            CommandText = CommandText + "UNION ALL" + vbCrLf
            CommandText = CommandText + "SELECT" + vbCrLf
            CommandText = CommandText + "STrategy_ID," + vbCrLf
            ' Every derivative row carries the literal Strategy 'V'. It therefore merges in the
            ' outer GROUP BY only with first-branch rows that have the same Strategy_ID and
            ' Strategy 'V'. For example, ID 7 with 5 NetTrades in the first branch and 3 here
            ' yields one row with 8; if the first branch row had another strategy, two rows come
            ' out.
            CommandText = CommandText + "'V' Strategy," + vbCrLf
            ' Aliases in this second SELECT are ignored by UNION ALL; each expression lands in the
            ' column at the same position in the first SELECT.
            CommandText = CommandText + "TotalNetPreOpenQty + TotalNetPreOpenAMOQty - TotalNetOpenQty NetTransQty," + vbCrLf
            ' Adding 0 leaves the negated passive quantity unchanged, so this column contributes
            ' minus TotalNetPreOpenPassiveQty to the group sum.
            CommandText = CommandText + "(-TotalNetPreOpenPassiveQty + 0) NetPassiveQty," + vbCrLf
            CommandText = CommandText + "(TotalNetPreOpenAggressiveQty + TotalNetPreOpenAMOAggressiveQty)NetAggressiveQty," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenQty + TotalNetPreOpenAMOQty - TotalNetOpenQty NetOpenQty," + vbCrLf
            CommandText = CommandText + "0 NetPendingQty," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenTrades + TotalNetPreOpenTradesAMO + TotalNetPreOpenAggressiveTrades" + vbCrLf
            CommandText = CommandText + "NetTrades," + vbCrLf
            ' Multiplying by -1 makes passive pre-open trades reduce NetPassiveTrades here, while
            ' the same figure is added unsigned to NetPreOpenPassiveTrades and NetBuyPassiveTrades
            ' below.
            CommandText = CommandText + "(-1 * TotalNetPreOpenPassiveTrades) NetPassiveTrades," + vbCrLf
            CommandText = CommandText + "(TotalNetPreOpenAggressiveTrades + TotalNetPreOpenTradesAMO) NetAggressiveTrades," + vbCrLf
            CommandText = CommandText + "0 NetPendingTrades," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenQty + TotalNetPreOpenAMOQty NetTotalPreOpenQty," + vbCrLf
            CommandText = CommandText + "(TotalNetPreOpenPassiveTrades) NetPreOpenPassiveTrades," + vbCrLf
            CommandText = CommandText + "(TotalNetPreOpenAggressiveTrades + TotalNetPreOpenAMOAggressiveTrades) NetPreOpenAggressiveTrades," + vbCrLf
            CommandText = CommandText + "(TotalNetPreOpenTrades + TotalNetPreOpenTradesAMO + TotalNetPreOpenAggressiveTrades)" + vbCrLf
            CommandText = CommandText + "NetPreOpenTrades," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenQty + TotalNetPreOpenAMOQty NetTotalQty," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenTrades + TotalNetPreOpenTradesAMO + TotalNetPreOpenAggressiveTrades NetTotalTrades," + vbCrLf
            CommandText = CommandText + "(TotalNetPreOpenQty + TotalNetPreOpenAMOQty- TotalNetOpenQty - TotalNetPreOpenPassiveQty) NetBuyPassiveQty, " + vbCrLf
            CommandText = CommandText + "(TotalNetPreOpenAggressiveQty + TotalNetPreOpenAMOAggressiveQty)NetBuyAggressiveQty," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenQty + TotalNetPreOpenAMOQty - TotalNetOpenQty NetBuyTransQty," + vbCrLf
            CommandText = CommandText + "0 NetBuyPendingQty," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenQty + TotalNetPreOpenAMOQty NetBuyOpenQty," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenTrades + TotalNetPreOpenTradesAMO + TotalNetPreOpenAggressiveTrades" + vbCrLf
            CommandText = CommandText + "NetBuyTrades," + vbCrLf
            CommandText = CommandText + "(TotalNetPreOpenPassiveTrades ) NetBuyPassiveTrades," + vbCrLf
            CommandText = CommandText + "(TotalNetPreOpenAggressiveTrades + TotalNetPreOpenTradesAMO) NetBuyAggressiveTrades,  " + vbCrLf
            CommandText = CommandText + "0 NetBuyPendingTrades," + vbCrLf
            ' All sell-side columns of the derivative branch are constant zeros, so sell totals in
            ' the result come only from the first branch.
            CommandText = CommandText + "0 NetSellPassiveTrades," + vbCrLf
            CommandText = CommandText + "0 NetSellAggressiveTrades," + vbCrLf
            CommandText = CommandText + "0 NetSellPendingTrades," + vbCrLf
            CommandText = CommandText + "0 NetSellPassiveQty," + vbCrLf
            CommandText = CommandText + "0 NetSellAggressiveQty," + vbCrLf
            CommandText = CommandText + "0 NetSellTransQty," + vbCrLf
            CommandText = CommandText + "0 NetSellPendingQty," + vbCrLf
            CommandText = CommandText + "0 NetSellOpenQty," + vbCrLf
            CommandText = CommandText + "0 NetSellTrades," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenQty + TotalNetPreOpenAMOQty NetBuyPreOpenQty," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenTradesAMO NetBuyPrepaidTrades," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenTradesAMO + TotalNetPreOpenTrades NetBuyPreOpenTrades," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenPassiveTrades NetBuyPreOpenPassiveTrades," + vbCrLf
            CommandText = CommandText + "TotalNetPreOpenAggressiveTrades NetBuyPreOpenAggressiveTrades," + vbCrLf
            CommandText = CommandText + "0 NetSellPreOpenQty," + vbCrLf
            CommandText = CommandText + "0 NetSellPrepaidTrades," + vbCrLf
            CommandText = CommandText + "0 NetSellPreOpenTrades," + vbCrLf
            CommandText = CommandText + "0 NetSellPreOpenPassiveTrades," + vbCrLf
            CommandText = CommandText + "0 NetSellPreOpenAggressiveTrades " + vbCrLf
            ' This branch has no exchange filter, so derivative rows for the date are included
            ' whatever Exchange value the caller passed.
            CommandText = CommandText + "FROM POSTTRADEANALYSIS.DBO.DerivativesClientNetPositionSummary (NoLock)" + vbCrLf
            CommandText = CommandText + "WHERE" + vbCrLf
            ' The date column here has a different name from the first branch but gets the same
            ' invariant yyyy/MM/dd literal, so both branches select the same trading day.
            CommandText = CommandText + "ClientNetPostionSummaryDate='" + mTransactionDate.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture) + "'" + vbCrLf
            CommandText = CommandText + ")NRI" + vbCrLf
            ' Grouping on both Strategy_ID and Strategy means one output row per distinct pair,
            ' not per ID.
            CommandText = CommandText + "GROUP BY" + vbCrLf
            CommandText = CommandText + "NRI.Strategy_ID," + vbCrLf
            CommandText = CommandText + "NRI.Strategy" + vbCrLf

            ' The query helper receives this variable next to the query and is relied on to leave
            ' status text in it. It starts empty, and only text containing ERROR sends the call
            ' down the failure branch.
            Dim IsReportDataAvailable As String = String.Empty
            mClientNetPositionData = ExecuteTradeQueryReturnDataTable(Me, CommandText, mLoginId, mPassword, mDataString, IsReportDataAvailable)
            ' The test finds ERROR anywhere in the status text and is case-sensitive, so a status
            ' containing lowercase error alone is treated as success.
            If IsReportDataAvailable.IndexOf("ERROR") <> -1 Then
                ' The message is taken from the third Chr(209)-separated field, the same position
                ' that the Catch block below uses for the exception message. A status with fewer
                ' than three fields throws here, and the Catch text then replaces this message.
                ClientNetPositionErrorMessage = IsReportDataAvailable.Split(Chr(209))(2)
                Return Nothing
            End If
            ' The success path also copies ErrorMessage, so callers must test the returned
            ' table for Nothing rather than testing this text for emptiness.
            ClientNetPositionErrorMessage = ErrorMessage
            Return mClientNetPositionData
        Catch ex As Exception
            ' Passing True asks the trace to capture file and line information for each frame
            ' where debug symbols allow it.
            Dim mStackTrace As New StackTrace(ex, True)
            ' For a caught exception the last frame is this method, where the exception was
            ' caught. GetFileLineNumber returns 0 when no debug symbols are available, so the
            ' reported line can be 0.
            Dim mLineNumber As Integer = mStackTrace.GetFrame(mStackTrace.FrameCount - 1).GetFileLineNumber
            ' Joins five Chr(209)-separated fields: ERROR, EXCEPTION, the exception message, the
            ' method name and the line number. No Return follows, so after this branch the
            ' function ends and returns Nothing, the default for its DataTable type.
            ClientNetPositionErrorMessage = "ERROR" + Chr(209) _
                             + "EXCEPTION" + Chr(209) _
                             + ex.Message + Chr(209) _
                             + System.Reflection.MethodBase.GetCurrentMethod.Name + Chr(209) _
                             + mLineNumber.ToString
        End Try
    End Function
End Class
