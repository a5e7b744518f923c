''' <summary>
''' Builds a transaction register as a DataTable for one date by importing records first and then
''' running a query assembled from numbered strings. TransactionRegisterReport is the only entry
''' point: it copies its inputs onto the instance, calls TryImportRecords, and then appends the
''' query fragments. Some fragments depend on the StrikePriceMarket and T2TScripTrade flags and on
''' the inherited ClientId, AccessToken and ServerAddress values. It hands the query to
''' CreatingDataTableForSQLString. On any failure it returns Nothing and leaves the reason in
''' TransactionRegisterErrorMessage, so callers must read that field whenever the result is Nothing.
''' </summary>
Public NotInheritable Class TransactionRegister
    Inherits ApexClass
#Region "Variable Declaration"
#Enable Warning BC42309 ' XML comment tag 'param' does not have a matching parameter tag on the associated language element
    ''' <summary>
    ''' Holds the outcome text of the last report call. Callers should check it whenever
    ''' TransactionRegisterReport returns Nothing.
    ''' </summary>
    Public TransactionRegisterErrorMessage As String = String.Empty
#Enable Warning BC42309 ' XML comment tag 'param' does not have a matching parameter tag on the associated language element

#Enable Warning BC42309 ' XML comment tag 'param' does not have a matching parameter tag on the associated language element
    ''' <summary>
    ''' Copies of the last call's credentials, kept on the instance because the instance itself is
    ''' passed as Me to ApexReportsForm and CreatingDataTableForSQLString.
    ''' </summary>
    Private LoginId As String, Password As String
#Enable Warning BC42309 ' XML comment tag 'param' does not have a matching parameter tag on the associated language element
    Private LocalOutPutDirectory As String, DataString As String, TransactionDateTime As Date
#End Region
#Enable Warning BC42309 ' XML comment tag 'param' does not have a matching parameter tag on the associated language element

#Enable Warning BC42309 ' XML comment tag 'param' does not have a matching parameter tag on the associated language element
    ''' <summary>
    ''' Returns the filled table on success and Nothing on any failure. The two Boolean flags only
    ''' change which query fragments are appended.
    ''' </summary>
    Public Function TransactionRegisterReport(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String, ByVal T2TScripTrade As Boolean, ByVal StrikePriceMarket As Boolean) As DataTable
        Dim ResultDataTable As New DataTable, SQLString As String = String.Empty
        TransactionRegisterErrorMessage = GetErrorStringFromLanguageConstantsClass(679)
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            ' Keeps only the third pipe-separated field, so "a|b|c|d" stores "c". Input with fewer
            ' than three fields throws here, and the Catch turns that into a Nothing result.
            ' TryImportRecords still receives the full, unsplit DataString parameter.
            Me.DataString = DataString.Split(GetLanguageTypeCharArray(PipeConstant))(2)
            Me.LocalOutPutDirectory = LocalOutPutDirectory
            Me.TransactionDateTime = TransactionDate
            If Not TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) Then
                ' If the import fails, no query is run, and the message is replaced by whatever
                ' ApexReportsForm returns for this instance.
                TransactionRegisterErrorMessage = ApexReportsForm(Me)
                Return Nothing
            End If

            SQLString = ""
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1228015)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1228136)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1012151)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1228276)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1228399)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1228516)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1012722)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1228639)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1012825)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1012950)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1013205)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1228764)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1013612)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1013709)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1013993)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1014036)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1014105)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1014315)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1014420)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1014541)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1014666)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1014771)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1229066)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1015034)
            ' Both branches append the same two fragments (1229310, 1229413). They differ only in
            ' the last two fragments they add.
            If StrikePriceMarket Then
                SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1229310)
                SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1229413)
                SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1229621)
                SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1229955)
            Else
                SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1229310)
                SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1229413)
                SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1230147)
                SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1230413)
            End If
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1230532)
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1230704)
            ' The ClientId clause is added only when ClientId is non-empty. Before it is appended,
            ' every occurrence of the key 74840 string is swapped for the key 806646 string.
            If ClientId <> "" Then
                SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(956462) & ClientId.Replace(GetErrorStringFromLanguageConstantsClass(74840), GetErrorStringFromLanguageConstantsClass(806646))
            End If

            ' AccessToken is appended unconditionally after a substitution, unlike ClientId and
            ' ServerAddress, which are guarded by emptiness checks.
            SQLString = SQLString & AccessToken.Replace(GetErrorStringFromLanguageConstantsClass(28521), GetErrorStringFromLanguageConstantsClass(1230862))
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1017110)
            ' The transaction date goes into the query as text, formatted with the pattern from
            ' key 152 and enclosed by fragments 1017209 and 773829.
            SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1017209) & Me.TransactionDateTime.ToString(GetErrorStringFromLanguageConstantsClass(152)) & GetErrorStringFromLanguageConstantsClass(773829)
            If ServerAddress <> "" Then
                SQLString = SQLString & ServerAddress.Replace(GetErrorStringFromLanguageConstantsClass(942), GetErrorStringFromLanguageConstantsClass(967))
            End If
            ' The T2T fragment is always the last piece, so it follows the ServerAddress part
            ' whenever both are present.
            If T2TScripTrade Then SQLString = SQLString & GetErrorStringFromLanguageConstantsClass(1230921)

            '// Execute Query And Return The Result In Data Table Form
            Dim ErrorMessage As String = String.Empty
            ' Runs the query with the stored credentials and the third pipe field. Any problem
            ' comes back through ErrorMessage rather than as an exception.
            ResultDataTable = CreatingDataTableForSQLString(Me, SQLString, Me.LoginId, Me.Password, Me.DataString, ErrorMessage)
            ' Success is judged by the first character of ErrorMessage alone. Any other leading
            ' character is treated as failure, and the full text becomes the error message.
            If Mid(ErrorMessage, 1, 1) <> GetErrorStringFromLanguageConstantsClass(679) Then
                Me.TransactionRegisterErrorMessage = ErrorMessage
                Return Nothing
            End If

        Catch ex As Exception
            Me.TransactionRegisterErrorMessage = ex.ToString
            Return Nothing
        End Try
        ' Reached only when the import and the query both succeeded.
        Return ResultDataTable
    End Function
#Enable Warning BC42309 ' XML comment tag 'param' does not have a matching parameter tag on the associated language element

End Class
