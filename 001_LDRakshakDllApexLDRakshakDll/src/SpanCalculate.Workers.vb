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

#Region "Comparison workers"

    ''' <summary>
    ''' Thread body of the SPAN comparison jobs: runs the SPAN calculation for the
    ''' login,password,data,date request they build. Its failures land in SpanErrorMessage.
    ''' </summary>
    Friend Sub BuildSpanReport(ByVal ParameterString As Object)
        SPAN_Calculation(CStr(ParameterString))
    End Sub

    ' The MTM-for-square-off and premium workers of the comparison jobs fill ClientWiseFomtm and
    ' ClientWisePremium; what they query is not in the source, so they report that in the
    ' fields the jobs read for them.

    Friend Sub CalculateMtmForSquareOff(ByVal ParameterString As Object)
        MtmForSquareOffWErrorMessage = LogicNotInSource("SpanCalculate.CalculateMtmForSquareOff").Message
    End Sub

    Friend Sub BuildPremiumTable(ByVal ParameterString As Object)
        PremiumErrorMessage = LogicNotInSource("SpanCalculate.BuildPremiumTable").Message
    End Sub

#End Region

End Class
