Partial Public MustInherit Class SpanCalculate
    Inherits ApexClass

#Region "SPAN workers"

    ' The SPAN engine (SPAN_Calculation) starts these workers on threads and dispatches them by
    ' segment names, and the constructor loads the raw SPAN tables by table names; all of those
    ' names come from the hidden string table. What each worker computes for its segment is not
    ' in the source either, so each of them stops with NotSupportedException saying so. They
    ' are only reached after the hidden table has been read.

    Private Shared Function SpanLogicMissing(ByVal member As String) As NotSupportedException
        Return New NotSupportedException("SpanCalculate." & member & ": the SPAN segment logic and its hidden table are not part of the source.")
    End Function

    Private Sub LoadTable(ByVal TableName As String)
        Throw SpanLogicMissing("LoadTable")
    End Sub

    Private Sub ClearSegment(ByVal SegmentName As String)
        Throw SpanLogicMissing("ClearSegment")
    End Sub

    Private Sub CalculateSpans()
        Throw SpanLogicMissing("CalculateSpans")
    End Sub

    Private Sub ComputeSpanTable()
        Throw SpanLogicMissing("ComputeSpanTable")
    End Sub

    Private Sub BuildReportTables()
        Throw SpanLogicMissing("BuildReportTables")
    End Sub

    Private Sub CalculateSegment1(ByVal SegmentKey As Object)
        Throw SpanLogicMissing("CalculateSegment1")
    End Sub

    Private Sub CalculateSegment2(ByVal SegmentKey As Object)
        Throw SpanLogicMissing("CalculateSegment2")
    End Sub

    Private Sub CalculateSegment3(ByVal SegmentKey As Object)
        Throw SpanLogicMissing("CalculateSegment3")
    End Sub

    Private Sub CalculateSegment4(ByVal SegmentKey As Object)
        Throw SpanLogicMissing("CalculateSegment4")
    End Sub

    Private Sub CalculateSegment5(ByVal SegmentKey As Object)
        Throw SpanLogicMissing("CalculateSegment5")
    End Sub

    Private Sub CalculateSegment6(ByVal SegmentKey As Object)
        Throw SpanLogicMissing("CalculateSegment6")
    End Sub

    Private Sub CalculateSegment7(ByVal SegmentKey As Object)
        Throw SpanLogicMissing("CalculateSegment7")
    End Sub

    Private Sub CalculateSegment8(ByVal SegmentKey As Object)
        Throw SpanLogicMissing("CalculateSegment8")
    End Sub

#End Region

End Class
