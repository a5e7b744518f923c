Imports System.Data
''' <summary>
''' Builds and runs one SQL query that returns option MTM rows for a single transaction date, as a
''' DataTable. The fields hold the caller's credentials and settings, which the report method copies
''' in before the import check and query run. The import check must succeed before any SQL is built.
''' The query text is filtered by the date, the server name and either the whole exchange or one
''' exchange code. On any failure the method returns Nothing and leaves the reason in
''' OptionMTMError, so callers should test for Nothing and then read that field.
''' </summary>
Public NotInheritable Class OptionMTM
    Inherits ApexClass
    ''' <summary>
    ''' Set on each return inside the method: cleared to an empty string on success, or given the
    ''' import message, the query error text or the exception message prefixed with "Option MTM
    ''' Error- ".
    ''' </summary>
    Public OptionMTMError As String
    Dim DT As New DataTable
    Dim LoginId, Password, DataString As String
    Dim TransactionDate As DateTime
    Dim OutputDirectory As String
    Dim ExchangeCode As String
    Dim EntireExchange As Boolean
    ''' <summary>
    ''' Lines before the Try block are not guarded, so an exception there, such as a Nothing
    ''' DataString on the Split, reaches the caller instead of being stored in OptionMTMError.
    ''' </summary>
    Public Function OptionMTMReport(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As DateTime, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal EntireExchange As Boolean, ByVal ExchangeCode As String, ByVal ComputerName As String) As DataTable
        Me.LoginId = LoginId
        Me.Password = Password
        ' Only the text before the first Chr(174) is decrypted; a string without that character is
        ' decrypted whole.
        Me.DataString = Decrypt(DataString.Split(Chr(174))(0))
        Me.OutputDirectory = LocalOutPutDirectory
        Me.TransactionDate = TransactionDate
        Me.EntireExchange = EntireExchange
        Me.ExchangeCode = ExchangeCode
        ' Receives the DataString argument as passed in, not the decrypted Me.DataString.
        If Not TryImportRecords(Me.LoginId, Me.Password, DataString, Me.OutputDirectory, CalledFrom, BranchCode, ComputerName) Then
            OptionMTMError = Me.ErrorMessage
            Return Nothing
        End If
        Dim ServerName As String = String.Empty
        ServerName = Replace(ServerAddress, "Specific", "Specific")
        Try
            Dim sSQL1 As String = ""
            Dim sSQL As String = ""
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            ' The date goes into the SQL text as a formatted string, so the format pattern decides
            ' how the date comparison is written.
            sSQL = sSQL & "Specific" & Me.TransactionDate.ToString("Specific") & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific" & ServerName
            ' Chooses the exchange filter: the whole exchange uses ClientId with "In Group"
            ' replaced by "IN", and otherwise only the given ExchangeCode is used.
            If EntireExchange Then
                sSQL = sSQL & "AssetCode" & Replace(ClientId, "In Group", "IN")
            Else
                ' Doubling single quotes keeps the code inside the literal, so O'X becomes
                ' IN('O''X').
                sSQL = sSQL & "IN('" & Replace(ExchangeCode, "'", "''") & "')"
            End If
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific"
            sSQL = sSQL & "Specific" & SessionId & "Specific"
            DT = New DataTable
            Dim ErrorDescription As String = String.Empty
            ' ExecuteQuery gets the decrypted DataString together with the stored login, and
            ' ErrorDescription is read afterwards for any failure text it may contain.
            DT = ExecuteQuery(sSQL, Me.LoginId, Me.Password, Me.DataString, ErrorDescription)
            ' Mid of the first character gives "" only for empty text, so any non-empty
            ' description counts as a failure even if a table came back.
            If Mid(ErrorDescription, 1, 1) <> "" Then
                OptionMTMError = ErrorDescription
                Return Nothing
            End If
            ' Clearing the field stops an error from an earlier call on the same instance from
            ' being read after this success.
            OptionMTMError = ""
            Return DT
        Catch ex As Exception
            OptionMTMError = "Option MTM Error- " & ex.Message
            Return Nothing
        End Try
    End Function
End Class
