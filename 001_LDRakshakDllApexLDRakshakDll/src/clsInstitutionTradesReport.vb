' Fetches an institution-trades report as a DataTable for one transaction date and an optional
' exchange. Each call stores its credentials and output directory in private fields and runs
' TryImportRecords with them. If that succeeds, it builds an XML request and sends it through
' DownLoad. Failures return Nothing and leave their text in InstitutionTradesReportErrorMessage,
' which callers should read after each call.
Imports LDRakshakDll.Apex.LDRakshak.Dll.clsUtilities

Public NotInheritable Class clsInstitutionTradesReport
    Inherits ApexClass

#Region "Public Variables"
    ''' <summary>
    ''' Each call resets this, to empty on success or to the failure text when the result is
    ''' Nothing.
    ''' </summary>
    Public InstitutionTradesReportErrorMessage As String = String.Empty
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' These fields are overwritten on every call, so they only hold the values of the latest call.
    ''' </summary>
    Private msinstitutionTradesReportLoginId As String
    Private msInstitutionTradesReportPin As String
    Private msInstitutionTradesReportDataSet As String
    Private mdInstitutionTradesReportTransactionDate As Date
    Private msLocalDirectory As String = String.Empty
#End Region

    Public Function InstitutionTradesReport(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal Exchange As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Dim forw_cmd As String = String.Empty
        Dim sMessage As String = String.Empty

        Try
            msinstitutionTradesReportLoginId = LoginId
            msInstitutionTradesReportPin = Password
            msInstitutionTradesReportDataSet = DataString
            mdInstitutionTradesReportTransactionDate = TransactionDate
            Dim dtForwardTradeReport As DataTable
            msLocalDirectory = LocalOutPutDirectory

            forw_cmd = String.Empty
            dtForwardTradeReport = New DataTable

            ' When the import step fails, the error text comes from the base class's ErrorMessage,
            ' and no report request is sent.
            If TryImportRecords(msinstitutionTradesReportLoginId, msInstitutionTradesReportPin, DataString, msLocalDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                InstitutionTradesReportErrorMessage = MyBase.ErrorMessage
                Return Nothing
            End If

            forw_cmd = forw_cmd & ""
            ' Every query element is left empty except transdate and, when one is given, exchange.
            forw_cmd = forw_cmd & "<forwardtrade> "
            forw_cmd = forw_cmd & "<response mailid="""" date="""" time="""" toid="""" /> "
            forw_cmd = forw_cmd & "<service method=""""> "
            forw_cmd = forw_cmd & "<query> "
            forw_cmd = forw_cmd & "<symbol /> "
            forw_cmd = forw_cmd & "<series /> "
            forw_cmd = forw_cmd & "<settlementtype /> "
            forw_cmd = forw_cmd & "<instrumentname /> "
            forw_cmd = forw_cmd & "<optiontype /> "
            forw_cmd = forw_cmd & "<strikeprice /> "
            forw_cmd = forw_cmd & "<expirydate /> "
            ' The Date is joined by VB's Date-to-String conversion, so its text form follows that
            ' conversion rather than a fixed format.
            forw_cmd = forw_cmd & "<transdate>" & TransactionDate & "</transdate> "
            forw_cmd = forw_cmd & "<clientcode /> "
            forw_cmd = forw_cmd & "<becode /> "
            forw_cmd = forw_cmd & "<symbolsearchtype /> "
            forw_cmd = forw_cmd & "<orderfield /> "
            forw_cmd = forw_cmd & "<ordertype /> "
            forw_cmd = forw_cmd & "<interval /> "
            forw_cmd = forw_cmd & "<fromtime /> "
            forw_cmd = forw_cmd & "<totime /> "
            forw_cmd = forw_cmd & "<queryfilter /> "
            forw_cmd = forw_cmd & "<fromnseclientbalamt /> "
            ' A blank or all-space exchange leaves the element out entirely; " NSE " is sent as
            ' <exchange>NSE</exchange>.
            If Trim(Exchange) <> "" Then
                forw_cmd = forw_cmd & "<exchange>" & Trim(Exchange) & "</exchange> "
            End If
            forw_cmd = forw_cmd & "</query> "
            forw_cmd = forw_cmd & "</service> "
            forw_cmd = forw_cmd & "<data></data>"
            forw_cmd = forw_cmd & "</forwardtrade> "

            ' DownLoad reports problems through sMessage rather than by throwing.
            dtForwardTradeReport = DownLoad(Me, forw_cmd, msinstitutionTradesReportLoginId, msInstitutionTradesReportPin, msInstitutionTradesReportDataSet, sMessage)

            ' A message of "noack" counts as success: the table is returned and the error text is
            ' cleared.
            If sMessage <> String.Empty And sMessage <> "noack" Then
                InstitutionTradesReportErrorMessage = sMessage
                Return Nothing
            Else
                InstitutionTradesReportErrorMessage = String.Empty
                Return dtForwardTradeReport
            End If


        Catch ex As Exception
            ' Any exception ends in Nothing, with the exception's text kept as the error
            ' message.
            InstitutionTradesReportErrorMessage = ex.Message
            Return Nothing
        End Try
    End Function
End Class
