Partial Public NotInheritable Class ClsBranchWiseSummaryZoom
    Inherits SpanCalculate

    ' Like their sibling BuildBranchWiseSummary2, these workers fill _resultTable on their thread
    ' and report in _lastError; what they query is not in the source, so they report that.

    Private Sub BuildBranchWiseSummary()
        _lastError = LogicNotInSource("ClsBranchWiseSummaryZoom.BuildBranchWiseSummary").Message
    End Sub

    Private Sub BuildBranchWiseSummary3()
        _lastError = LogicNotInSource("ClsBranchWiseSummaryZoom.BuildBranchWiseSummary3").Message
    End Sub

    ''' <summary>Writes the zoom's output file and leaves its name (or "-" and the error) in _outputFileName.</summary>
    Private Sub LoadSummary()
        Throw LogicNotInSource("ClsBranchWiseSummaryZoom.LoadSummary")
    End Sub

End Class
