' Holds the connection, session and license state that the other parts of this partial class share
' on top of RkDataConnect. Friend fields and properties let other code in the assembly read and
' write this state directly, while ErrorMessage, IsHaspCheck, ChallengeToken and IsTrialExpired
' are read-only, so only code inside the class can change their backing fields. Most strings start
' empty, but LicenseOwner and ProductName start as Nothing.
Partial Public MustInherit Class ApexClass
    Inherits RkDataConnect

#Region "Members & Properties"

    Friend ServerAddress As String = String.Empty
    Friend ClientId As String = String.Empty
    Friend AccessToken As String = String.Empty
    Friend SessionId As String = String.Empty
    Friend CreationTime As Date
    Friend ExpiresAt As Date
    Friend LastCheckedAt As Date
    Friend LicenseOwner As String
    Friend IsActivated As Boolean
    Friend ProductName As String
    Friend ResponseData As String = String.Empty
    ''' <summary>
    ''' Set for each instance from string table entry 39991 when the object is constructed.
    ''' </summary>
    Private KeyName As String = Support.StringTable.GetString(39991)
    Private _licenseKey As String = String.Empty
    Private _machineId As String = String.Empty
    Private _retryCount As Integer
    Private _serverUrl As String = String.Empty
    Private ErrorText As String = String.Empty
    ''' <summary>
    ''' True when constant 4220 is nonzero. It is fixed at construction and exposed only through
    ''' IsHaspCheck.
    ''' </summary>
    Private _haspCheckEnabled As Boolean = Support.IntConstants.GetValue(4220) <> 0
    Private _dbServer As String = String.Empty
    Private _dbUserName As String = String.Empty
    Private _telnoFen As String = String.Empty
    Private _hostName As String = String.Empty
    Private _proxyAddress As String = String.Empty
    Private _deviceCode As String = Support.StringTable.GetString(40014)
    Private SequenceNumber As Long
    Private Signature As String = String.Empty
    Private Delimiter As String = String.Empty
    Private _isOfflineMode As Boolean
    Private _challengeToken As String = String.Empty
    Private _isTrialExpired As Boolean

    Private Property RetryCount As Integer
        Get
            Return _retryCount
        End Get
        Set(ByVal value As Integer)
            _retryCount = value
        End Set
    End Property

    Private Property LicenseData As String
        Get
            Return _licenseKey
        End Get
        Set(ByVal value As String)
            _licenseKey = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by _machineId, not _licenseKey. LicenseData is the property that wraps _licenseKey,
    ''' so renaming or retyping either field changes what the other name returns.
    ''' </summary>
    Private Property LicenseKey As String
        Get
            Return _machineId
        End Get
        Set(ByVal value As String)
            _machineId = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by _serverUrl.
    ''' </summary>
    Private Property FilePath As String
        Get
            Return _serverUrl
        End Get
        Set(ByVal value As String)
            _serverUrl = value
        End Set
    End Property

    Public ReadOnly Property ErrorMessage As String
        Get
            Return ErrorText
        End Get
    End Property

    Public ReadOnly Property IsHaspCheck As Boolean
        Get
            Return _haspCheckEnabled
        End Get
    End Property

    ''' <summary>
    ''' Stores its value in SequenceNumber.
    ''' </summary>
    Friend Property TrialTicks As Long
        Get
            Return SequenceNumber
        End Get
        Set(ByVal value As Long)
            SequenceNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by Signature, and ProductKey below is backed by Delimiter.
    ''' </summary>
    Friend Property ActivationCode As String
        Get
            Return Signature
        End Get
        Set(ByVal value As String)
            Signature = value
        End Set
    End Property

    Friend Property ProductKey As String
        Get
            Return Delimiter
        End Get
        Set(ByVal value As String)
            Delimiter = value
        End Set
    End Property

    ''' <summary>
    ''' Only code inside the class can assign _challengeToken, which starts as an empty string.
    ''' </summary>
    Friend ReadOnly Property ChallengeToken As String
        Get
            Return _challengeToken
        End Get
    End Property

    Friend ReadOnly Property IsTrialExpired As Boolean
        Get
            Return _isTrialExpired
        End Get
    End Property

#End Region

End Class
