Partial Public Class ClsScripClientCircuitInformation
    Inherits SpanCalculate

    ''' <summary>
    ''' Thread body: runs the SPAN calculation for the client request built in
    ''' ScripClientCircuitInformation. Its failures land in SpanErrorMessage.
    ''' </summary>
    Private Sub ClientWiseSpanThread(ByVal ParameterString As Object)
        SPAN_Calculation(CStr(ParameterString))
    End Sub

End Class
