Partial Public NotInheritable Class ClsMangementDashbord
    Inherits SpanCalculate

    ' BuildDashboardData starts three workers: the report table (DataTable175, failures in
    ' ErrorMessage2), the batch (LoadReportData: DataTable178, ErrorMessage3) and the summary
    ' (DataTable179, StatusMessage). What the first and last query is not in the source, so they
    ' report that in their fields.

    Private Sub BuildReportTable()
        ErrorMessage2 = LogicNotInSource("ClsMangementDashbord.BuildReportTable").Message
    End Sub

    Private Sub ForwardSummary()
        StatusMessage = LogicNotInSource("ClsMangementDashbord.ForwardSummary").Message
    End Sub

End Class
