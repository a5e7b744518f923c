Partial Public NotInheritable Class clsRiskMonitoringSummary
    Inherits SpanCalculate

    ''' <summary>
    ''' Thread body: runs the SPAN calculation for the login|password|data|date|client request
    ''' built in RiskMonitoringSummary. Its failures land in SpanErrorMessage.
    ''' </summary>
    Private Sub ApplyRiskLevel(ByVal ParameterString As Object)
        SPAN_Calculation(CStr(ParameterString))
    End Sub

    ' The two other workers and the steps after them are not in the source: the workers report
    ' that in the fields RiskMonitoringSummary joins, the steps throw it.

    Private Sub ApplyRiskScore(ByVal Dates As Object)
        _spanCheckMessage = LogicNotInSource("clsRiskMonitoringSummary.ApplyRiskScore").Message
    End Sub

    Private Sub ApplyRiskStatus(ByVal ParameterString As Object)
        MtmForSquareOffWErrorMessage = LogicNotInSource("clsRiskMonitoringSummary.ApplyRiskStatus").Message
    End Sub

    Private Function CallDerivativeCalculation(ByVal ClientWise As Boolean, ByVal Summary As Boolean, ByVal Fomtm As Boolean) As DataSet
        Throw LogicNotInSource("clsRiskMonitoringSummary.CallDerivativeCalculation")
    End Function

    Private Sub BuildRiskTables()
        Throw LogicNotInSource("clsRiskMonitoringSummary.BuildRiskTables")
    End Sub

End Class
