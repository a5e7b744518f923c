Partial Public NotInheritable Class ClsClientSnapShot
    Inherits SpanCalculate

    ''' <summary>
    ''' Thread body: runs the SPAN calculation for the login|password|path|date|client|scrips
    ''' request built in ClientSnapShot. Its failures land in SpanErrorMessage.
    ''' </summary>
    Private Sub HandleSourceChanged(ByVal ParameterString As Object)
        SPAN_Calculation(CStr(ParameterString))
    End Sub

    ' The other snapshot workers fill their tables on their threads; what they query is not in
    ' the source, so each reports that in the error field ClientSnapShot joins in its thread's
    ' place (the fields follow the thread order, as FetchClientSnapshot's FirstError does).

    Private Sub BuildSnapshot()
        MtmForSquareOffWErrorMessage = LogicNotInSource("ClsClientSnapShot.BuildSnapshot").Message
    End Sub

    Private Sub BuildSnapshot2()
        _reportName = LogicNotInSource("ClsClientSnapShot.BuildSnapshot2").Message
    End Sub

    ''' <summary>Fills _resultTable; LoadSnapshot reads its message from _reportTitle.</summary>
    Private Sub CollectClientSnapShot()
        _reportTitle = LogicNotInSource("ClsClientSnapShot.CollectClientSnapShot").Message
    End Sub

    Private Sub GenerateSnapshot()
        _errorMessage2 = LogicNotInSource("ClsClientSnapShot.GenerateSnapshot").Message
    End Sub

    ''' <summary>Puts the workers' tables into _snapShotDataSet; which tables and in what order is not in the source.</summary>
    Private Sub FillSnapshotTables()
        Throw LogicNotInSource("ClsClientSnapShot.FillSnapshotTables")
    End Sub

    Private Sub WriteToUL(ByVal Message As String)
        Throw LogicNotInSource("ClsClientSnapShot.WriteToUL")
    End Sub

End Class
