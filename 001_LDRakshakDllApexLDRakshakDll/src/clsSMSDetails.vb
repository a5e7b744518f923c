''' <summary>
''' Fetches an SMS report as a DataTable by first running the inherited TryImportRecords step and
''' then sending an XML search request through clsApexMiddleware. The call stores the login,
''' password, service address and output directory in fields, so they reflect the latest call. The
''' third semicolon-separated field of DataString picks the service address. Errors are reported
''' through SMSDetailsErrorMessage rather than thrown: a blank message with a table means success,
''' and a message with Nothing means failure.
''' </summary>
Public NotInheritable Class clsSMSDetails
    Inherits ApexClass
    Public SMSDetailsErrorMessage As String = String.Empty
    Dim _LoginId As String
    Dim _Password As String
    Dim _WebServiceString As String
    Dim _OutPutDirectory As String = String.Empty
    '10.About SMS Report

    Public Function SMSDetails(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal StartCode As String, ByVal EndCode As String, ByVal BranchSelection As String, ByVal ReportSelection As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            _LoginId = LoginId
            _Password = Password
            ' DataString must hold at least three semicolon-separated fields, otherwise the index
            ' below throws and the Catch block records the error.
            Dim IncomingData() As String = DataString.Split(CChar(";"))
            _WebServiceString = clsApexMiddleware.GetURLString(IncomingData(2))
            _OutPutDirectory = LocalOutPutDirectory
            Dim XMLStringtoPass As String = String.Empty
            Dim dtSMSDetails As New DataTable
            ' A failed import stops the request before any XML is built, and the base class's
            ' ErrorMessage is surfaced to the caller.
            If TryImportRecords(_LoginId, _Password, DataString, _OutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                SMSDetailsErrorMessage = ErrorMessage
                Return Nothing
            Else
                ' Every search element from Account to MobileNo is sent empty, so only the dates
                ' and the optional branch and report filters constrain the search.
                XMLStringtoPass = ""
                XMLStringtoPass = XMLStringtoPass + "<AccountIds>"
                XMLStringtoPass = XMLStringtoPass + "<RagsGSMSearchingOptions>"
                XMLStringtoPass = XMLStringtoPass + "<Account></Account>"
                XMLStringtoPass = XMLStringtoPass + "<CivilID></CivilID>"
                XMLStringtoPass = XMLStringtoPass + "<ContactPhoneNo></ContactPhoneNo>"
                XMLStringtoPass = XMLStringtoPass + "<CustomerId></CustomerId>"
                XMLStringtoPass = XMLStringtoPass + "<CustomerName></CustomerName>"
                XMLStringtoPass = XMLStringtoPass + "<DispatchNoteNo></DispatchNoteNo>"
                XMLStringtoPass = XMLStringtoPass + "<EmailId></EmailId>"
                XMLStringtoPass = XMLStringtoPass + "<InvoiceId></InvoiceId>"
                XMLStringtoPass = XMLStringtoPass + "<NewSerialNo></NewSerialNo>"
                XMLStringtoPass = XMLStringtoPass + "<OldSerialNo></OldSerialNo>"
                XMLStringtoPass = XMLStringtoPass + "<RagsNo></RagsNo>"
                XMLStringtoPass = XMLStringtoPass + "<VehicleNo></VehicleNo>"
                XMLStringtoPass = XMLStringtoPass + "<MobileNo></MobileNo>"
                XMLStringtoPass = XMLStringtoPass + "<FromDate>" + StartDate + "</FromDate>"
                XMLStringtoPass = XMLStringtoPass + "<ToDate>" + EndDate + "</ToDate>"
                ' Each optional filter is left out entirely when blank after trimming. For
                ' example, StartCode "  " adds no FromBranch element, while " 05 " adds it as
                ' "05". A Nothing argument raises an exception here that the Catch block reports.
                If StartCode.Trim() <> "" Then
                    XMLStringtoPass = XMLStringtoPass + "<FromBranch>" + StartCode.Trim() + "</FromBranch>"
                End If


                If EndCode.Trim() <> "" Then
                    XMLStringtoPass = XMLStringtoPass + "<ToBranch>" + EndCode.Trim() + "</ToBranch>"
                End If


                If BranchSelection.Trim() <> "" Then
                    XMLStringtoPass = XMLStringtoPass + "<Branch>" + BranchSelection.Trim() + "</Branch>"
                End If


                If ReportSelection.Trim() <> "" Then
                    XMLStringtoPass = XMLStringtoPass + "<SMSRef>" + ReportSelection.Trim() + "</SMSRef>"
                End If

                XMLStringtoPass = XMLStringtoPass + "</RagsGSMSearchingOptions>"
                XMLStringtoPass = XMLStringtoPass + "</AccountIds>"
                Dim Errormessage As String = String.Empty
                dtSMSDetails = clsApexMiddleware.LoadData(Me, XMLStringtoPass, _LoginId, _Password, _WebServiceString, Errormessage)
                ' Failure is recognised only by the case-sensitive "Erro" prefix, the same prefix
                ' the Catch block's own message starts with. Any other text counts as success, and
                ' the table is returned.
                If Errormessage.StartsWith("Erro", StringComparison.Ordinal) Then
                    SMSDetailsErrorMessage = Errormessage
                    Return Nothing
                Else
                    SMSDetailsErrorMessage = String.Empty
                    Return dtSMSDetails
                End If
            End If
        Catch ApEx As Exception
            Dim StrTrace As StackTrace = New StackTrace(ApEx, True)
            ' The last frame of the exception's trace is the outermost one it passed through,
            ' normally this method. GetFileLineNumber gives 0 when no debug symbols are available.
            Dim StrFrames As StackFrame = StrTrace.GetFrame(StrTrace.FrameCount - 1)
            SMSDetailsErrorMessage = String.Concat(New String() {"Error in :", ApEx.Message, " Method :", System.Reflection.MethodBase.GetCurrentMethod().Name, "Line No :", StrFrames.GetFileLineNumber().ToString()})
        End Try
    End Function

End Class
'EndOfSMSDetails

'EndOfClassDeclaration
