Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports LDRakshakDll.Apex.LDRakshak.Dll
Imports Xunit

' Rules of the job helpers written from their callers. None of them reaches
' the hidden table or a database server: the failing queries stop at their connection string.
Public Class LDRakshakJobsTests

    ' A data string with a key SqlClient does not know makes the connection string fail at once.
    Private Const BadDataString As String = "server;Unknown Key=1"

    ' The circuit-limit header line becomes the columns; the empty name after its trailing "|"
    ' is skipped and every further line is a row.
    <Fact>
    Public Sub GetFileDSFromString_ReadsTheHeaderAsColumnsAndLinesAsRows()
        Dim table = CommonFunctions.GetFileDSFromString("FileHeader|LoopID|" & vbCrLf & "H|7" & vbCrLf)
        Assert.Equal({"FileHeader", "LoopID"}, table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToArray())
        Assert.Equal(1, table.Rows.Count)
        Assert.Equal("7", table.Rows(0)("LoopID"))
    End Sub

    ' The commodity dashboard fails only when a worker left a non-blank message.
    <Fact>
    Public Sub CallGroupingNewPosition_JoinsOnlyNonBlankMessages()
        Assert.Equal("", clsGlobalUsingSql.CallGroupingNewPosition("CommodityMarketDashboardNew", "", "  ", Nothing))
        Assert.Equal("a" & vbCrLf & "b", clsGlobalUsingSql.CallGroupingNewPosition("CommodityMarketDashboardNew", "a", "", "b"))
    End Sub

    ' The pure-debit job reads "flag,text": a failed query gives False and its reason.
    <Fact>
    Public Sub GetCustomData_ReportsAFailureAsFalseAndItsReason()
        Dim message As String = Nothing
        ApexClass.GetCustomData("select 1", "u", "p", BadDataString, message)
        Assert.False(message.xSplit(",", 0).ToBoolean())
        Assert.NotEqual("", message.xSplit(",", 1))
    End Sub

    ' The modified-trade job reads a non-empty message as failure and the text after its first
    ' character as the reason.
    <Fact>
    Public Sub ModifiedTradeData_MarksAFailureWithALeadingDash()
        Dim message As String = Nothing
        ApexClass.ModifiedTradeData(Nothing, "select 1", "u", "p", BadDataString, message)
        Assert.StartsWith("-", message)
        Assert.True(message.Length > 1)
    End Sub

    ' The SMS job treats a message starting with "Erro" as a failed lookup.
    <Fact>
    Public Sub MiddlewareLoadData_ReportsAnUnreachableServiceAsAnError()
        Dim message As String = Nothing
        clsApexMiddleware.LoadData(Nothing, "<AccountIds/>", "u", "p", "http://localhost:1/", message)
        Assert.StartsWith("Erro", message)
    End Sub

    ' The working folder gets exactly one trailing separator.
    <Fact>
    Public Sub AddDirectorySeperator_AddsTheSeparatorOnce()
        Dim folder = Path.Combine("a", "b")
        Assert.Equal(folder & Path.DirectorySeparatorChar, ApexClass.AddDirectorySeperator(folder))
        Assert.Equal(folder & Path.DirectorySeparatorChar, ApexClass.AddDirectorySeperator(folder & Path.DirectorySeparatorChar))
    End Sub

    Private Shared Function PrivateShared(ByVal type As Type, ByVal name As String) As MethodInfo
        Return type.GetMethod(name, BindingFlags.Static Or BindingFlags.NonPublic)
    End Function

    ' The follow-up job reads a square-off query's message as "code~text~reason": code 1 on
    ' failure, the text it set before the call, and the reason.
    <Fact>
    Public Sub FollowupGetData_CodesAFailureWithTheCallersText()
        Dim job = CType(FormatterServices.GetUninitializedObject(GetType(clsClientFollowup)), clsClientFollowup)
        job.ClientFollowupSquqreOffErrorMessage = "Query not executed(1)"
        Dim args As Object() = {"select 1", "u", "p", BadDataString, Nothing}
        GetType(clsClientFollowup).GetMethod("GetData", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(job, args)
        Dim parts = CStr(args(4)).Split("~"c)
        Assert.Equal("1", parts(0))
        Assert.Equal("Query not executed(1)", parts(1))
        Assert.NotEqual("", parts(2))
    End Sub

    ' The obligation job's text goes between its own quotes, so single quotes are doubled.
    <Fact>
    Public Sub ObligationQuoting_DoublesSingleQuotes()
        Assert.Equal("O''Neil", PrivateShared(GetType(clsBranchwiseObligation), "_QtsRt").Invoke(Nothing, {"O'Neil"}))
    End Sub

    ' The report profile's column list starts with the first name and adds the others after commas.
    <Fact>
    Public Sub FormColumnInsert_BuildsACommaList()
        Dim insert = PrivateShared(GetType(RkDataConnect), "FormColumnInsert")
        Assert.Equal("ReportQuery", insert.Invoke(Nothing, {"", "ReportQuery"}))
        Assert.Equal("A,ReportId", insert.Invoke(Nothing, {"A", "ReportId"}))
    End Sub

    ' The intra-day cash job reports a too-short data string as an error, not as an empty result.
    <Fact>
    Public Sub CashInTraDay_ReportsAShortDataStringAsAnError()
        Dim job = CType(FormatterServices.GetUninitializedObject(GetType(ClsCashIntraDay)), ClsCashIntraDay)
        Dim table = job.CashInTraDay("u", "p", "one line", Date.Today, "BSE", "", "WS", "", "")
        Assert.Equal(0, table.Rows.Count)
        Assert.StartsWith("Intra Day Cash : ", job.CashIntraErrorMessage)
    End Sub

    ' Each equity-utilization call starts with an empty zoom table, so rows of an earlier call
    ' are not merged in again.
    <Fact>
    Public Sub FetchEquityUtilization_StartsWithAnEmptyZoomTable()
        Dim job = CType(FormatterServices.GetUninitializedObject(GetType(EquityUtilization)), EquityUtilization)
        job.EquityUtilizationZoom = New DataTable
        job.EquityUtilizationZoom.Columns.Add("SCRIP")
        job.EquityUtilizationZoom.Rows.Add("earlier call")
        job.FetchEquityUtilization("u", "p", "d|x", Date.Today, "", "Normal", "HO", "PC1", "C1")
        Assert.Equal(0, job.EquityUtilizationZoom.Rows.Count)
    End Sub

    ' The pure-risk zoom reports a failed margin merge, e.g. when the snapshot table is missing.
    <Fact>
    Public Sub PureRiskZoomUpdateBOMargins_ReportsAFailedMerge()
        Dim flags = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim job = FormatterServices.GetUninitializedObject(GetType(clsClientPureRiskZoom))
        Dim bo As New DataTable
        bo.Columns.Add("SCR_NAME")
        bo.Columns.Add("SPANMARGIN", GetType(Decimal))
        bo.Columns.Add("EXPOSUREMARGIN", GetType(Decimal))
        bo.Rows.Add("NSF", 500D, 200D)
        GetType(clsClientPureRiskZoom).GetField("dsBO", flags).SetValue(job, bo)
        GetType(clsClientPureRiskZoom).GetMethod("fnUpdateBOMargins", flags).Invoke(job, Nothing)
        Assert.StartsWith("Cannot Update BO Margins:", CStr(GetType(clsClientPureRiskZoom).GetField("strErrorMessage", flags).GetValue(job)))
    End Sub
End Class
