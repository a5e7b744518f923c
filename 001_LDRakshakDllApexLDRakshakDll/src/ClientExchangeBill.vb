' Imports records through the inherited import step, then builds a SQL query from looked-up text
' fragments and returns its rows as a DataTable, with a status text left in a public field.
' ClientBill first stores the credentials, connection string, output directory and date on the
' instance. It then calls TryImportRecords and picks one of two query texts based on
' NCashOrFutures. The query embeds the formatted transaction date and the quote-doubled exchange
' and client codes. SqlConnectionClass.FillDataTable runs it with the stored credentials. Callers
' read ClientExchBillErrorMessage after the call, since every path through ClientBill writes it.
Imports LDRakshakDll.Apex.LDRakshak.Dll.Functions
Public NotInheritable Class ClientExchangeBill
    Inherits ApexClass
    ''' <summary>
    ''' Kept on the instance and set at the start of each ClientBill call, so FillDataTable later
    ''' receives the same credentials that were used for the import.
    ''' </summary>
    Dim LoginId, Password As String
    Dim ConnectionString As String
    Dim TransactionDate As Date
    Dim LocalDirectory As String
    ''' <summary>
    ''' Status text for the latest ClientBill call. Each path overwrites it: the import failure
    ''' text, the lookup 679 text, the fill's message, or the lookup 684 text plus an exception
    ''' message.
    ''' </summary>
    Public ClientExchBillErrorMessage As String = String.Empty
    ''' <summary>
    ''' Returns an empty table on import failure or on any exception; otherwise returns whatever
    ''' FillDataTable returns. CalledFrom, BranchCode and ComputerName are used only by the import
    ''' call. ClientCode and ExchangeCode are used only inside the query text.
    ''' </summary>
    Public Function ClientBill(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ClientCode As String, ByVal ExchangeCode As String, ByVal NCashOrFutures As Integer, ByVal ComputerName As String) As DataTable
        Dim ClientBillGrid As New DataTable
        Dim SqlString As String = String.Empty
        Me.LoginId = LoginId
        Me.Password = Password
        ' The connection string is derived from DataString here, but the import call below still
        ' receives the raw DataString rather than this value.
        Me.ConnectionString = GetConnectionString(DataString)
        Me.LocalDirectory = LocalOutPutDirectory
        Me.TransactionDate = TransactionDate
        ' When TryImportRecords returns False, no query runs. The method hands back an empty table,
        ' and the message is whatever the import left in ErrorMessage.
        If Not TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalDirectory, CalledFrom, BranchCode, ComputerName) Then
            ClientExchBillErrorMessage = Me.ErrorMessage
            Return ClientBillGrid
        Else
            ' This is set before the query runs, so it survives as the final status unless the
            ' fill reports a different message or an exception replaces it.
            ClientExchBillErrorMessage = LanguageLookupList(LanguageCodeLookup.Message, 679)
        End If
        Try
            ' Only the exact value 1 selects the first query; 0, 2 or any other value all take the
            ' Else branch.
            If NCashOrFutures = 1 Then
                ' Each branch starts from a fresh string and appends fragments in a fixed order.
                ' Their concatenation is the statement text, so reordering, dropping or repeating
                ' a line changes the SQL that runs.
                SqlString = ""
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 47574)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 47691)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 47774)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 47861)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48017)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48084)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48211)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48211)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48308)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48444)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48738)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48870)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48933)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 49022)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 49133)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 49242)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 49242)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 49319)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 49581)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 49672)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 49783)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 49900)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 50062)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 50181)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 50280)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 47691)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 47774)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 50397)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48017)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 50555)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 50626)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48211)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48211)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48308)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 50743)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 51029)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 48870)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 51156)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 51245)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 51354)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 49242)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 49242)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 51461)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 51715)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 51802)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 51897)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 51984)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 52111)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 52247)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 52344)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 52474)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 52626)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 52753)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 52885)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 53021)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 53153)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 53276)
                ' Inserts the transaction date between two fragments, using the format text from
                ' lookup 152. All four date insertions in this method use that same format, so the
                ' date text is identical in every clause.
                SqlString &= LanguageLookupList(LanguageCodeLookup.SQLView, 53403) & TransactionDate.ToString(LanguageLookupList(LanguageCodeLookup.Format, 152)) & LanguageLookupList(LanguageCodeLookup.SQLView, 53516)
                ' Replace doubles each apostrophe in the code before it is placed between the
                ' fragments, so a code of A'B is written into the text as A''B. Fragment 593
                ' follows each code value here and in the other code insertions.
                SqlString &= LanguageLookupList(LanguageCodeLookup.SQLView, 53549) & Replace(ExchangeCode, "'", "''") & LanguageLookupList(LanguageCodeLookup.SQLView, 593)
                SqlString &= LanguageLookupList(LanguageCodeLookup.SQLView, 53632) & Replace(ClientCode, "'", "''") & LanguageLookupList(LanguageCodeLookup.SQLView, 593)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 53719)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 53804)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 53891)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 53980)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 54067)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 54156)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 54199)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 54274)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 54343)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 54420)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 54552)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 54631)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 54712)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 54791)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 54856)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 55002)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 55071)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 55144)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 55253)
                ' Second place in the first query where the same date and codes are inserted. The
                ' date, exchange code and client code each appear twice in this branch.
                SqlString &= LanguageLookupList(LanguageCodeLookup.SQLView, 55364) & TransactionDate.ToString(LanguageLookupList(LanguageCodeLookup.Format, 152)) & LanguageLookupList(LanguageCodeLookup.SQLView, 53516)
                SqlString &= LanguageLookupList(LanguageCodeLookup.SQLView, 55421) & Replace(ExchangeCode, "'", "''") & LanguageLookupList(LanguageCodeLookup.SQLView, 593)
                SqlString &= LanguageLookupList(LanguageCodeLookup.SQLView, 55522) & Replace(ClientCode, "'", "''") & LanguageLookupList(LanguageCodeLookup.SQLView, 593)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 55627)
            Else
                ' Query used for every NCashOrFutures value other than 1. It has its own
                ' fragments, but it repeats fragment 55144 and the same date/exchange/client
                ' insertion pattern used in the first branch.
                SqlString = ""
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 55730)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 55918)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 56150)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 56336)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 56447)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 56548)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 56772)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 56867)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 57121)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 57212)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 57384)
                SqlString = SqlString & LanguageLookupList(LanguageCodeLookup.SQLView, 57622) & TransactionDate.ToString(LanguageLookupList(LanguageCodeLookup.Format, 152)) & LanguageLookupList(LanguageCodeLookup.SQLView, 57727) & Replace(ExchangeCode, "'", "''") & LanguageLookupList(LanguageCodeLookup.SQLView, 57810)
                SqlString &= LanguageLookupList(LanguageCodeLookup.SQLView, 57815) & Replace(ClientCode, "'", "''") & LanguageLookupList(LanguageCodeLookup.SQLView, 593)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 57902)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 58080)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 58123)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 58313)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 58440)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 55144)
                ' Second date insertion in this branch, closed by fragment 58782 instead of 53516.
                SqlString &= LanguageLookupList(LanguageCodeLookup.SQLView, 58650) & TransactionDate.ToString(LanguageLookupList(LanguageCodeLookup.Format, 152)) & LanguageLookupList(LanguageCodeLookup.SQLView, 58782)
                SqlString &= LanguageLookupList(LanguageCodeLookup.SQLView, 58823) & Replace(ExchangeCode, "'", "''") & LanguageLookupList(LanguageCodeLookup.SQLView, 57810)
                SqlString &= LanguageLookupList(LanguageCodeLookup.SQLView, 58920) & Replace(ClientCode, "'", "''") & LanguageLookupList(LanguageCodeLookup.SQLView, 593)
                SqlString += LanguageLookupList(LanguageCodeLookup.SQLView, 59029)
            End If
            ' A local variable that receives the fill's message by reference. It hides the
            ' inherited ErrorMessage read earlier, so the import's message is not affected.
            Dim ErrorMessage As String = String.Empty
            ' Passes the instance plus the stored login, password and the connection string
            ' derived from DataString, all set at the top of this method.
            ClientBillGrid = SqlConnectionClass.FillDataTable(Me, SqlString, Me.LoginId, Me.Password, Me.ConnectionString, ErrorMessage)
            ' Only spaces are removed, and only from the fill's message before it is compared with
            ' the lookup 679 text. When they match, the status set before the query stays;
            ' otherwise the fill's message replaces it.
            If ErrorMessage.Replace(" ", "") <> LanguageLookupList(LanguageCodeLookup.Message, 679) Then
                ClientExchBillErrorMessage = ErrorMessage
            End If
            ' Returned even when the fill reported a message, so a caller needs to check
            ' ClientExchBillErrorMessage as well as the row count.
            Return ClientBillGrid
        Catch ex As Exception
            ' Covers failures both while building the query text and while running it. The status
            ' becomes the lookup 684 text followed directly by the exception message.
            ClientExchBillErrorMessage = LanguageLookupList(LanguageCodeLookup.Message, 684) + ex.Message
            ' Returns a new empty table rather than ClientBillGrid, so no partially filled result
            ' reaches the caller.
            Return New DataTable
        End Try
    End Function
End Class
