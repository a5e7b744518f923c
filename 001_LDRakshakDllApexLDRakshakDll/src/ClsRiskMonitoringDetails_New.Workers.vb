Partial Public Class ClsRiskMonitoringDetails_New
    Inherits SpanCalculate

    ' RiskMonitoringDetails_New joins its workers' messages in thread order (SpanErrorMessage,
    ' ErrorMessage3, ErrorMessage4, ErrorMessage5). What the workers and the later steps query and
    ' compute is not in the source, so the workers report that in their fields and the steps
    ' throw it.

    Private Sub ForwardToPrimaryLog(ByVal ProcedureQuery As Object)
        SpanErrorMessage = LogicNotInSource("ClsRiskMonitoringDetails_New.ForwardToPrimaryLog").Message
    End Sub

    Private Sub ForwardToWarningLog(ByVal TransactionDate As Object)
        ErrorMessage3 = LogicNotInSource("ClsRiskMonitoringDetails_New.ForwardToWarningLog").Message
    End Sub

    Private Sub LoadRiskDetails()
        ErrorMessage4 = LogicNotInSource("ClsRiskMonitoringDetails_New.LoadRiskDetails").Message
    End Sub

    Private Sub ForwardToErrorLog()
        ErrorMessage5 = LogicNotInSource("ClsRiskMonitoringDetails_New.ForwardToErrorLog").Message
    End Sub

    Private Sub BuildRiskMonitoringDetails()
        Throw LogicNotInSource("ClsRiskMonitoringDetails_New.BuildRiskMonitoringDetails")
    End Sub

    Private Function GetDtDailyExposureRisk() As DataTable
        Throw LogicNotInSource("ClsRiskMonitoringDetails_New.GetDtDailyExposureRisk")
    End Function

    ''' <summary>Runs the stored procedure; what its result text holds for RefreshDtSet is not in the source.</summary>
    Private Function ExecSP(ByVal ProcedureName As String, ByVal Parameters As String) As String
        Throw LogicNotInSource("ClsRiskMonitoringDetails_New.ExecSP")
    End Function

    Private Sub RefreshDtSet(ByVal Result As String)
        Throw LogicNotInSource("ClsRiskMonitoringDetails_New.RefreshDtSet")
    End Sub

End Class

''' <summary>Where a logged error came from.</summary>
Friend NotInheritable Class ClsErrorLog
    Private Sub New()
    End Sub

    ''' <summary>The reflected type's name (namespace, module and class) as it is given.</summary>
    Friend Shared Function ModuleAndClassName(ByVal TypeName As String) As String
        Return TypeName
    End Function
End Class
