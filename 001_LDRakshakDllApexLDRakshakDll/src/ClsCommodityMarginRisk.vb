Imports System.Windows.Forms

''' <summary>
''' This Class is used to Get CommodityMarginRisk Report Data
''' </summary>
Public NotInheritable Class ClsCommodityMarginRisk : Inherits SpanCalculate
#Region "Global Variable"

    ''' <summary>
    ''' Login details, connection string, output directory and caller are copied into these fields
    ''' by CommodityMarginRisk, because GetDealerRunningDataForCommodityMarginRiskFromUi takes no
    ''' arguments and reads them from here when it runs the query.
    ''' </summary>
    Dim LoginId_ As String
    Dim Password_ As String
    Dim DataString_ As String
    Dim CalledFrom_ As String
    Dim DtFrom_ As Date
    Dim OnlyTradedClient_ As Boolean
    ''' <summary>
    ''' Public so callers can read why a call failed; both methods write to it, and an exception in
    ''' either one replaces any earlier text.
    ''' </summary>
    Public CommodityMarginRiskErrorMessage As String = String.Empty
    Dim CommodityMarginRiskDataset As New DataSet
    ''' <summary>
    ''' Starts as an empty table and is replaced only when the query and the column renames succeed,
    ''' so after a failed query it keeps its earlier contents.
    ''' </summary>
    Dim CommodityMarginRiskDataTable As New DataTable
    Dim LocalExlDirectory_ As String


#End Region

