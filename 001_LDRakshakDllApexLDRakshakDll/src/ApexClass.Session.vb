Partial Public MustInherit Class ApexClass
    Inherits RkDataConnect

    ''' <summary>The application name that starts the licence key text (Encrypt and Decrypt).</summary>
    Private ReadOnly Property AppName As String
        Get
            Return My.Application.Info.AssemblyName
        End Get
    End Property

    ''' <summary>
    ''' The first step of every job: takes the caller's login, password and data string for this
    ''' instance and checks the licence (CheckLicense). It returns True only when the licence was
    ''' read without error and has not expired; the session then gets its SessionId. Otherwise it
    ''' returns False with the reason in ErrorMessage, and the job must stop.
    ''' </summary>
    Friend Function TryImportRecords(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String,
                                     ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String,
                                     ByVal BranchCode As String, ByVal ComputerName As String) As Boolean
        _dbServer = DataString
        _dbUserName = LoginId
        _telnoFen = Password
        _hostName = ComputerName
        SessionId = String.Empty
        ErrorText = String.Empty
        CheckLicense()
        If ErrorText <> String.Empty Then Return False
        _isTrialExpired = ExpiresAt < Date.Today
        If _isTrialExpired Then
            ErrorText = "The licence expired on " & ExpiresAt.ToString("yyyy-MM-dd") & "."
            Return False
        End If
        SessionId = Guid.NewGuid().ToString()
        Return True
    End Function

End Class
