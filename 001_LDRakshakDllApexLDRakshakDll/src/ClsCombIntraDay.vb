' Runs a combined intraday report on a separate STA worker thread and hands back its result as a
' DataTable. CombinedInTraDay stores the credentials, runs TryImportRecords, packs the values into
' one ChrW(240)-separated string and starts ExecuteThread with it. The worker fills lastResult
' and, on failure, CombIntraErrorMessage. The caller reads both only after Join returns.
Imports System.Data
Imports System.Threading
Public NotInheritable Class ClsCombIntraDay
    Inherits ApexClass
    ''' <summary>
    ''' After a completed call this holds "No Error" on success or the failure text otherwise.
    ''' </summary>
    Public CombIntraErrorMessage As String = String.Empty

#Region "Variable"

    Dim UserName, Password, DataString As String
    Dim TransactionDate As Date
    ''' <summary>
    ''' Each path returns this table. An early return gives back whatever an earlier run left here.
    ''' </summary>
    Dim lastResult As New DataTable
    Dim Directory As String
#End Region

#Region "Function"
    ''' <summary>
    ''' Runs the combined intraday report and returns its result
    ''' </summary>
    ''' <param name="LoginId">Contains the User Login Id</param>
    ''' <param name="Password">Contains the User Login Password</param>
    ''' <param name="DataString">Contains the Information about database connection</param>
    ''' <param name="TransactionDate">Contains Transaction Date of report</param>
    ''' <returns>DataTable</returns>
    Public Function CombinedInTraDay(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, _
                         ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            Me.UserName = LoginId
            CombIntraErrorMessage = String.Empty
            Me.Password = Password
            ' Only the part before the first Chr(170) is kept. For example, "A" & Chr(170) & "B"
            ' becomes "A" & Chr(170) & "Ps=Log".
            Me.DataString = DataString.Split(Chr(170))(0) & Chr(170) & "Ps=Log"
            Me.TransactionDate = TransactionDate
            Me.Directory = LocalOutPutDirectory
            ' Receives the DataString argument as passed in, not the rewritten field.
            If Not TryImportRecords(Me.UserName, Me.Password, DataString, Me.Directory, CalledFrom, BranchCode, ComputerName) Then
                CombIntraErrorMessage = Me.ErrorMessage
                Return lastResult
            End If
            Dim ApexOutput As String = String.Empty
            ' Splitting this on ChrW(240) gives four parts: user, password, connection text and
            ' the date as day/abbreviated month/year.
            Dim args() As String = {Me.UserName, ChrW(240).ToString, Me.Password, ChrW(240).ToString, Me.DataString, ChrW(240).ToString, Me.TransactionDate.ToString("dd/MMM/yyyy")}
            ApexOutput = String.Concat(args)
            Dim APexThread As System.Threading.Thread
            APexThread = New System.Threading.Thread(New ParameterizedThreadStart(AddressOf Me.ExecuteThread))
            APexThread.SetApartmentState(System.Threading.ApartmentState.STA)
            APexThread.Start(ApexOutput)
            While Not ((APexThread.ThreadState = System.Threading.ThreadState.Stopped) Or (APexThread.ThreadState = System.Threading.ThreadState.Stopped))
                If CombIntraErrorMessage = "" = True Then
                    Exit While
                End If
                Threading.Thread.Sleep(3000)
            End While
            ' Blocks until ExecuteThread ends, so its writes to lastResult and
            ' CombIntraErrorMessage are visible below.
            APexThread.Join()
            If CombIntraErrorMessage = "" = False Then
                CombIntraErrorMessage = intCRCNotification & " " & CombIntraErrorMessage
                Return lastResult
            Else
                CombIntraErrorMessage = "No Error"
                Return lastResult
            End If

        Catch ex As Exception
            Return lastResult
        End Try
    End Function
    ''' <summary>
    ''' Loads the report data on the worker thread
    ''' </summary>
    ''' <param name="ApexOutput">Contains the login and connection information, separated.</param>
    Private Sub ExecuteThread(ByVal ApexOutput As String)
        Try
            Dim sResponse As String
            Dim args() As String
            args = Split(ApexOutput, ChrW(240), 9, CompareMethod.Text)
            sResponse = ""
            ' Index 3 is the date text packed by CombinedInTraDay. The other values are read from
            ' the fields.
            lastResult = ConvertToDataTableTHR(args(3), Me.UserName, Me.Password, Me.DataString, sResponse)
            ' Both an empty response and ApexNormalEndMessage count as success.
            If sResponse <> ApexNormalEndMessage And sResponse <> "" Then
                CombIntraErrorMessage = sResponse
                Exit Sub
            End If
        Catch ex As Exception
            ' Any exception is turned into an error message, so the caller sees a failure rather
            ' than an exception.
            CombIntraErrorMessage = intAPS & " - " & gstrEXCEPTION_OCCURED & GetExceptionInfo(ex)
            Exit Sub
        End Try
    End Sub

#End Region
End Class
