' Runs a scrip volume report for one transaction date and returns it as a DataTable.
' ScripVolumeReport first calls TryImportRecords with the credentials and the full DataString. It
' then concatenates a request from StringTable entries, inserting the date, the server address,
' the client id and the exchange code, and sends it through XMLFunction.GetData. Every exit path
' leaves its outcome text in ScripVolumeErrorMessage, so callers read that field after the call to
' tell success from failure.
Imports Support

Public NotInheritable Class ScripVolume
    Inherits Apex.LDRakshak.Dll.ApexClass
    ''' <summary>
    ''' These fields hold the arguments of the latest call, so each call overwrites them and one
    ''' instance cannot run two reports at once.
    ''' </summary>
    Dim _LoginId As String
    Dim _Password As String
    Dim _ServiceUrl As String
    Dim _TransactionDate As Date
    Dim _LocalOutPutDirectory As String
    Dim _ExchangeCode As String
    Dim _EntireExchange As Boolean

    ''' <summary>
    ''' Public result channel: after a call it holds either the StringTable 679 text set on the
    ''' success path, or an import, service or exception message.
    ''' </summary>
    Public ScripVolumeErrorMessage As String

    Public Function ScripVolumeReport(ByVal LoginId As String, _
                                ByVal Password As String, _
                                ByVal DataString As String, _
                                ByVal TransactionDate As Date, _
                                ByVal LocalOutPutDirectory As String, _
                                ByVal CalledFrom As String, ByVal BranchCode As String, _
                                ByVal EntireExchange As Boolean, ByVal ExchangeCode As String, ByVal ComputerName As String) As DataTable
        _LoginId = LoginId
        _Password = Password
        'Following is to remove the bottleneck of request xml length.
        Dim sep As Char() = New Char() {"~"c}
        ' Only the part before the first tilde is the service URL, so "A~B" gives "A" and a string
        ' with no tilde is used whole; the unsplit DataString still goes to TryImportRecords.
        _ServiceUrl = DataString.Split(sep)(0)
        _LocalOutPutDirectory = LocalOutPutDirectory
        _TransactionDate = TransactionDate
        _EntireExchange = EntireExchange
        _ExchangeCode = ExchangeCode
        ' When TryImportRecords fails, no request is built. The result comes from
        ' DataTableHolder.Table, and BranchCode is used only here.
        If Not TryImportRecords(_LoginId, _Password, DataString, _LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) Then
            ' The import failure text is read from the inherited ErrorMessage, and the request is
            ' never sent.
            ScripVolumeErrorMessage = Me.ErrorMessage
            Return DataTableHolder.Table
        Else
            ' The message is preset to the same StringTable 679 text that the service reply is
            ' later compared against, so success leaves this marker in place.
            ScripVolumeErrorMessage = StringTable.GetString(679)
        End If
        ' If an exception is raised before GetData returns, this empty table is what the method
        ' returns.
        Dim currentDataTable As New DataTable
        Try
            Dim XMLRequest As String = ""

            ' The segments are appended in a fixed order that together forms the request text, so
            ' reordering, removing or duplicating a call changes the request sent.
            XMLRequest &= StringTable.GetString(1035137)

            XMLRequest &= StringTable.GetString(1035293)

            XMLRequest &= StringTable.GetString(1035368)

            XMLRequest &= StringTable.GetString(1035423)

            XMLRequest &= StringTable.GetString(1035619)

            XMLRequest &= StringTable.GetString(1035823)

            XMLRequest &= StringTable.GetString(1035989)

            XMLRequest &= StringTable.GetString(1036090)

            XMLRequest &= StringTable.GetString(1036234)

            XMLRequest &= StringTable.GetString(1036414)

            XMLRequest &= StringTable.GetString(1036560)

            XMLRequest &= StringTable.GetString(1036708)

            XMLRequest &= StringTable.GetString(1036922)

            XMLRequest &= StringTable.GetString(1037208)

            XMLRequest &= StringTable.GetString(1037329)

            XMLRequest &= StringTable.GetString(1037519)

            XMLRequest &= StringTable.GetString(1037638)

            XMLRequest &= StringTable.GetString(1037830)

            XMLRequest &= StringTable.GetString(1038010)

            XMLRequest &= StringTable.GetString(1038123)

            XMLRequest &= StringTable.GetString(1038281)

            XMLRequest &= StringTable.GetString(1038471)

            XMLRequest &= StringTable.GetString(1038580)

            XMLRequest &= StringTable.GetString(147153)

            XMLRequest &= StringTable.GetString(2010)

            XMLRequest &= StringTable.GetString(1038691)

            XMLRequest &= StringTable.GetString(1038885)

            XMLRequest &= StringTable.GetString(1039010)

            XMLRequest &= StringTable.GetString(49242)

            XMLRequest &= StringTable.GetString(1039093)

            XMLRequest &= StringTable.GetString(364454)

            XMLRequest &= StringTable.GetString(364454)

            XMLRequest &= StringTable.GetString(1039283)

            XMLRequest &= StringTable.GetString(145047)

            XMLRequest &= StringTable.GetString(138247)

            XMLRequest &= StringTable.GetString(1039425)

            XMLRequest &= StringTable.GetString(145298)

            XMLRequest &= StringTable.GetString(1039565)

            XMLRequest &= StringTable.GetString(1039755)

            XMLRequest &= StringTable.GetString(1039868)

            XMLRequest &= StringTable.GetString(145047)

            XMLRequest &= StringTable.GetString(138247)

            XMLRequest &= StringTable.GetString(1040008)

            XMLRequest &= StringTable.GetString(1040214)

            XMLRequest &= StringTable.GetString(1038580)

            XMLRequest &= StringTable.GetString(147153)

            XMLRequest &= StringTable.GetString(2010)

            XMLRequest &= StringTable.GetString(1040305)

            XMLRequest &= StringTable.GetString(1038885)

            XMLRequest &= StringTable.GetString(1039010)

            XMLRequest &= StringTable.GetString(49242)

            XMLRequest &= StringTable.GetString(1040499)

            XMLRequest &= StringTable.GetString(364454)

            XMLRequest &= StringTable.GetString(364454)

            XMLRequest &= StringTable.GetString(1039283)

            XMLRequest &= StringTable.GetString(145047)

            XMLRequest &= StringTable.GetString(138247)

            XMLRequest &= StringTable.GetString(1039425)

            XMLRequest &= StringTable.GetString(1040689)

            XMLRequest &= StringTable.GetString(1039565)

            XMLRequest &= StringTable.GetString(1039755)

            XMLRequest &= StringTable.GetString(1039868)

            XMLRequest &= StringTable.GetString(145047)

            XMLRequest &= StringTable.GetString(138247)

            XMLRequest &= StringTable.GetString(1040798)

            XMLRequest &= StringTable.GetString(1041004)

            XMLRequest &= StringTable.GetString(1041180)

            XMLRequest &= StringTable.GetString(1041470)

            XMLRequest &= StringTable.GetString(1041652)

            XMLRequest &= StringTable.GetString(1041775)

            XMLRequest &= StringTable.GetString(1041864)

            XMLRequest &= StringTable.GetString(1042068)

            XMLRequest &= StringTable.GetString(89356)

            XMLRequest &= StringTable.GetString(89467)

            XMLRequest &= StringTable.GetString(1042171)

            XMLRequest &= StringTable.GetString(90017)

            XMLRequest &= StringTable.GetString(1042171)

            XMLRequest &= StringTable.GetString(1042298)

            XMLRequest &= StringTable.GetString(1042500)

            XMLRequest &= StringTable.GetString(1042702)

            XMLRequest &= StringTable.GetString(1042904)

            XMLRequest &= StringTable.GetString(1043064)

            ' The transaction date is inserted through whatever placeholder the stored format
            ' string holds, so its text form depends on that string and on the current culture.
            XMLRequest &= String.Format(StringTable.GetString(1043139), _TransactionDate)

            XMLRequest &= String.Format(StringTable.GetString(1043321), _TransactionDate)

            XMLRequest &= StringTable.GetString(1043481)

            XMLRequest &= StringTable.GetString(1043621)

            XMLRequest &= String.Format(StringTable.GetString(1043769), _TransactionDate)

            XMLRequest &= StringTable.GetString(1043921)

            XMLRequest &= StringTable.GetString(1044057)

            XMLRequest &= StringTable.GetString(1044201)

            XMLRequest &= StringTable.GetString(1044349)

            XMLRequest &= StringTable.GetString(1044561)

            ' The server address segment is added only when ServerAddress is not empty.
            If Not (ServerAddress = "") Then

                XMLRequest &= String.Format(StringTable.GetString(1044715), ServerAddress)

            End If

            ' ClientId is appended with one substring replaced by another, both taken from the
            ' string table.
            XMLRequest &= ClientId.Replace(StringTable.GetString(74840), StringTable.GetString(1044929))

            ' The exchange code segment is added only when EntireExchange is true and is tested
            ' from the parameter, which holds the same value as _EntireExchange.
            If (EntireExchange = True) Then

                XMLRequest &= String.Format(StringTable.GetString(1044968), ExchangeCode)

            End If
            XMLRequest &= StringTable.GetString(1045029)

            XMLRequest &= StringTable.GetString(1045116)

            XMLRequest &= StringTable.GetString(1045288)

            XMLRequest &= StringTable.GetString(1045474)

            XMLRequest &= StringTable.GetString(1045720)
            currentDataTable = New DataTable

            Dim _ErrorString As String = String.Empty

            ' Sends the finished request with this instance, the login, the password and the split
            ' service URL; whatever error text comes back is examined in _ErrorString.
            currentDataTable = XMLFunction.GetData(Me, XMLRequest, _LoginId, _Password, _ServiceUrl, _ErrorString)

            ' Mid cuts a 1-based slice of the reply text at the start and length given by
            ' IntConstants, and only a slice equal to the success marker lets processing go on.
            If Not (Mid(_ErrorString, IntConstants.Value(37656), IntConstants.Value(37660)) = StringTable.GetString(679)) Then

                ' On a service error the whole reply text becomes the message, and the table from
                ' DataTableHolder is returned instead of GetData's result.
                ScripVolumeErrorMessage = _ErrorString

                Return DataTableHolder.Table
            End If
            ' The third argument makes these expression columns, so their Decimal values are
            ' computed from other columns of the returned data rather than stored, and they exist
            ' only on the success path.
            Dim firstColumn As DataColumn = currentDataTable.Columns.Add(StringTable.GetString(1045894), GetType(Decimal), StringTable.GetString(1045917))
            Dim secondColumn As DataColumn = currentDataTable.Columns.Add(StringTable.GetString(1046065), GetType(Decimal), StringTable.GetString(1046078))

        Catch currentException As Exception
            ' An exception keeps its message as the result text, which replaces the success
            ' marker, and the method still returns the current table, either the initial empty one
            ' or the one GetData produced.
            ScripVolumeErrorMessage = currentException.Message
        End Try
        Return currentDataTable
    End Function
End Class
