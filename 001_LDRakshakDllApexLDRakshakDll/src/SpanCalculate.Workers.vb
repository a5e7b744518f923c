Partial Public MustInherit Class SpanCalculate
    Inherits ApexClass

#Region "SPAN workers"

    ' The SPAN engine (SPAN_Calculation) starts these workers on threads and dispatches them by
    ' segment names, and the constructor loads the raw SPAN tables by table names; all of those
    ' names come from the hidden string table. What each worker computes for its segment is not
    ' in the source either: LoadTable and ClearSegment throw NotSupportedException saying so, and the
    ' workers, which run on threads where an exception would end the process, put that message
    ' in SpanErrorMessage, which SPAN_Calculation's callers read. They are only reached after
    ' the hidden table has been read.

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
        SpanErrorMessage = SpanLogicMissing("CalculateSpans").Message
    End Sub

    Private Sub ComputeSpanTable()
        SpanErrorMessage = SpanLogicMissing("ComputeSpanTable").Message
    End Sub

    Private Sub BuildReportTables()
        SpanErrorMessage = SpanLogicMissing("BuildReportTables").Message
    End Sub

    Private Sub CalculateSegment1(ByVal SegmentKey As Object)
        SpanErrorMessage = SpanLogicMissing("CalculateSegment1").Message
    End Sub

    Private Sub CalculateSegment2(ByVal SegmentKey As Object)
        SpanErrorMessage = SpanLogicMissing("CalculateSegment2").Message
    End Sub

    Private Sub CalculateSegment3(ByVal SegmentKey As Object)
        SpanErrorMessage = SpanLogicMissing("CalculateSegment3").Message
    End Sub

    Private Sub CalculateSegment4(ByVal SegmentKey As Object)
        SpanErrorMessage = SpanLogicMissing("CalculateSegment4").Message
    End Sub

    Private Sub CalculateSegment5(ByVal SegmentKey As Object)
        SpanErrorMessage = SpanLogicMissing("CalculateSegment5").Message
    End Sub

    Private Sub CalculateSegment6(ByVal SegmentKey As Object)
        SpanErrorMessage = SpanLogicMissing("CalculateSegment6").Message
    End Sub

    Private Sub CalculateSegment7(ByVal SegmentKey As Object)
        SpanErrorMessage = SpanLogicMissing("CalculateSegment7").Message
    End Sub

    Private Sub CalculateSegment8(ByVal SegmentKey As Object)
        SpanErrorMessage = SpanLogicMissing("CalculateSegment8").Message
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