#Region "Function"
    ''' <summary>
    ''' This Method gets CommodityMarginRiskReport Data
    ''' </summary>
    ''' <param name="LoginId">User Login Id</param>
    ''' <param name="Password">User Login Password</param>
    ''' <param name="DataString">valid Xml String</param>
    ''' <param name="LocalOutPutDirectory">Excel Output LocalOutPutDirectory</param>
    ''' <param name="CalledFrom">Module Name From Function will get Called</param>
    ''' <param name="BranchCode">BranchCode. If Blank Then Give Comma In Parameter</param>
    ''' <param name="ComputerName">Desktop Name</param>
    ''' <returns>CommodityMarginRiskData</returns>
    Public Function CommodityMarginRisk(ByVal LoginId As String, _
                                        ByVal Password As String, _
                                        ByVal DataString As String, _
                                        ByVal LocalOutPutDirectory As String, _
                                        ByVal CalledFrom As String, _
                                        ByVal BranchCode As String, _
                                        ByVal ComputerName As String, _
                                        ByVal OnlyTradedClient As Boolean) As System.Data.DataTable
        Try
            ' These fields must be set before the query method runs, since that method passes
            ' LoginId_, Password_ and DataString_ on to ExeSqlDs.
            LoginId_ = LoginId
            Password_ = Password
            DataString_ = DataString
            OnlyTradedClient_ = OnlyTradedClient
            LocalExlDirectory_ = LocalOutPutDirectory
            CalledFrom_ = CalledFrom

            ' Only the CalledFrom_ copy is normalized for TryImportRecords; the check further down
            ' still compares the raw CalledFrom parameter.
            If CalledFrom_ = "Default.aspx" Then CalledFrom_ = "UI"

            'Make Connection to the Database with the User Id
            If TryImportRecords(LoginId_, Password_, DataString, LocalExlDirectory_, CalledFrom_, BranchCode, ComputerName) = False Then
                ' The base class's ErrorMessage is copied over so callers only need to read
                ' CommodityMarginRiskErrorMessage.
                CommodityMarginRiskErrorMessage = "" & ErrorMessage                                      'FetchError Message
                ' Exit Function without a Return yields Nothing, so on a failed import the caller
                ' gets Nothing rather than an empty table.
                Exit Function
            End If

            ' Query failures are recorded in CommodityMarginRiskErrorMessage instead of being
            ' thrown, so execution continues and the table below is returned either way.
            GetDealerRunningDataForCommodityMarginRiskFromUi()

            ' The caption is changed only for callers other than Default.aspx.
            If (CalledFrom = "Default.aspx") = False Then CommodityMarginRiskDataTable.Columns("").Caption = ""

            Return CommodityMarginRiskDataTable
        Catch ex As Exception
            Dim Str As New StackTrace(ex, True)
            ' The last frame of the exception's trace is this method's own frame, so the line
            ' number points into this Try block; it is 0 when no debug symbols are available.
            Dim errLineNo As Integer = Str.GetFrame(Str.FrameCount - 1).GetFileLineNumber()
            CommodityMarginRiskErrorMessage = " : " & ex.Message & "Version :" & Application.ProductVersion.ToString() & " : LineNo :" & errLineNo
            ' Unlike the failed-import path, an exception returns an empty DataTable, not Nothing.
            Return (New DataTable)
        End Try
    End Function

    ''' <summary>
    ''' This Method gets Data From SQL Server
    ''' </summary>
    Private Sub GetDealerRunningDataForCommodityMarginRiskFromUi()
        Dim sCommodityMarginRiskQuery As String = String.Empty

        Try
            sCommodityMarginRiskQuery = ""
            ' ARITHABORT is switched on for this batch and switched off again by the last appended
            ' fragment.
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "SET ARITHABORT ON "
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "select "
            ' Rows whose ccode is '-' are grouped and labelled CMBSE, and their instrument is also
            ' reported as CMBSE.
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "(case when ccode = '-' then 'CMBSE' else '(Scrip # '+ ccode + ')' end) as CONTRACT,"
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "(case when ccode = '-' then 'CMBSE' else instrument end) as InstrumentName,"
            ' The sign of NetValue picks the side: rows with NetValue -500 (qty 10) and +300 (qty
            ' 5) give a sell value of -500, sell qty 10, buy value 300, buy qty 5 and a net value
            ' of -200; a row with NetValue 0 adds to neither side.
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "sum(case when a.NetValue<0 then a.netvalue else 0 end) as [SELL CONTRACT VALUE],"
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "sum(case when a.NetValue<0 then a.Quantity else 0 end) as [SELL QTY],"
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "sum(case when a.NetValue>0 then a.netvalue else 0 end) as [BUY CONTRACT VALUE],"
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "sum(case when a.NetValue>0 then a.Quantity else 0 end) as [BUY QTY],"
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "SUM(NetValue) AS [NET CONTRACT VALUE],"
            ' Risk is the sum of Margin times the absolute value of FU, both converted to int,
            ' plus the sum of absolute NetValue; for example, Margin 2, FU -3 and NetValue -500
            ' give 6 + 500 = 506.
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "SUM(convert(int,Margin)*convert(int,abs(FU)))+SUM(ABS(NETVALUE)) AS [RISK] "
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "from "
            ' NOLOCK reads without taking shared locks, so the totals can include rows from
            ' uncommitted transactions.
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "filelogs_data a (nolock) "
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "where "
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "instrument like '%Commodity%' "
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "group by "
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "ccode,instrument "
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "order by "
            ' ORDER BY can use the CONTRACT alias defined in the select list.
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "instrument,CONTRACT "
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            ' ResponseData and, further down, ClientId and ServerAddress come from the base class
            ' and are concatenated into the SQL text as they are.
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "" & ResponseData & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "" & ResponseData & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "" & ResponseData & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "" & ResponseData & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & Replace(ClientId, "", "")
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            If OnlyTradedClient_ Then
                sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & ""
            End If
            ' ServerAddress is appended only when it is not blank after trimming.
            If String.IsNullOrEmpty(Trim(ServerAddress)) = False Then sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & Replace(ServerAddress, "", "")
            sCommodityMarginRiskQuery = sCommodityMarginRiskQuery & "SET ARITHABORT Off"

            'Executing Query
            Dim dtCommodityMarginRisk As New DataTable
            ' The error variable is passed in, and the check below inspects it after the call.
            dtCommodityMarginRisk = ExeSqlDs(sCommodityMarginRiskQuery, LoginId_, Password_, DataString_, CommodityMarginRiskErrorMessage)
            If (Mid(CommodityMarginRiskErrorMessage, 1, 1) = "") = False Then
                CommodityMarginRiskErrorMessage = "" & Mid(CommodityMarginRiskErrorMessage, 2)
                ' Leaving here keeps the class-level table unchanged, so CommodityMarginRisk
                ' returns whatever it already held.
                Exit Sub
            End If

            ' A column that is not found makes the indexer return Nothing, so setting ColumnName
            ' throws, and the Catch below records the error before the table is replaced.
            dtCommodityMarginRisk.Columns("").ColumnName = ""
            dtCommodityMarginRisk.Columns("").ColumnName = ""
            dtCommodityMarginRisk.Columns("").ColumnName = ""
            CommodityMarginRiskDataTable = dtCommodityMarginRisk
        Catch ex As Exception
            ' ex.ToString() includes the stack trace, unlike the outer handler, which records only
            ' the message, version and line number.
            CommodityMarginRiskErrorMessage = "" & ex.ToString()
        End Try
    End Sub
#End Region
End Class
