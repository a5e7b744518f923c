Imports System.Threading

Partial Public NotInheritable Class clsCommodityDashBoard_New
    Inherits SpanCalculate
    ''' <summary>
    ''' Holds the failure text on every failed path and is set to empty on success, so callers
    ''' should read it whenever the result is Nothing.
    ''' </summary>
    Public CommodityMarketDashboardNewErrorMessage As String = String.Empty
    Public CommodityMarketDashboardNewZoom As New DataTable
    Dim FilterValue As String
    Dim FilterSecondary As String
    Dim FilterTertiary As String
    Dim _reportDate As Date
    Dim _commodityName As String
    Dim DashboardTable As New DataTable
    ''' <summary>
    ''' The wait loop checks this together with the two span messages, and any non-blank value ends
    ''' the wait early.
    ''' </summary>
    Dim ErrorMessage6 As String = String.Empty
    ''' <summary>
    ''' Checked after CalculateMktMkr; a non-blank value makes the method return Nothing with this
    ''' text in the error message.
    ''' </summary>
    Dim _lastWarning As String = String.Empty
    Dim _clientCode As String
    Dim _isLoaded As Boolean
    Dim UseExtendedQuery As Boolean

    ''' <summary>
    ''' Copies the arguments into the shared filter fields and runs the import step. It then builds
    ''' two lookup queries and runs three binding routines on parallel threads, waiting until all
    ''' three stop or until any of them reports an error. Last it checks the loaded rows and runs
    ''' CalculateMktMkr. It returns DashboardTable on success; otherwise it returns Nothing and puts
    ''' the reason in CommodityMarketDashboardNewErrorMessage.
    ''' </summary>
    Private Function CommodityMarketDashboardNewPrivate(ByVal sValue1 As String, ByVal sValue2 As String, ByVal sValue3 As String, ByVal dValue1 As Date, ByVal dValue2 As Date, ByVal sValue4 As String, ByVal sValue5 As String, ByVal sValue6 As String, ByVal sValue7 As String, ByVal sValue8 As String) As DataTable
        Try
            FilterValue = sValue1
            FilterSecondary = sValue2
            ' Keeps only the text before the first hyphen, so "AB-CD" becomes "AB" and a value
            ' without a hyphen is kept whole. The full sValue3 is still passed to the import step.
            FilterTertiary = CStr(sValue3.Split(New Char() {"-"c}).GetValue(0))
            _reportDate = dValue1
            _commodityName = sValue4
            _clientCode = sValue8


            ' On failure, the base class's ErrorMessage is copied out and no query or thread is
            ' started.
            If TryImportRecords(FilterValue, FilterSecondary, sValue3, _commodityName, sValue5, sValue6, sValue7) = False Then
                CommodityMarketDashboardNewErrorMessage = ErrorMessage
                Return Nothing
            End If

            Dim sSQRY00 As String = String.Empty
            Dim sSQRY As String = String.Empty
            ' Both queries use the same filter, one on the current table and one on the archive.
            ' Single quotes in the text values are doubled so they stay inside the literal, so
            ' O'Neil becomes O''Neil. _reportDate is inserted through its default string
            ' conversion.
            sSQRY00 = String.Format("select top 1 *  from  crdetaSerialNo where ClienTId='{0}' and Segment='{1}' and FinYear='{2}' And DeleTestamp Is Null And convert(datetime,convert(varchar,effectivedatetime,106))<= '{3}' and ClientCode='{4}' order by effectivedatetime desc", Strings.Replace(FilterValue, "'", "''"), Strings.Replace(FilterSecondary, "'", "''"), Strings.Replace(FilterTertiary, "'", "''"), _reportDate, Strings.Replace(_clientCode, "'", "''"))
            sSQRY = String.Format("select top 1 *  from  crdetaSerialNo_Archive where ClienTId='{0}' and Segment='{1}' and FinYear='{2}' And DeleTestamp Is Null And convert(datetime,convert(varchar,effectivedatetime,106))<= '{3}' and ClientCode='{4}' order by effectivedatetime desc", Strings.Replace(FilterValue, "'", "''"), Strings.Replace(FilterSecondary, "'", "''"), Strings.Replace(FilterTertiary, "'", "''"), _reportDate, Strings.Replace(_clientCode, "'", "''"))

            ' The first and third threads receive a query string as their start argument; the
            ' second receives none.
            Dim hiloadAudit As New Thread(AddressOf ApplyFirstBinding)
            Dim hiloadZoom As New Thread(AddressOf ApplySecondBinding)
            Dim hiZoomPosition As New Thread(AddressOf ApplyThirdBinding)
            hiloadAudit.Name = "hiloadAudit"
            hiloadZoom.Name = "hiloadZoom"
            hiZoomPosition.Name = "hiZoomPosition"
            hiloadAudit.Start(sSQRY00)
            hiloadZoom.Start()
            hiZoomPosition.Start(sSQRY)
            ' Polls every 500 ms. The loop ends when all three threads are Stopped or Aborted, or
            ' as soon as any of the three error messages is non-blank, even while threads are
            ' still running.
            While True
                If (hiloadAudit.ThreadState = System.Threading.ThreadState.Stopped Or hiloadAudit.ThreadState = System.Threading.ThreadState.Aborted) And
                    (hiloadZoom.ThreadState = System.Threading.ThreadState.Stopped Or hiloadZoom.ThreadState = System.Threading.ThreadState.Aborted) And
                    (hiZoomPosition.ThreadState = System.Threading.ThreadState.Stopped Or hiZoomPosition.ThreadState = System.Threading.ThreadState.Aborted) Then
                    Exit While
                ElseIf SpanErrorMessage.Trim() <> "" Then
                    Exit While
                ElseIf ErrorMessage6.Trim() <> "" Then
                    Exit While
                ElseIf PreviousSpanErrorMessage.Trim() <> "" Then
                    Exit While
                Else
                    System.Threading.Thread.Sleep(500)
                End If
            End While
            ' Ends any thread still running after the loop left early because of an error message.
            hiloadAudit.Abort()
            hiloadZoom.Abort()
            hiZoomPosition.Abort()
            ' The helper combines the three messages, and a non-blank result is reported as the
            ' failure.
            Dim sOrderPosition As String = clsGlobalUsingSql.CallGroupingNewPosition("CommodityMarketDashboardNew", SpanErrorMessage, ErrorMessage6, PreviousSpanErrorMessage)
            If sOrderPosition.Trim() <> "" Then
                CommodityMarketDashboardNewErrorMessage = "Error in CommodityMarketDashboardNew =" & vbCrLf & sOrderPosition
                Return Nothing
            End If
            ' Zero rows after loading means no position matched the filters.
            If DashboardTable.Rows.Count = 0 Then
                CommodityMarketDashboardNewErrorMessage = "Not find Position in DataBase."
                Return Nothing
            End If
            ' Runs only after the row check, so it always works on a non-empty table.
            CalculateMktMkr()
            If _lastWarning.Trim() <> "" Then
                CommodityMarketDashboardNewErrorMessage = "Error in CommodityMarketDashboardNew =" & vbCrLf & _lastWarning
                Return Nothing
            Else
                CommodityMarketDashboardNewErrorMessage = ""
                Return DashboardTable
            End If
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(ex, True)
            ' Frame FrameCount-1 of an exception trace is the frame in this method.
            ' GetFileLineNumber gives 0 when no debug symbols are available.
            Dim line As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()
            CommodityMarketDashboardNewErrorMessage = String.Format("Error in clsCommodityDashBoard_New Method Name And Line No ." & vbCrLf & "Error : {0}{1}{2} : {3} .", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name, line)
            Return Nothing
        End Try
    End Function

End Class
