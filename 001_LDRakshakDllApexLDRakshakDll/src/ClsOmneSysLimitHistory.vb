' Fetches a limit-history DataTable from a web service whose address comes from
' GetOmniSysWebServiceUrl, but only after TryImportRecords accepts the caller. OmniSysLImitHistory
' stores the credentials, date and output directory in fields. It then starts
' GetOmneSysLimitHistDetails on a new thread and polls once a second until that thread ends or
' reports an error. The worker builds a request string, calls GetOmniSysDetails, and leaves either
' a table in lastResult or text in OmniSysLImitHistErrorMessage, which the polling thread then
' reads.
Imports System.Threading

Public Class ClsOmneSysLimitHistory
    Inherits ApexClass
    ''' <summary>
    ''' This is public so callers can read the failure text. The polling loop also watches it, so
    ''' any non-blank value the worker writes ends the wait early.
    ''' </summary>
    Public OmniSysLImitHistErrorMessage As String = String.Empty
    Private LoginId As String = String.Empty
    Private Password As String = String.Empty
    Private ServiceUrl As String = String.Empty
    ''' <summary>
    ''' This is set before the thread starts, and the worker reads it from this field when building
    ''' the request.
    ''' </summary>
    Private TransactionDate As Date
    ''' <summary>
    ''' The worker replaces this with the service result, and it is returned only when no error
    ''' message was set.
    ''' </summary>
    Private lastResult As New DataTable
    Private LocalOutPutDirectory As String = String.Empty
    ''' <summary>
    ''' Checks the caller, then runs the web-service request on a worker thread and polls it.
    ''' Returns lastResult on success, or Nothing with OmniSysLImitHistErrorMessage set. Any
    ''' exception here returns Nothing and puts its message in that field.
    ''' </summary>
    Public Function OmniSysLImitHistory(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable 'Getting MsgID
        Try
            Me.LoginId = LoginId
            ' This is cleared first so that a message left from an earlier call does not end the
            ' new poll at once and make it return Nothing.
            OmniSysLImitHistErrorMessage = String.Empty
            Me.Password = Password
            Me.ServiceUrl = GetOmniSysWebServiceUrl()
            Me.TransactionDate = TransactionDate
            Me.LocalOutPutDirectory = LocalOutPutDirectory
            ' If the caller check fails, nothing is sent. The message comes from
            ' ErrorMessage.
            If TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                OmniSysLImitHistErrorMessage = ErrorMessage
                Return Nothing
            End If
            Dim ThreadParameter = String.Empty
            Dim str As String = ""
            ' The four values go through String.Format to produce the single string argument that
            ' the thread-start delegate accepts.
            Dim parameters As Object() = New [Object](3) {}
            parameters(0) = Me.LoginId
            parameters(1) = Me.Password
            parameters(2) = ServiceUrl
            parameters(3) = Me.TransactionDate
            ThreadParameter = String.Format(str, parameters)
            Dim ThreadVar As ParameterizedThreadStart = New ParameterizedThreadStart(AddressOf GetOmneSysLimitHistDetails)
            Dim Thread As Thread = New Thread(ThreadVar)
            Thread.Name = ""
            Thread.Start(ThreadParameter)
            ' The loop checks once per second and ends when the worker is no longer alive, when
            ' ThreadState equals 8 or 68, or as soon as error text appears.
            Do Until Thread.ThreadState = 8 Or Thread.ThreadState = 68 Or Not Thread.IsAlive
                If (Trim(OmniSysLImitHistErrorMessage) <> "") = True Then Exit Do
                Thread.Sleep(1000)
            Loop
            ' This runs even after a normal finish; when an error ended the wait early, it stops a
            ' worker that may still be running.
            Thread.Abort()
            If (Trim(OmniSysLImitHistErrorMessage) <> "") = True Then
                OmniSysLImitHistErrorMessage = "" & OmniSysLImitHistErrorMessage
                Return Nothing
            Else
                OmniSysLImitHistErrorMessage = ""
                Return lastResult
            End If
        Catch ex As Exception
            OmniSysLImitHistErrorMessage = "" & ex.Message
            Return Nothing
        End Try
    End Function
    Private Sub GetOmneSysLimitHistDetails(ByVal ParameterString As String)
        Try
            ' The credentials, URL and date used below are read from instance fields, not from
            ' these split parts.
            Dim strArrSplitString() As String = Split(ParameterString, "")
            Dim strSoapXMLString As String = String.Empty
            strSoapXMLString = ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            ' TransactionDate is formatted into the request here and at two later points.
            strSoapXMLString = strSoapXMLString & String.Format("", Me.TransactionDate)
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & String.Format("", Me.TransactionDate)
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & ""
            strSoapXMLString = strSoapXMLString & String.Format("", Me.TransactionDate)
            strSoapXMLString = strSoapXMLString & ""
            Dim strErrorMessage As String = String.Empty
            ' The caller sees this table only if the poll loop ends without any error text being
            ' set.
            lastResult = GetOmniSysDetails(Me, strSoapXMLString, Me.LoginId, Me.Password, Me.ServiceUrl, strErrorMessage)
            If strErrorMessage <> "" Then
                OmniSysLImitHistErrorMessage = strErrorMessage
                Exit Sub
            End If
        Catch ex As Exception
            ' An exception is reported through the shared field, and the poll picks it up within
            ' about a second and returns Nothing.
            OmniSysLImitHistErrorMessage = "" & ex.Message
        End Try
    End Sub
End Class
