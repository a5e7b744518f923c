Partial Public NotInheritable Class ClsBranchWiseSummary
    Inherits SpanCalculate

    ' The three summary workers (NSE, NCDEX, the others) fill SummaryTable on their thread; what
    ' they query and compute is not in the source, so each reports that in SpanErrorMessage,
    ' the field that decides the job's outcome.

    Private Sub LoadBranchSummary()
        SpanErrorMessage = LogicNotInSource("ClsBranchWiseSummary.LoadBranchSummary").Message
    End Sub

    Private Sub BuildBranchWiseSummary()
        SpanErrorMessage = LogicNotInSource("ClsBranchWiseSummary.BuildBranchWiseSummary").Message
    End Sub

    Private Sub BuildBranchWiseSummary2()
        SpanErrorMessage = LogicNotInSource("ClsBranchWiseSummary.BuildBranchWiseSummary2").Message
    End Sub

    Private Function ConnectionStringLivePrice(ByVal DataString As String) As String
        Throw LogicNotInSource("ClsBranchWiseSummary.ConnectionStringLivePrice")
    End Function

End Class
