' Declares private state for a sealed partial class built on SpanCalculate: several string fields
' plus a last-run timestamp.
Partial Public NotInheritable Class ClsMangementDashbord
    Inherits SpanCalculate
#Region "Management Dashboard Decleration"

    'Var For Error Message

    Private UserName As String
    Private CloseMarker As String
    Private DatabaseName As String
    ''' <summary>
    ''' Holds DateTime.MinValue until code assigns it.
    ''' </summary>
    Private _lastRunTime As DateTime
    Private TextField04 As String
    Private QueryText As String
    Private TextField29 As String

#End Region
End Class
