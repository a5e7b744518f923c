' Builds the commodity market dashboard table for one login. It stores the caller's credentials,
' date, output directory, client code and traded-only flag in shared fields. It then imports
' records through TryImportRecords and fills DashboardTable through LoadDashboardData. Each
' failure path sets CommodityMarketDashboardNewErrorMessage and returns
' Support.DataTableHolder.Table instead of the dashboard. Option Compare Text makes string
' comparisons here case-insensitive.
Option Compare Text

Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.DataTableExtensions


Partial Public NotInheritable Class clsCommodityDashBoard_New
    Inherits SpanCalculate

    Public Function CommodityMarketDashboardNew(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As DateTime, ByVal OnlyTraded As Boolean, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String, ByVal ClientCode As String) As DataTable
        Dim result As DataTable
        Dim calledFromValue As String
        Dim lineNumber As Integer
        Dim trace As StackTrace
        Dim separators As Char()
        Dim messageArgs As Object()
        Try
            FilterValue = LoginId
            FilterSecondary = Password
            ' Builds a one-character separator array for splitting DataString; one element of the
            ' split result, after conversion, becomes FilterTertiary.
            separators = Support.CharArrays.Create(Support.IntConstants.GetValue(15012))
            separators(Support.IntConstants.GetValue(15016)) = ChrW(Support.IntConstants.GetValue(15020))
            Me.FilterTertiary = Support.Singleton40.Invoke(Support.SharedHolder54.Call(Support.RavineLock.Call(DataString, separators), Support.IntConstants.GetValue(15024)))
            _reportDate = TransactionDate
            _commodityName = LocalOutPutDirectory
            _clientCode = ClientCode
            UseExtendedQuery = OnlyTraded
            calledFromValue = CalledFrom
            ' Replaces CalledFrom with a fixed value when the comparison with a given string
            ' yields the expected constant.
            Dim isMatch As Boolean = Support.SharedHolder139.Invoke(calledFromValue, Support.StringTable.GetString(218204), Support.IntConstants.GetValue(15028) <> 0) = Support.IntConstants.GetValue(15032)
            If isMatch Then
                calledFromValue = Support.StringTable.GetString(35613)
            End If
            ' The Boolean from TryImportRecords is turned into 1 or 0 so it can be compared with a
            ' constant; on a match the error message comes from Support.QuartzAnchor and the
            ' dashboard is never loaded.
            isMatch = If(TryImportRecords(FilterValue, FilterSecondary, DataString, _commodityName, calledFromValue, BranchCode, ComputerName), 1, 0) = Support.IntConstants.GetValue(15036)
            If isMatch Then
                CommodityMarketDashboardNewErrorMessage = Support.QuartzAnchor.Call(Me)
                result = Support.DataTableHolder.Table
                Return result
            End If
            ' Relies on the fields set above, so it must follow TryImportRecords; _lastWarning is
            ' examined next.
            LoadDashboardData()
            ' Compares _lastWarning with the empty string; on the chosen outcome the warning,
            ' joined to a fixed text, becomes the error message.
            isMatch = If(Support.ScarletPlinth.Invoke(Support.SharedHolder83.Call(_lastWarning), "", Support.IntConstants.GetValue(15040) <> 0) = Support.IntConstants.GetValue(15044), 1, 0) = Support.IntConstants.GetValue(15048)
            If isMatch Then
                CommodityMarketDashboardNewErrorMessage = Support.SharedHolder102.Invoke(Support.StringTable.GetString(684), _lastWarning)
                result = Support.DataTableHolder.Table
                Return result
            End If
            CommodityMarketDashboardNewErrorMessage = Support.StringTable.GetString(679)
            result = DashboardTable
        Catch ex As Exception
            ' Reads a line number from a stack frame chosen relative to the frame count, then
            ' formats the exception text, a fixed string, a Support.Singleton02 value and that
            ' line into the error message.
            trace = Support.GlazeRoll.Invoke(ex, Support.IntConstants.GetValue(15052) <> 0)
            lineNumber = Support.SharedHolder58.Call(Support.LumenSpire.Call(trace, Support.SharedHolder61.Call(trace) - Support.IntConstants.GetValue(15056)))
            messageArgs = Support.ObjectArrayFactory.Create(Support.IntConstants.GetValue(15060))
            messageArgs(Support.IntConstants.GetValue(15064)) = Support.HatchMeter.Call(ex)
            messageArgs(Support.IntConstants.GetValue(15068)) = Support.StringTable.GetString(34818)
            messageArgs(Support.IntConstants.GetValue(15072)) = Support.ReelCounter.Call(Support.Singleton02.Invoke())
            messageArgs(Support.IntConstants.GetValue(15076)) = lineNumber
            Me.CommodityMarketDashboardNewErrorMessage = Support.SharedHolder126.Invoke(Support.StringTable.GetString(291970), messageArgs)
            result = Support.DataTableHolder.Table
        End Try
        Return result
    End Function

End Class
