' Declares the state held by a partial, non-inheritable subclass of SpanCalculate: a public error
' message plus private strings, a date, flags, an integer and data tables, most given starting
' values here and the rest left at their language defaults.
Partial Public NotInheritable Class ClsClientSnapShot
    Inherits SpanCalculate
#Region "Public Variables"

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so it can be compared or measured before
    ''' anything assigns it.
    ''' </summary>
    Public ClientSnapShotErrorMessage As String = String.Empty

#End Region


#Region "Private Variables"

    ''' <summary>
    ''' These four strings have no initializer, so, unlike the strings below, they start as Nothing.
    ''' </summary>
    Private ClientCode As String
    Private ClientName As String
    Private _snapShotPath As String
    Private ClientGroup As String
    Private _snapshotTime As Date
    Private _clientName As String = String.Empty
    Private ClientType As String = String.Empty
    Private SpanKey As String = String.Empty
    Private ProductCode As String = String.Empty
    Private StatusCode As String = String.Empty

    ''' <summary>
    ''' The data set and each table are created once per instance; none of the tables is added to
    ''' the data set here.
    ''' </summary>
    Private _snapShotDataSet As DataSet = New DataSet()
    Private ClientTable As DataTable = New DataTable()
    Private _pageTable As DataTable = New DataTable()
    Private _resultTable As DataTable = New DataTable()
    Private _resultTable2 As DataTable = New DataTable()
    Private SnapshotTable As DataTable = New DataTable()
    Private SummaryTable As DataTable = New DataTable()
    ''' <summary>
    ''' The Boolean fields start False and Version starts at 0 until something assigns them.
    ''' </summary>
    Private _isSnapShotReady As Boolean
    Private FirstError As String = String.Empty
    Private _reportName As String = String.Empty
    Private _reportTitle As String = String.Empty
    Private _errorMessage2 As String = String.Empty
    Private CachedKey As String = String.Empty
    Private SecondError As String = String.Empty
    Private _exportFileName As String = String.Empty
    Private _isExportEnabled As Boolean
    Private _includeHistory As Boolean
    Private QueryTail As String = String.Empty
    Private Version As Integer

#End Region

End Class
