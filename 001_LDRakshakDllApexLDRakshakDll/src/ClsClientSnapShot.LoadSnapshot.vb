#Region "Class Clientsnapshot"
Partial Public NotInheritable Class ClsClientSnapShot
    Inherits SpanCalculate

#Region "Variable Declaration"

#End Region

#Region "Class Funtion"
    ''' <summary>
    ''' Loads the client snapshot and returns the collected table.
    ''' </summary>
    ''' <param name="filterFrom"></param>
    ''' <param name="filterTo"></param>
    ''' <param name="filterField"></param>
    ''' <param name="clientName"></param>
    ''' <param name="snapshotTime"></param>
    ''' <param name="includeHistory"></param>
    ''' <param name="message"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function LoadSnapshot(ByVal filterFrom As String, ByVal filterTo As String, ByVal filterField As String, ByVal clientName As String, ByVal snapshotTime As DateTime, ByVal includeHistory As Boolean, ByRef message As String) As DataTable
        Try
            ' QueryTail is built before any field is assigned, so if building it throws, the
            ' client, time and history fields keep their values from the previous call.
            QueryTail = Support.Singleton53.Invoke(Support.StringTable.GetString(37598), filterField, filterFrom, filterTo)
            _clientName = clientName
            _snapshotTime = snapshotTime
            _includeHistory = includeHistory
            ' The three fields above are set before this call, so it never runs with values
            ' left over from an earlier load.
            CollectClientSnapShot()
            message = _reportTitle
        Catch ex As Exception
            message = Support.SharedHolder102.Invoke(Support.StringTable.GetString(684), Support.HatchMeter.GetMessage(ex))
        End Try
        ' This is returned on failure too, so it can be Nothing or a table from an earlier
        ' call.
        Return _resultTable
    End Function

#End Region

End Class
#End Region
