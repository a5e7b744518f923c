' Authenticates a user against a SQL Server database and gathers the company, version and session
' settings that the caller reads back afterwards. The constructor stores the credentials and
' prepares a per-user folder. Login then runs an ordered chain of queries; any of them can stop it
' with False and a message in ErrorMessage, and the private fields are filled along the way.
' IsNewVersionAvailable, called midway, drives an updater assembly through reflection and can end
' the login early with an auto-update result. Most string properties hand their values out through
' Encrypt keyed by CStr(TrialTicks), so they mean something only after Login has run, and the key
' changes if the update branch reassigns TrialTicks.
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports Support

Public Class AP_Login


    Inherits ApexClass
    ''' <summary>
    ''' Upper-cased in the constructor, so every query gets the upper-case login; the per-user
    ''' folder uses the lower-cased form.
    ''' </summary>
    Private UserNm As String
    Private Pswd As String
    ''' <summary>
    ''' Login splits this string on a delimiter character and uses one element as the database name;
    ''' BuildXmlReport receives the whole string unchanged.
    ''' </summary>
    Private DataCompId As String
    ''' <summary>
    ''' The company fields start empty, so the encrypted company properties have a non-null value
    ''' even when the company query returns no row and Login never assigns them.
    ''' </summary>
    Private mCompId As String = String.Empty
    Private mCompName As String = String.Empty
    Private mCompAddress1 As String = String.Empty
    Private mCompAddress2 As String = String.Empty
    Private mCompAddress3 As String = String.Empty
    Private mCompEmail As String = String.Empty
    Private mCompFax As String = String.Empty
    Private mCompTel As String = String.Empty
    ''' <summary>
    ''' Compared after Trim with fixed strings in several places; it decides whether the login quota
    ''' is checked, which refresh column is read, whether the update path is replaced and whether a
    ''' newer client may register itself.
    ''' </summary>
    Private mLoginType As String
    ''' <summary>
    ''' Version the client reports. A separator string is removed from it before it is compared, as
    ''' a string, with the version stored in the database.
    ''' </summary>
    Private mVersionEntryNo As String
    Private ComputerName As String
    Private IpAddRess As String
    ''' <summary>
    ''' Login strips one trailing suffix from it. For one login type, IsNewVersionAvailable
    ''' overwrites it with a folder under the application base, and AutoUpdatePath then reports that
    ''' folder.
    ''' </summary>
    Private mAutoUpdatePath As String = String.Empty
    ''' <summary>
    ''' The AlertShowTime getter caps this at 10 and writes the capped value back into the field.
    ''' </summary>
    Private mAlertShowTime As Integer
    Private mSerOutPutDir As String = String.Empty

    ''' <summary>
    ''' Set True only on the two failure paths where the database version requires the client to
    ''' update, so the caller can tell those apart from other rejections.
    ''' </summary>
    Private mVersionUpdate As Boolean
    Private mAutoRefresh As Integer
    Private mAutoLogoutTime As Integer
    Private mAllowAutoRefInBranch As Boolean
    Private mShowLicenseForm As Boolean
    Private mShowAssignUserLicenseForm As Boolean
    Private mShowBranchUserForm As Boolean
    ''' <summary>
    ''' Filled, together with mUserSrNo and the three Show flags, only through the ByRef arguments
    ''' of BuildXmlReport at the end of Login.
    ''' </summary>
    Private mLoginSrNo As Integer

    Private mAutoUpdate As Boolean
    Private mUserSrNo As String
    ''' <summary>
    ''' Stays 0 unless the IP table has rows and the machine-and-user lookup returns a port. It is
    ''' then handed to BuildXmlReport.
    ''' </summary>
    Private mUserPortNo As Integer
    ''' <summary>
    ''' Compared numerically with the formatted updater entry date in IsNewVersionAvailable, so it
    ''' must hold only digits in the same layout. Otherwise CLng throws and the update check quietly
    ''' returns False.
    ''' </summary>
    Dim ExeDateTime As String

    ''' <summary>
    ''' Stores the arguments, then makes sure a base folder and a per-user subfolder exist under the
    ''' application directory. It deletes every file matching a pattern so each new instance starts
    ''' without earlier matches. IO errors here are not caught and leave the constructor.
    ''' </summary>
    Public Sub New(ByVal LoginId As String, _
                   ByVal Pswd As String, _
                   ByVal Datastring As String, _
                   ByVal LoginType As String, VersionNo As String, ComputerName As String, IpAddRess As String, ExeDateTime As String)
        Me.UserNm = LoginId.ToUpper
        Me.Pswd = Pswd
        Me.DataCompId = Datastring
        Me.mLoginType = LoginType
        Me.mVersionEntryNo = VersionNo
        Me.ComputerName = ComputerName
        Me.IpAddRess = IpAddRess
        Me.ExeDateTime = ExeDateTime

        ' Directory.CreateDirectory also creates any missing parent folders. The Exists checks
        ' only skip a call that would have no effect.
        Dim sPath As String = AppDomain.CurrentDomain.BaseDirectory & StringTable.GetString(45533)
        If System.IO.Directory.Exists(sPath) = False Then
            Dim oDir As IO.DirectoryInfo = System.IO.Directory.CreateDirectory(sPath)
        End If
        ' The subfolder name is the lower-cased login plus the same suffix string that Login later
        ' strips from the end of the update path.
        sPath = sPath & Me.UserNm.ToLower & StringTable.GetString(43578)
        If System.IO.Directory.Exists(sPath) = False Then
            Dim oDir As IO.DirectoryInfo = System.IO.Directory.CreateDirectory(sPath)
        End If
        Dim files As String() = System.IO.Directory.GetFiles(sPath, StringTable.GetString(45542))
        For Each s As String In files
            System.IO.File.Delete(s)
        Next
    End Sub
    ''' <summary>
    ''' Like the other encrypted getters, the result depends on TrialTicks at the moment of reading.
    ''' Reading before and after the update branch of Login gives different ciphertext for the same
    ''' field.
    ''' </summary>
    Public ReadOnly Property CompanyNo() As String
        Get
            Return Encrypt(mCompId, CStr(TrialTicks))
        End Get
    End Property
    ''' <summary>
    ''' Returns the company name field, encrypted.
    ''' </summary>
    Public ReadOnly Property TelnoFen() As String
        Get
            Return Encrypt(mCompName, CStr(TrialTicks))
        End Get
    End Property
    Public ReadOnly Property CompanyAddress1() As String
        Get
            Return Encrypt(mCompAddress1, CStr(TrialTicks))
        End Get
    End Property
    Public ReadOnly Property CompanyAddress2() As String
        Get
            Return Encrypt(mCompAddress2, CStr(TrialTicks))
        End Get
    End Property
    Public ReadOnly Property CompanyAddress3() As String
        Get
            Return Encrypt(mCompAddress3, CStr(TrialTicks))
        End Get
    End Property
    Public ReadOnly Property CompanyEmailid() As String
        Get
            Return Encrypt(mCompEmail, CStr(TrialTicks))
        End Get
    End Property
    Public ReadOnly Property CompanyFaxno() As String
        Get
            Return Encrypt(mCompFax, CStr(TrialTicks))
        End Get
    End Property
    Public ReadOnly Property CompanyTelno() As String
        Get
            Return Encrypt(mCompTel, CStr(TrialTicks))
        End Get
    End Property
    Public ReadOnly Property AutoUpdatePath() As String
        Get
            Return Encrypt(mAutoUpdatePath, CStr(TrialTicks))
        End Get
    End Property
    ''' <summary>
    ''' Clamps only from above. For example, 25 becomes 10 and stays 10 in the field, while 7, 0 or
    ''' a negative value passes through unchanged.
    ''' </summary>
    Public ReadOnly Property AlertShowTime() As String
        Get
            If mAlertShowTime > 10 Then mAlertShowTime = 10
            Return Encrypt(mAlertShowTime, CStr(TrialTicks))
        End Get
    End Property
    Public ReadOnly Property SerOutPutDir() As String
        Get
            Return Encrypt(mSerOutPutDir, CStr(TrialTicks))
        End Get
    End Property

    '-----------------------------------------
    Public ReadOnly Property VersionUpdate() As Boolean
        Get
            Return mVersionUpdate
        End Get
    End Property
    ''' <summary>
    ''' Returns the encryption key itself, unencrypted, so a caller can decrypt the other properties
    ''' with it. The next two getters also return their values raw.
    ''' </summary>
    Public ReadOnly Property DB_ID() As String
        Get
            Return CStr(TrialTicks)
        End Get
    End Property
    Public ReadOnly Property DB_Name() As String
        Get
            Return ActivationCode
        End Get
    End Property
    Public ReadOnly Property DB_Created() As String
        Get
            Return ProductKey
        End Get
    End Property
    Public ReadOnly Property AutoRefresh() As String
        Get
            Return Encrypt(mAutoRefresh, CStr(TrialTicks))
        End Get
    End Property
    Public ReadOnly Property AutoLogoutTime() As String
        Get
            Return Encrypt(mAutoLogoutTime, CStr(TrialTicks))
        End Get
    End Property
    Public ReadOnly Property AllowAutoRefInBranch() As Boolean
        Get
            Return mAllowAutoRefInBranch
        End Get
    End Property

    Public ReadOnly Property ShowLicenseForm() As Boolean
        Get
            Return mShowLicenseForm
        End Get
    End Property
    Public ReadOnly Property ShowAssignUserLicenseForm() As Boolean
        Get
            Return mShowAssignUserLicenseForm
        End Get
    End Property

    Public ReadOnly Property ShowBranchUserForm() As Boolean
        Get
            Return mShowBranchUserForm
        End Get
    End Property
    Public ReadOnly Property LoginSrNo() As String
        Get
            Return Encrypt(mLoginSrNo, CStr(TrialTicks))
        End Get
    End Property
    ''' <summary>
    ''' Passes through the value of IsTrialExpired, which is not declared in this class, without any
    ''' change.
    ''' </summary>
    Public ReadOnly Property SMS_Send() As Boolean
        Get
            Return IsTrialExpired
        End Get
    End Property

    ''' <summary>
    ''' This and the getters below encrypt values that are not declared in this class, using the
    ''' same TrialTicks-based key.
    ''' </summary>
    Public ReadOnly Property Master_BranchCode() As String
        Get
            Return Encrypt(ChallengeToken, CStr(TrialTicks))
        End Get
    End Property
    Public ReadOnly Property AutoUpdate() As Boolean
        Get
            Return mAutoUpdate
        End Get
    End Property
    Public ReadOnly Property SystemDate() As DateTime
        Get
            Return CreationTime
        End Get
    End Property
    ''' <summary>
    ''' Returns IsActivated unchanged.
    ''' </summary>
    Public ReadOnly Property NotLDLink() As Boolean
        Get
            Return IsActivated
        End Get
    End Property

    Public ReadOnly Property Exchange() As String
        Get
            Return Encrypt(ProductName, CStr(TrialTicks))
        End Get
    End Property
    Public ReadOnly Property EndDate() As String
        Get
            Return Encrypt(LicenseOwner, CStr(TrialTicks))
        End Get
    End Property

    Public ReadOnly Property SegmentType() As String
        Get
            Return Encrypt(SessionId, CStr(TrialTicks))
        End Get
    End Property

    Public ReadOnly Property UserFilter() As String
        Get
            Return Encrypt(ServerAddress, CStr(TrialTicks))
        End Get
    End Property

    Public ReadOnly Property UserExchangeFilter() As String
        Get
            Return Encrypt(ClientId, CStr(TrialTicks))
        End Get
    End Property

    Public ReadOnly Property UserSegmentFilter() As String
        Get
            Return Encrypt(AccessToken, CStr(TrialTicks))
        End Get
    End Property

    Public ReadOnly Property UserSrNo() As String
        Get
            Return Encrypt(Me.mUserSrNo, CStr(TrialTicks))
        End Get
    End Property

    Public ReadOnly Property UserPortNo() As String
        Get
            Return Encrypt(mUserPortNo, CStr(TrialTicks))
        End Get
    End Property

    ''' <summary>
    ''' Runs the checks in a fixed order: connection, login quota, blocking settings, a blocking row
    ''' list, user status, company details, the auto-update shortcut, machine registration, version,
    ''' session settings and finally BuildXmlReport. Each failure returns False at once, so the
    ''' fields set before it remain and those after it keep their defaults. On success, ErrorMessage
    ''' holds the same marker string that the query checks look for.
    ''' </summary>
    Public Function Login(ByRef ErrorMessage As String) As Boolean
        Dim StrSql As String
        Dim DbName As String
        Dim VersionNo As String
        Dim dt As DataTable
        Dim dtUser As DataTable
        Dim dtIp As DataTable
        Dim MaxLogin As Long
        Dim i As Integer
        Dim j As Integer
        Dim Message As String
        Dim EncVersion As String
        Dim SendBytes As Byte()
        Dim IpRow As Object
        Dim IpAdd As IPAddress
        Dim Udp As UdpClient
        Try
            StrSql = String.Empty
            dt = New DataTable
            ' Takes one element of DataCompId split on a delimiter character. If the string has
            ' fewer parts, GetValue throws and the catch block reports the exception.
            DbName = CStr(Me.DataCompId.Split(New Char() {ChrW(IntConstants.GetInt32(4244))}).GetValue(IntConstants.GetInt32(4248)))
            Dim Setting As String
            ' Opening a connection first means bad credentials or an unreachable server come back
            ' as the driver's own message, before any query runs.
            If ValidateConnection(UserNm, Pswd, DbName, ErrorMessage) = False Then
                Return False
            End If
            ' The concurrent-login limit is enforced only for this one login type; other types
            ' skip straight to the settings check.
            If mLoginType.Trim = StringTable.GetString(40031) Then
                StrSql = ""
                StrSql = StrSql & StringTable.GetString(40048)
                dt = GetDataTable(StrSql, UserNm, Pswd, DbName, ErrorMessage)
                ' Each query is treated as successful only when the start of ErrorMessage equals
                ' the fixed marker that Login itself returns on success.
                If String.Compare(ErrorMessage.Substring(IntConstants.GetInt32(4272), IntConstants.GetInt32(4276)), StringTable.GetString(679), True) <> 0 Then
                    Return False
                End If
                If String.Compare(ErrorMessage.Substring(IntConstants.GetInt32(4296), IntConstants.GetInt32(4300)), StringTable.GetString(679), True) <> 0 Then MaxLogin = IntConstants.GetInt32(4316)
                ' The first row's limit column is read with Val. For example, "5" gives 5 and "5
                ' users" also gives 5, while "0", "abc" or an empty value gives 0 and falls back
                ' to a fixed constant. With no row at all, another constant is used.
                If dt.Rows.Count > 0 Then
                    If Val(dt.Rows(0).Item(StringTable.GetString(35006)).ToString.Trim & "") > 0 Then
                        MaxLogin = CLng(Val(dt.Rows(0).Item(StringTable.GetString(35006)).ToString.Trim & ""))
                    Else
                        MaxLogin = IntConstants.GetInt32(4340)
                    End If
                Else
                    MaxLogin = IntConstants.GetInt32(4344)
                End If
                ErrorMessage = String.Empty
                StrSql = ""
                ' The login type is escaped with SqlText before it is placed inside the quoted SQL
                ' literal.
                StrSql = StrSql & String.Format(StringTable.GetString(40196), SqlText(mLoginType))
                dt = GetDataTable(StrSql, UserNm, Pswd, DbName, ErrorMessage)
                If String.Compare(ErrorMessage.Substring(IntConstants.GetInt32(4348), IntConstants.GetInt32(4352)), StringTable.GetString(679), True) <> 0 Then
                    Return False
                End If
                ' Compares the first cell of the result with the limit using >=. With a limit of 5
                ' and a value of 5, the login is already refused.
                If dt.Rows(0).Item(0) >= MaxLogin Then
                    ErrorMessage = String.Format(StringTable.GetString(40358), Environment.NewLine)
                    Return False
                End If
            End If
            ErrorMessage = String.Empty
            StrSql = ""
            StrSql = StrSql & StringTable.GetString(40488)
            StrSql = StrSql & StringTable.GetString(40581)
            StrSql = StrSql & StringTable.GetString(40620)
            dt = GetDataTable(StrSql, UserNm, Pswd, DbName, ErrorMessage)
            If String.Compare(ErrorMessage.Substring(IntConstants.GetInt32(4388), IntConstants.GetInt32(4392)), StringTable.GetString(679), True) <> 0 Then
                Return False
            End If
            ' Walks every settings row. Two settings block the login when their value is above 0,
            ' one supplies the output directory in lower case, and one can trigger an extra
            ' existence query.
            For i = 0 To dt.Rows.Count - 1
                Setting = dt.Rows(i).Item(StringTable.GetString(40794)).ToString.ToUpper
                If Setting = StringTable.GetString(40805) OrElse Setting = StringTable.GetString(40826) Then
                    If Val(dt.Rows(i).Item(StringTable.GetString(40847)) & "") > 0 Then
                        ErrorMessage = StringTable.GetString(40860)
                        Return False
                    End If
                ElseIf Setting = StringTable.GetString(40992) Then
                    mSerOutPutDir = Convert.ToString(dt.Rows(i).Item(StringTable.GetString(40847))).ToLower
                ElseIf Setting = StringTable.GetString(41017) Then
                    ' The extra query runs only when the first row's first column matches a fixed
                    ' string, whichever row is being examined. Any rows returned by it refuse the
                    ' login.
                    If String.Compare(CStr(dt.Rows(0).Item(0)), StringTable.GetString(41046), True) = 0 Then
                        StrSql = ""
                        StrSql = StrSql & StringTable.GetString(41057)
                        StrSql = StrSql & StringTable.GetString(41118)
                        If GetDataTable(StrSql, UserNm, Pswd, DbName, ErrorMessage).Rows.Count > 0 Then
                            ErrorMessage = StringTable.GetString(41231)
                            Return False
                        End If
                    End If
                End If
            Next
            ErrorMessage = String.Empty
            StrSql = ""
            StrSql = StrSql & StringTable.GetString(41306)
            StrSql = StrSql & StringTable.GetString(41365)
            StrSql = StrSql & StringTable.GetString(41404)
            StrSql = StrSql & StringTable.GetString(41449)
            StrSql = StrSql & StringTable.GetString(41500)
            StrSql = StrSql & StringTable.GetString(41686)
            dt = GetDataTable(StrSql, UserNm, Pswd, DbName, ErrorMessage)
            If String.Compare(ErrorMessage.Substring(IntConstants.GetInt32(4500), IntConstants.GetInt32(4504)), StringTable.GetString(679), True) <> 0 Then
                Return False
            End If
            ' Any row here refuses the login. The first column of each row is appended with a
            ' newline, so rows "A" and "B" produce "A", newline, "B", newline inside the formatted
            ' message.
            If dt.Rows.Count > 0 Then
                ErrorMessage = String.Empty
                For j = 0 To dt.Rows.Count - 1
                    ErrorMessage &= dt.Rows(j).Item(0) & Environment.NewLine
                Next
                ErrorMessage = String.Format(StringTable.GetString(41805), Environment.NewLine, ErrorMessage)
                Return False
            End If
            ErrorMessage = String.Empty
            StrSql = ""
            StrSql = StrSql & StringTable.GetString(41888)
            StrSql = StrSql & StringTable.GetString(41971)
            StrSql = StrSql & StringTable.GetString(42052)
            dt = GetDataTable(StrSql, UserNm, Pswd, DbName, ErrorMessage)
            ' The user-status query's ErrorMessage is not checked; an empty result is what refuses
            ' the login. Two different status values lead to the same rejection message.
            If dt.Rows.Count = 0 Then
                ErrorMessage = StringTable.GetString(42129)
                Return False
            End If
            If String.Compare(CStr(dt.Rows(0).Item(StringTable.GetString(42170))), StringTable.GetString(42193), True) = 0 Then
                ErrorMessage = StringTable.GetString(42208)
                Return False
            End If
            If String.Compare(CStr(dt.Rows(0).Item(StringTable.GetString(42170))), StringTable.GetString(42259), True) = 0 Then
                ErrorMessage = StringTable.GetString(42208)
                Return False
            End If
            ErrorMessage = String.Empty
            StrSql = ""
            StrSql = StrSql & StringTable.GetString(42270)
            StrSql = StrSql & StringTable.GetString(42412)
            StrSql = StrSql & StringTable.GetString(42531)
            StrSql = StrSql & StringTable.GetString(42656)
            StrSql = StrSql & StringTable.GetString(42788)
            StrSql = StrSql & StringTable.GetString(42907)
            StrSql = StrSql & StringTable.GetString(43043)
            StrSql = StrSql & StringTable.GetString(43154)
            StrSql = StrSql & StringTable.GetString(43259)
            dt = GetDataTable(StrSql, UserNm, Pswd, DbName, ErrorMessage)
            If String.Compare(ErrorMessage.Substring(IntConstants.GetInt32(4600), IntConstants.GetInt32(4604)), StringTable.GetString(679), True) <> 0 Then
                Return False
            End If
            ' Company details are copied only when a row exists, otherwise the fields keep their
            ' empty defaults. CInt on the alert time throws for non-numeric text, and the catch
            ' block turns that into a failure.
            If dt.Rows.Count > 0 Then
                mCompId = dt.Rows(0).Item(StringTable.GetString(43344)).ToString.Trim
                mCompName = dt.Rows(0).Item(StringTable.GetString(43371)).ToString.Trim
                mCompAddress1 = dt.Rows(0).Item(StringTable.GetString(43390)).ToString.Trim
                mCompAddress2 = dt.Rows(0).Item(StringTable.GetString(43409)).ToString.Trim
                mCompAddress3 = dt.Rows(0).Item(StringTable.GetString(43428)).ToString.Trim
                mCompEmail = dt.Rows(0).Item(StringTable.GetString(43447)).ToString.Trim
                mCompFax = dt.Rows(0).Item(StringTable.GetString(43464)).ToString.Trim
                mCompTel = dt.Rows(0).Item(StringTable.GetString(43485)).ToString.Trim
                mAutoUpdatePath = dt.Rows(0).Item(StringTable.GetString(43518)).ToString.Trim
                mAlertShowTime = CInt(dt.Rows(0).Item(StringTable.GetString(43549)).ToString.Trim)
                ' Removes the suffix only once. A path ending in two copies of it keeps one.
                If mAutoUpdatePath.EndsWith(StringTable.GetString(43578)) Then mAutoUpdatePath = mAutoUpdatePath.Substring(0, mAutoUpdatePath.Length - 1)
            End If
            ' When a newer build is available, Login returns True at this point with mAutoUpdate
            ' set. It skips the machine, version and session checks and BuildXmlReport, so the
            ' port, refresh, logout and licence fields keep their defaults.
            If IsNewVersionAvailable() Then
                ErrorMessage = String.Empty
                StrSql = ""
                StrSql = StrSql & StringTable.GetString(38753)
                StrSql = StrSql & StringTable.GetString(38905)
                StrSql = StrSql & StringTable.GetString(39000)
                dt = GetDataTable(StrSql, UserNm, Pswd, DbName, ErrorMessage)
                If String.Compare(ErrorMessage.Substring(IntConstants.GetInt32(4676), IntConstants.GetInt32(4680)), StringTable.GetString(679), True) <> 0 Then
                    Return False
                End If
                ErrorMessage = String.Empty
                ' Replacing TrialTicks changes the key used by every encrypted property from now
                ' on. An empty result throws on Rows(0) and is reported through the catch block.
                Me.TrialTicks = dt.Rows(0).Item(StringTable.GetString(39046))
                Me.ActivationCode = dt.Rows(0).Item(StringTable.GetString(39055)).ToString.Trim
                Me.ProductKey = dt.Rows(0).Item(StringTable.GetString(39064)).ToString.Trim
                ErrorMessage = String.Empty
                mAutoUpdate = True
                Return True
            End If
            dtIp = New DataTable
            StrSql = ""
            StrSql = StrSql & StringTable.GetString(43581)
            StrSql = StrSql & StringTable.GetString(43644)
            StrSql = StrSql & StringTable.GetString(39530)
            ' dtIp is kept for later: if it has rows the machine must be registered, and every row
            ' also receives the version notice sent further down.
            dtIp = GetDataTable(StrSql, UserNm, Pswd, DbName, ErrorMessage)
            dtUser = New DataTable
            If dtIp.Rows.Count > 0 Then
                StrSql = ""
                StrSql = StrSql & StringTable.GetString(43581)
                StrSql = StrSql & StringTable.GetString(43644)
                StrSql = StrSql & StringTable.GetString(43681)
                StrSql = StrSql & StringTable.GetString(43734)
                StrSql = StrSql & StringTable.GetString(38094)
                StrSql = StrSql & String.Format(StringTable.GetString(43795), SqlText(ComputerName))
                StrSql = StrSql & String.Format(StringTable.GetString(43876), SqlText(UserNm))
                StrSql = StrSql & StringTable.GetString(39530)
                dtUser = GetDataTable(StrSql, UserNm, Pswd, DbName, ErrorMessage)
                ' A matching machine-and-user row supplies the port; without one the login is
                ' refused. When dtIp is empty, this whole check is skipped and the port stays 0.
                If dtUser.Rows.Count > 0 Then
                    mUserPortNo = CInt(dtUser.Rows(0).Item(StringTable.GetString(43945)))
                Else
                    ErrorMessage = StringTable.GetString(43968)
                    Return False
                End If
            End If
            StrSql = ""
            StrSql = StrSql & StringTable.GetString(44021)
            dt = GetDataTable(StrSql, UserNm, Pswd, DbName, ErrorMessage)
            If String.Compare(ErrorMessage.Substring(IntConstants.GetInt32(4736), IntConstants.GetInt32(4740)), StringTable.GetString(679), True) <> 0 Then
                Return False
            End If
            If dt.Rows.Count > 0 Then
                ' The stored version is decrypted before use. If a fixed prefix matches, the
                ' database itself demands an update, and the message shows the version and the
                ' row's second column.
                VersionNo = DecryptString(CStr(dt.Rows(0).Item(0) & ""))
                If VersionNo.Substring(IntConstants.GetInt32(4772), IntConstants.GetInt32(4776)) = StringTable.GetString(36653) Then
                    ErrorMessage = String.Format(StringTable.GetString(44153), VersionNo, dt.Rows(0).Item(1))
                    mVersionUpdate = True
                    Return False
                End If
            Else
                VersionNo = ""
            End If
            ' The versions are compared as strings, character by character, not as numbers. A
            ' client "10" against a stored "9" counts as older, because "1" sorts before "9".
            If mVersionEntryNo.Replace(StringTable.GetString(44174), "") < VersionNo Then
                ErrorMessage = String.Format(StringTable.GetString(44177), VersionNo)
                mVersionUpdate = True
                Return False
            End If
            ' When the client is newer, one login type may not register it. Otherwise two
            ' statements run, the encrypted client version is written, and an ASCII notice is sent
            ' over UDP to each address and port in dtIp.
            If mVersionEntryNo.Replace(StringTable.GetString(44174), "") > VersionNo Then
                If String.Compare(mLoginType.Trim, StringTable.GetString(44256), True) = 0 Then
                    ErrorMessage = StringTable.GetString(44281)
                    Return False
                End If
                StrSql = ""
                StrSql = StrSql & StringTable.GetString(44431)
                ExecuteQuery(StrSql, IntConstants.GetInt32(4840), UserNm, Pswd, DbName, Nothing)
                EncVersion = ""
                EncVersion = EncVersion & EncryptString(mVersionEntryNo.Replace(StringTable.GetString(44174), ""))
                StrSql = ""
                StrSql = StrSql & String.Format(StringTable.GetString(44476), EncVersion)
                ExecuteQuery(StrSql, IntConstants.GetInt32(4844), UserNm, Pswd, DbName, Nothing)
                Message = String.Format(StringTable.GetString(44551), mVersionEntryNo)
                SendBytes = New Byte(IntConstants.GetInt32(4848) - 1) {}
                ' Encoding.ASCII replaces any non-ASCII character of the message with "?".
                SendBytes = Encoding.ASCII.GetBytes(Message)
                For Each IpRow In dtIp.Rows
                    Udp = New UdpClient
                    ' The address and port are read from each row through late-bound property
                    ' access. A malformed address makes IPAddress.Parse throw, which ends Login in
                    ' the catch block.
                    IpAdd = Net.IPAddress.Parse(CStr(CallByName(IpRow, StringTable.GetString(44636), CallType.Get, StringTable.GetString(44645))))
                    Udp.Connect(IpAdd, CInt(CallByName(IpRow, StringTable.GetString(44636), CallType.Get, StringTable.GetString(43945))))
                    Udp.Send(SendBytes, SendBytes.Length)
                Next
            Else
                If mVersionEntryNo.Replace(StringTable.GetString(44174), "") < VersionNo Then
                    ErrorMessage = String.Format(StringTable.GetString(44177), VersionNo)
                    Return False
                End If
            End If
            StrSql = ""
            StrSql = StrSql & StringTable.GetString(44666)
            dt = GetDataTable(StrSql, UserNm, Pswd, DbName, ErrorMessage)
            If String.Compare(ErrorMessage.Substring(IntConstants.GetInt32(4884), IntConstants.GetInt32(4888)), StringTable.GetString(679), True) <> 0 Then
                Return False
            End If
            ' The refresh interval comes from one of two columns depending on the login type. The
            ' branch flag is True only when its column text equals a fixed string exactly. With no
            ' row, constants are used and the flag is False.
            If dt.Rows.Count > 0 Then
                If String.Compare(mLoginType.Trim, StringTable.GetString(40031), True) = 0 Then
                    mAutoRefresh = CInt(dt.Rows(0).Item(StringTable.GetString(44936)))
                Else
                    mAutoRefresh = CInt(dt.Rows(0).Item(StringTable.GetString(44965)))
                End If
                If dt.Rows(0).Item(StringTable.GetString(45002)).ToString = StringTable.GetString(37793) Then
                    mAllowAutoRefInBranch = True
                Else
                    mAllowAutoRefInBranch = False
                End If
                mAutoLogoutTime = CInt(dt.Rows(0).Item(StringTable.GetString(45045)))
            Else
                mAutoLogoutTime = IntConstants.GetInt32(4952)
                If String.Compare(mLoginType.Trim, StringTable.GetString(40031), True) = 0 Then
                    mAutoRefresh = IntConstants.GetInt32(4964)
                Else
                    mAutoRefresh = IntConstants.GetInt32(4968)
                End If
                mAllowAutoRefInBranch = False
            End If
            ErrorMessage = String.Empty
            ' BuildXmlReport fills the licence-form flags, the login serial and the user serial
            ' through ByRef arguments; if it returns False, its ErrorMessage is passed back
            ' unchanged.
            If BuildXmlReport(UserNm, Pswd, DataCompId, mLoginType, ComputerName, IpAddRess, mUserPortNo, ErrorMessage, mShowLicenseForm, mShowAssignUserLicenseForm, mShowBranchUserForm, mLoginSrNo, mUserSrNo) = False Then
                Return False
            End If
            ' Returns the same marker that the query checks compare against, so callers can test
            ' for it the same way.
            ErrorMessage = StringTable.GetString(679)
            Return True
        Catch ex As Exception
            ' Any exception, including a failed conversion or an empty table indexed at Rows(0),
            ' becomes a fixed prefix followed by the exception text.
            ErrorMessage = StringTable.GetString(684) & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False when the path is empty, the folder is missing, the updater refuses, no entries
    ''' exist, no entry matches, or anything throws. Otherwise it returns True only if the matching
    ''' entry's formatted date, read as a number, is greater than ExeDateTime. For example, 1200
    ''' against 1150 gives True, and equal values give False.
    ''' </summary>
    Private Function IsNewVersionAvailable() As Boolean
        Dim AssemblyPath As String
        Dim ExeDate As String
        Dim UpdateAssembly As Assembly
        Dim UpdateMethod As MethodInfo
        Dim Result As Object
        Dim UpdateType As Type
        Dim Updater As Object
        Dim i As Integer
        Dim Entry As Object
        Try
            Dim EntryCount As Integer
            Dim EntryDate As DateTime
            ' The emptiness check runs before the per-login-type replacement, so even that login
            ' type needs a non-empty configured path to reach the update logic.
            If String.IsNullOrEmpty(mAutoUpdatePath.Trim) Then
                Return False
            End If
            If String.Compare(mLoginType.Trim, StringTable.GetString(40031), True) = 0 Then
                mAutoUpdatePath = AppDomain.CurrentDomain.BaseDirectory & StringTable.GetString(45076)
            End If
            If System.IO.Directory.Exists(mAutoUpdatePath) = False Then
                Return False
            End If
            ExeDate = String.Empty
            AssemblyPath = String.Empty
            ' The first assembly file is preferred and the second is the fallback. If neither
            ' exists, AssemblyPath stays empty, LoadFrom throws and the method returns False.
            If System.IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory & StringTable.GetString(45091)) Then
                AssemblyPath = AppDomain.CurrentDomain.BaseDirectory & StringTable.GetString(45091)
            Else
                If System.IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory & StringTable.GetString(45128)) Then
                    AssemblyPath = AppDomain.CurrentDomain.BaseDirectory & StringTable.GetString(45128)
                End If
            End If
            UpdateAssembly = Assembly.LoadFrom(AssemblyPath)
            Updater = UpdateAssembly.CreateInstance(StringTable.GetString(45173))
            UpdateType = Updater.GetType
            UpdateMethod = UpdateType.GetMethod(StringTable.GetString(45196))
            ' The updater instance is created by type name and a method is invoked with one fixed
            ' string argument; only a True result lets the check continue.
            Result = UpdateMethod.Invoke(Updater, New String() {StringTable.GetString(45227)})
            If CBool(Result) = False Then
                Return False
            End If
            UpdateMethod = Nothing
            ' The folder suffix passed to the updater depends on whether the operating system is
            ' 64-bit.
            If Environment.Is64BitOperatingSystem Then
                CallByName(Updater, StringTable.GetString(45272), CallType.Method, mAutoUpdatePath & StringTable.GetString(45287))
            Else
                CallByName(Updater, StringTable.GetString(45272), CallType.Method, mAutoUpdatePath & StringTable.GetString(45324))
            End If
            If CallByName(Updater, StringTable.GetString(45353), CallType.Get) = 0 Then
                Return False
            End If
            ' The count is read again and reduced by one, so the loop covers indexes 0 to count-1.
            ' The first entry whose nested property matches, ignoring case, supplies the date, and
            ' the loop stops there.
            EntryCount = CInt(CallByName(Updater, StringTable.GetString(45353), CallType.Get) - 1)
            For i = 0 To EntryCount
                Entry = CallByName(Updater, StringTable.GetString(45372), CallType.Get, i)
                If String.Compare(CStr(CallByName(CallByName(Entry, StringTable.GetString(45403), CallType.Get), StringTable.GetString(45420), CallType.Get)), StringTable.GetString(45435), True) = 0 Then
                    EntryDate = CDate(CallByName(Entry, StringTable.GetString(45462), CallType.Get))
                    ExeDate = EntryDate.ToString(StringTable.GetString(45487))
                    Exit For
                End If
            Next
            CallByName(Updater, StringTable.GetString(45516), CallType.Method)
            ' If no entry matched, ExeDate is still empty, CLng throws and the catch block returns
            ' False. The comparison is a plain subtraction of the two numbers.
            Return CLng(ExeDate) - CLng(ExeDateTime) > 0
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value fits inside a quoted SQL literal. For example, it's
    ''' becomes it''s, and Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function SqlText(ByVal Value As String) As String
        If Value Is Nothing Then Return Value
        Return Value.Replace("'", "''")
    End Function

    ''' <summary>True when a SQL Server connection to the database opens with the login; otherwise False with the reason in ErrorMessage.</summary>
    Private Function ValidateConnection(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As Boolean
        Try
            ' The connection is closed and disposed as soon as Open succeeds; only the ability to
            ' open it is tested.
            Using connection As New SqlClient.SqlConnection(SqlConnectionString(DataString, LoginId, Password))
                connection.Open()
            End Using
            Return True
        Catch ex As Exception
            ' Unlike Login's catch block, no prefix is added, so the caller receives the driver's
            ' message as it is.
            ErrorMessage = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>The login's version statements; what their number argument selects is not in the source.</summary>
    Private Overloads Function ExecuteQuery(ByVal Query As String, ByVal Kind As Integer, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As Integer
        Throw LogicNotInSource("AP_Login.ExecuteQuery")
    End Function

    ''' <summary>Reads the user's licence and session settings into the ByRef flags; not in the source.</summary>
    Private Function BuildXmlReport(ByVal LoginId As String, ByVal Password As String, ByVal DataCompId As String, ByVal LoginType As String, ByVal ComputerName As String, ByVal IpAddress As String, ByVal UserPortNo As Integer, ByRef ErrorMessage As String, ByRef ShowLicenseForm As Boolean, ByRef ShowAssignUserLicenseForm As Boolean, ByRef ShowBranchUserForm As Boolean, ByRef LoginSrNo As Integer, ByRef UserSrNo As String) As Boolean
        Throw LogicNotInSource("AP_Login.BuildXmlReport")
    End Function

End Class
