' Holds client-wise and summary-wise DataTables for each exchange and segment, along with error
' and status strings, filters and connection settings used for a span calculation. On construction
' it first makes ten LoadTable calls, each keyed by a StringTable entry. It then sets the public
' client-wise and summary-wise tables from their private Raw counterparts through
' SharedHolder01.CopyTable. The class is MustInherit, so only a derived type can be instantiated.
Imports Support

Partial Public MustInherit Class SpanCalculate : Inherits ApexClass

    Friend SelectedClientCode As String = String.Empty
    ''' <summary>
    ''' Defaults to False; the constructor never sets it.
    ''' </summary>
    Friend IsLoaded As Boolean

    ''' <summary>
    ''' Each public table starts as a fresh empty DataTable, so none is Nothing. For the nine
    ''' client-wise tables assigned in the constructor, this initial instance is replaced by a
    ''' CopyTable result.
    ''' </summary>
    Public ClientWiseSpanBSE As New DataTable
    Public ClientWiseSpanNSE As New DataTable
    Public ClientWiseSpanNSEF As New DataTable
    Public ClientWiseSpanMCXD As New DataTable
    Public ClientWiseSpanBSEF As New DataTable
    Public ClientWiseSpanNSEC As New DataTable
    Public ClientWiseSpanBSEC As New DataTable
    Public ClientWiseSpanCALTATRA As New DataTable
    Public ClientWiseSpanMCXC As New DataTable
    Public ClientWiseSpanNCDX As New DataTable
    Public ClientWiseSpanMCXS As New DataTable
    Public ClientWiseFomtm As New DataTable
    Public ClientWisePreviousSpan As New DataTable
    Public ClientWisePremium As New DataTable
    Public ClientWiseFinancialBalance As New DataTable

    ''' <summary>
    ''' The constructor replaces the ten summary span tables from SummaryWiseSpanBSE through
    ''' SummaryWiseSpanNCDX. SummaryWiseFomtm and SummaryWiseSpanMCXS keep their initializer tables
    ''' there.
    ''' </summary>
    Public SummaryWiseSpanBSE As New DataTable
    Public SummaryWiseSpanNSE As New DataTable
    Public SummaryWiseSpanNSEF As New DataTable
    Public SummaryWiseSpanMCXD As New DataTable
    Public SummaryWiseSpanBSEF As New DataTable
    Public SummaryWiseSpanNSEC As New DataTable
    Public SummaryWiseSpanBSEC As New DataTable
    Public SummaryWiseSpanCALTATRA As New DataTable
    Public SummaryWiseSpanMCXC As New DataTable
    Public SummaryWiseSpanNCDX As New DataTable
    Public SummaryWiseFomtm As New DataTable
    Public SummaryWiseSpanMCXS As New DataTable


    ''' <summary>
    ''' The error strings are public and start as String.Empty rather than Nothing, so reading or
    ''' comparing them before anything assigns them raises no null error.
    ''' </summary>
    Public SpanErrorMessage As String = String.Empty
    Public MtmForSquareOffWErrorMessage As String = String.Empty
    Public PreviousSpanErrorMessage As String = String.Empty
    Public PremiumErrorMessage As String = String.Empty
    Public FinancialErrorMessage As String = String.Empty


    ''' <summary>
    ''' Status strings are private counterparts to the public error strings, so outside code cannot
    ''' read them directly.
    ''' </summary>
    Private MtmStatusMessage As String = String.Empty
    Private PremiumStatusMessage As String = String.Empty
    Private PreviousSpanStatusMessage As String = String.Empty
    Private FinancialStatusMessage As String = String.Empty
    ''' <summary>
    ''' Evaluated once per instance while it is being constructed, after MyBase.New and before the
    ''' constructor body runs. The value is not refreshed later.
    ''' </summary>
    Private ReportDate As DateTime = AspenSpan.GetCurrentDate()
    Private ClientCodeFilter As String = String.Empty
    Private ExchangeFilter As String = String.Empty
    Private SegmentFilter As String = String.Empty
    Private ProcessDate As String = String.Empty
    Private ReportPath As String = String.Empty
    Private UserName As String = String.Empty
    Private ServerName As String = String.Empty
    Private ConnectionString As String = String.Empty
    Private ErrorDetail As String = String.Empty
    ''' <summary>
    ''' The starting code comes from an IntConstants lookup rather than a literal, so this default
    ''' changes only if that lookup changes.
    ''' </summary>
    Private ErrorCode As Integer = IntConstants.GetValue(59772)
    ''' <summary>
    ''' The Raw tables are private working tables. The constructor reads them only after every
    ''' LoadTable call has finished.
    ''' </summary>
    Private RawClientSpan As New DataTable
    Private RawClientSpanBse As New DataTable
    Private RawClientSpanNse As New DataTable
    Private RawClientSpanNsef As New DataTable
    Private RawClientSpanMcxd As New DataTable
    Private RawClientSpanBsef As New DataTable
    Private RawClientSpanNsec As New DataTable
    Private RawClientSpanBsec As New DataTable
    Private RawClientSpanCaltatra As New DataTable
    Private RawClientSpanMcxc As New DataTable
    Private RawClientSpanNcdx As New DataTable
    Private RawClientFomtm As New DataTable
    Private RawClientPreviousSpan As New DataTable
    Private RawClientPremium As New DataTable
    Private RawSummarySpanBse As New DataTable
    Private RawSummarySpanNse As New DataTable
    Private RawSummarySpanNsef As New DataTable
    Private RawSummarySpanBsef As New DataTable
    Private RawSummarySpanNsec As New DataTable
    Private RawSummarySpanBsec As New DataTable
    Private RawSummarySpanMcxd As New DataTable
    Private RawSummarySpanCaltatra As New DataTable
    Private RawSummarySpanMcxc As New DataTable
    Private RawSummarySpanNcdx As New DataTable
    Private RawClientFinancial As New DataTable
    Private RawSummaryFomtm As New DataTable
    Private LastQuery As String = String.Empty


    Public Sub New()
        MyBase.New()
        ' All ten loads must finish before the CopyTable assignments below. Whatever those calls
        ' leave in the Raw fields is what the public tables are built from.
        LoadTable(StringTable.GetString(225))
        LoadTable(StringTable.GetString(218))
        LoadTable(StringTable.GetString(241))
        LoadTable(StringTable.GetString(232))
        LoadTable(StringTable.GetString(491508))
        LoadTable(StringTable.GetString(266))
        LoadTable(StringTable.GetString(250))
        LoadTable(StringTable.GetString(257))
        LoadTable(StringTable.GetString(491499))
        LoadTable(StringTable.GetString(491490))
        ' Each public client-wise field is set to the table that CopyTable returns for the
        ' matching Raw field, replacing the empty table from its initializer.
        ClientWiseSpanBSE = SharedHolder01.CopyTable(RawClientSpanBse)
        ClientWiseSpanNSE = SharedHolder01.CopyTable(RawClientSpanNse)
        ClientWiseSpanNSEF = SharedHolder01.CopyTable(RawClientSpanNsef)
        ClientWiseSpanBSEF = SharedHolder01.CopyTable(RawClientSpanBsef)
        ClientWiseSpanNSEC = SharedHolder01.CopyTable(RawClientSpanNsec)
        ClientWiseSpanBSEC = SharedHolder01.CopyTable(RawClientSpanBsec)
        ClientWiseSpanCALTATRA = SharedHolder01.CopyTable(RawClientSpanCaltatra)
        ClientWiseSpanMCXC = SharedHolder01.CopyTable(RawClientSpanMcxc)
        ClientWiseSpanNCDX = SharedHolder01.CopyTable(RawClientSpanNcdx)
        ' Summary tables follow the same pattern, with each public field taking CopyTable's result
        ' for its matching RawSummary field.
        SummaryWiseSpanBSE = SharedHolder01.CopyTable(RawSummarySpanBse)
        SummaryWiseSpanNSE = SharedHolder01.CopyTable(RawSummarySpanNse)
        SummaryWiseSpanNSEF = SharedHolder01.CopyTable(RawSummarySpanNsef)
        SummaryWiseSpanMCXD = SharedHolder01.CopyTable(RawSummarySpanMcxd)
        SummaryWiseSpanBSEF = SharedHolder01.CopyTable(RawSummarySpanBsef)
        SummaryWiseSpanNSEC = SharedHolder01.CopyTable(RawSummarySpanNsec)
        SummaryWiseSpanBSEC = SharedHolder01.CopyTable(RawSummarySpanBsec)
        SummaryWiseSpanCALTATRA = SharedHolder01.CopyTable(RawSummarySpanCaltatra)
        SummaryWiseSpanMCXC = SharedHolder01.CopyTable(RawSummarySpanMcxc)
        SummaryWiseSpanNCDX = SharedHolder01.CopyTable(RawSummarySpanNcdx)
    End Sub
End Class
