Partial Public NotInheritable Class clsScripWiseSpanComparision
    Inherits SpanCalculate

    ' ScripSpanMarginComparison joins its four workers' messages in thread order
    ' (SpanErrorMessage, PreviousSpanErrorMessage, PremiumErrorMessage,
    ' MtmForSquareOffWErrorMessage). What the workers query is not in the source, so each
    ' reports that in its field.

    Private Sub AsOnSpan(ByVal Query As Object)
        SpanErrorMessage = LogicNotInSource("clsScripWiseSpanComparision.AsOnSpan").Message
    End Sub

    Private Sub NextSpan(ByVal Query As Object)
        PreviousSpanErrorMessage = LogicNotInSource("clsScripWiseSpanComparision.NextSpan").Message
    End Sub

    Private Sub ForwardThirdSpanValue(ByVal Query As Object)
        PremiumErrorMessage = LogicNotInSource("clsScripWiseSpanComparision.ForwardThirdSpanValue").Message
    End Sub

    Private Sub ForwardFourthSpanValue(ByVal Query As Object)
        MtmForSquareOffWErrorMessage = LogicNotInSource("clsScripWiseSpanComparision.ForwardFourthSpanValue").Message
    End Sub

End Class
