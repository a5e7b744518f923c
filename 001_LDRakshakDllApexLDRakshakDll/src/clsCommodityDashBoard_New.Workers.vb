Partial Public NotInheritable Class clsCommodityDashBoard_New
    Inherits SpanCalculate

    ' The dashboard's three workers (the serial-number query, the zoom load, the archive query)
    ' fill DashboardTable; which columns they take and how they combine is not in the source, so
    ' each reports that in the field the job groups in its place (SpanErrorMessage, ErrorMessage6,
    ' PreviousSpanErrorMessage), and the steps after them throw it.

    Private Sub ApplyFirstBinding(ByVal Query As Object)
        SpanErrorMessage = LogicNotInSource("clsCommodityDashBoard_New.ApplyFirstBinding").Message
    End Sub

    Private Sub ApplySecondBinding()
        ErrorMessage6 = LogicNotInSource("clsCommodityDashBoard_New.ApplySecondBinding").Message
    End Sub

    Private Sub ApplyThirdBinding(ByVal Query As Object)
        PreviousSpanErrorMessage = LogicNotInSource("clsCommodityDashBoard_New.ApplyThirdBinding").Message
    End Sub

    Private Sub CalculateMktMkr()
        Throw LogicNotInSource("clsCommodityDashBoard_New.CalculateMktMkr")
    End Sub

    Private Sub LoadDashboardData()
        Throw LogicNotInSource("clsCommodityDashBoard_New.LoadDashboardData")
    End Sub

End Class

''' <summary>Message helpers of the SQL Server jobs.</summary>
Friend NotInheritable Class clsGlobalUsingSql
    Private Sub New()
    End Sub

    ''' <summary>The workers' non-blank messages, one per line; "" when every worker succeeded.</summary>
    Friend Shared Function CallGroupingNewPosition(ByVal JobName As String, ByVal ParamArray Messages As String()) As String
        Return String.Join(vbCrLf, Messages.Where(Function(m) m IsNot Nothing AndAlso m.Trim() <> ""))
    End Function
End Class
