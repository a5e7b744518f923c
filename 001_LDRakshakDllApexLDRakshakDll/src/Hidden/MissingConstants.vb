' STAND-IN. Constants, settings and lookups the jobs read by name whose values are not part of the
' source (no file declares them and no caller shows their text). Every property and function throws
' NotSupportedException: the hidden table is not part of the source. Nothing is decoded and no
' text stands in their place.

Friend Module MissingConstants

    ''' <summary>
    ''' Builds the exception for one member and returns it without throwing it. Each member below
    ''' writes Throw Missing(...) itself, so the throw happens inside that member and its stack
    ''' trace starts there. Because the getter ends in Throw, it needs no Return statement.
    ''' </summary>
    Private Function Missing(ByVal member As String) As NotSupportedException
        ' The result is typed NotSupportedException, and the member's own name is the only
        ' argument. Each call below passes the name of the member it sits in, which is how
        ' NotInSource is told which one was read.
        Return Support.HiddenTable.NotInSource(member)
    End Function

    ''' <summary>The date format ClsCashIntraDay writes the trade date in.</summary>
    Friend ReadOnly Property DateFormat As String
        Get
            ' Every read of DateFormat ends in the exception. A caller that formats the trade date
            ' with it stops at this read, before any date text exists.
            Throw Missing("DateFormat")
        End Get
    End Property

    ''' <summary>The address of the limit-history web service.</summary>
    Friend Function GetOmniSysWebServiceUrl() As String
        ' This is a function rather than a property, so each call runs the body again. Nothing is
        ' cached between calls, and every call throws before an address reaches the caller.
        Throw Missing("GetOmniSysWebServiceUrl")
    End Function

    ''' <summary>The prefix of ClsCombIntraDay's failure message.</summary>
    Friend ReadOnly Property intCRCNotification As String
        Get
            ' The throw replaces the message it would prefix. If this read sits inside a caller's
            ' Catch block, this exception leaves that block in place of the failure message being
            ' built there.
            Throw Missing("intCRCNotification")
        End Get
    End Property

    ''' <summary>The text a query returns when it ended normally.</summary>
    Friend ReadOnly Property ApexNormalEndMessage As String
        Get
            ' Any comparison of a query's result against this text raises the exception instead of
            ' giving True or False. That holds even when the query itself ended normally.
            Throw Missing("ApexNormalEndMessage")
        End Get
    End Property

    ''' <summary>The code ClsCombIntraDay's worker puts before an exception.</summary>
    Friend ReadOnly Property intAPS As String
        Get
            ' A worker that joins this code to an exception's text fails at this read. It never
            ' reaches the exception's own message.
            Throw Missing("intAPS")
        End Get
    End Property

    ''' <summary>The text ClsCombIntraDay's worker puts before an exception.</summary>
    Friend ReadOnly Property gstrEXCEPTION_OCCURED As String
        Get
            ' This is read together with intAPS when the worker reports an exception. Whichever of
            ' the two is read first is the one that throws.
            Throw Missing("gstrEXCEPTION_OCCURED")
        End Get
    End Property

    ''' <summary>ClsStackReport's success status.</summary>
    Friend ReadOnly Property constDBSuccess As String
        Get
            ' A success status read from here throws as well. The success path of ClsStackReport
            ' ends in an exception just as its error paths do.
            Throw Missing("constDBSuccess")
        End Get
    End Property

    ''' <summary>ClsStackReport's database-error status.</summary>
    Friend ReadOnly Property constDBError As String
        Get
            ' This throws on read like constDBSuccess. A caller cannot choose between the statuses
            ' by comparing against these values.
            Throw Missing("constDBError")
        End Get
    End Property

    ''' <summary>ClsStackReport's exception status.</summary>
    Friend ReadOnly Property constDBException As String
        Get
            ' This is the last of the three ClsStackReport statuses, and it throws in the same
            ' way. No status text is ever produced from this module.
            Throw Missing("constDBException")
        End Get
    End Property

    ''' <summary>The message IllequidScripTransactions gives when the login check fails.</summary>
    Friend ReadOnly Property ReportErrorMessageDefault As String
        Get
            ' When the login check fails, this read throws before the message is handed back. The
            ' caller then raises NotSupportedException in place of a failed-login message.
            Throw Missing("ReportErrorMessageDefault")
        End Get
    End Property

    ''' <summary>The exchange list IllequidScripTransactions puts in its IN clause for the entire exchange.</summary>
    Friend ReadOnly Property ExchangeString As String
        Get
            ' The IN clause for the entire exchange cannot be built. The read throws before any
            ' exchange list is put into the query text.
            Throw Missing("ExchangeString")
        End Get
    End Property

    ' The field positions ClsMangementDashbord reads its '>'-delimited renewal request by.

    Friend ReadOnly Property mangOpsId As Integer
        Get
            ' This is used as an index into the request's '>'-separated fields. The getter throws
            ' before any index exists, so this read cannot select a field.
            Throw Missing("mangOpsId")
        End Get
    End Property

    ''' <summary>
    ''' This is the application field's position in the renewal request, read the same way as
    ''' mangOpsId. It throws on every read.
    ''' </summary>
    Friend ReadOnly Property AppId As Integer
        Get
            Throw Missing("AppId")
        End Get
    End Property

    ''' <summary>
    ''' This is the renewal field's position. A caller that reads several positions in a row stops
    ''' at the first one it reads.
    ''' </summary>
    Friend ReadOnly Property RenewalId As Integer
        Get
            Throw Missing("RenewalId")
        End Get
    End Property

    ''' <summary>
    ''' This is read by position like AppId, and it is a separate property. It throws independently
    ''' of AppId.
    ''' </summary>
    Friend ReadOnly Property ApplicationId As Integer
        Get
            Throw Missing("ApplicationId")
        End Get
    End Property

    ''' <summary>
    ''' This is the environment-type field's position. It throws on every read, so no environment
    ''' type is taken from the request through it.
    ''' </summary>
    Friend ReadOnly Property EnvironmentType As Integer
        Get
            Throw Missing("EnvironmentType")
        End Get
    End Property

    ''' <summary>
    ''' This is the customer field's position. The exception comes before any bounds check a caller
    ''' might make on the split fields.
    ''' </summary>
    Friend ReadOnly Property CustomerId As Integer
        Get
            Throw Missing("CustomerId")
        End Get
    End Property

    ''' <summary>
    ''' This is the environment field's position, the last of the seven. Like the others, it yields
    ''' no Integer at all, not even 0.
    ''' </summary>
    Friend ReadOnly Property EnvironmentId As Integer
        Get
            Throw Missing("EnvironmentId")
        End Get
    End Property

    ''' <summary>The stored procedure clsClientFollowup runs.</summary>
    Friend ReadOnly Property PropClientFollowup As String
        Get
            ' A caller that puts this name into a command's text throws before the command has a
            ' procedure to run.
            Throw Missing("PropClientFollowup")
        End Get
    End Property

    ''' <summary>The code text with the named code block appended (ClientLedgerPosition).</summary>
    Friend Function GetFullCode(ByVal Code As String, ByVal BlockName As String) As String
        ' The body throws before looking at either argument. Empty, Nothing or unmatched values
        ' for Code and BlockName all give the same exception.
        Throw Missing("GetFullCode")
    End Function

    ''' <summary>The date format clsPureDebit writes its day bounds in.</summary>
    Friend ReadOnly Property DateTimeFormat As String
        Get
            ' clsPureDebit formats both day bounds with this. The first bound it formats already
            ' throws, so neither bound is written.
            Throw Missing("DateTimeFormat")
        End Get
    End Property

    ''' <summary>The key clsPureDebit decrypts its data string with.</summary>
    Friend ReadOnly Property ApplicationSpecificSymmetricKey As String
        Get
            ' The key is never returned. The decrypt call that takes it is not reached, because
            ' this read throws first.
            Throw Missing("ApplicationSpecificSymmetricKey")
        End Get
    End Property

    ''' <summary>The balance table ClsClientPureRiskNonTrade queries (its TableName).</summary>
    Friend ReadOnly Property ClientBalanceDataNSETOD_ As DataTable
        Get
            ' The declared type is DataTable, and the caller reads its TableName. The getter
            ' throws before any table exists, so no TableName is read from here.
            Throw Missing("ClientBalanceDataNSETOD_")
        End Get
    End Property

    ' The column suffixes and the success code of ClsScripClientCircuitInformation.

    Friend ReadOnly Property ClientId_Suffix As String
        Get
            ' This is the first of the column suffixes. Any column name built by appending it
            ' throws at this read, before a column is looked up.
            Throw Missing("ClientId_Suffix")
        End Get
    End Property

    ''' <summary>
    ''' This throws like ClientId_Suffix. A caller that builds its column names one after another
    ''' stops at whichever suffix it reads first.
    ''' </summary>
    Friend ReadOnly Property ClientCode_Suffix As String
        Get
            Throw Missing("ClientCode_Suffix")
        End Get
    End Property

    ''' <summary>
    ''' This is the client-name column suffix. It throws on read, so no column named with it is ever
    ''' formed.
    ''' </summary>
    Friend ReadOnly Property ClientName_Suffix As String
        Get
            Throw Missing("ClientName_Suffix")
        End Get
    End Property

    ''' <summary>
    ''' This suffix throws on read in the same way, whatever column it would be joined to.
    ''' </summary>
    Friend ReadOnly Property Investor_MtoM_Suffix As String
        Get
            Throw Missing("Investor_MtoM_Suffix")
        End Get
    End Property

    ''' <summary>
    ''' This is the first of the five ClientWiseSpan suffixes, one per segment. Each of the five
    ''' throws separately when read.
    ''' </summary>
    Friend ReadOnly Property ClientWiseSpanNSEC_Suffix As String
        Get
            Throw Missing("ClientWiseSpanNSEC_Suffix")
        End Get
    End Property

    ''' <summary>
    ''' This throws like the NSEC suffix. Reading one segment's suffix does not affect the others.
    ''' </summary>
    Friend ReadOnly Property ClientWiseSpanNSEF_Suffix As String
        Get
            Throw Missing("ClientWiseSpanNSEF_Suffix")
        End Get
    End Property

    ''' <summary>
    ''' This is the CALTATRA suffix. It throws on read like the other segment suffixes.
    ''' </summary>
    Friend ReadOnly Property ClientWiseSpanCALTATRA_Suffix As String
        Get
            Throw Missing("ClientWiseSpanCALTATRA_Suffix")
        End Get
    End Property

    ''' <summary>
    ''' This is the NCDX suffix. It throws on read like the other segment suffixes.
    ''' </summary>
    Friend ReadOnly Property ClientWiseSpanNCDX_Suffix As String
        Get
            Throw Missing("ClientWiseSpanNCDX_Suffix")
        End Get
    End Property

    ''' <summary>
    ''' This is the MCXC suffix and the last of the segment suffixes. It throws on read.
    ''' </summary>
    Friend ReadOnly Property ClientWiseSpanMCXC_Suffix As String
        Get
            Throw Missing("ClientWiseSpanMCXC_Suffix")
        End Get
    End Property

    ''' <summary>
    ''' This is the success code named in the group comment above. A caller that compares a result
    ''' with SOK throws here instead of deciding between success and failure.
    ''' </summary>
    Friend ReadOnly Property SOK As String
        Get
            Throw Missing("SOK")
        End Get
    End Property

    ''' <summary>The success text RKTerminalSummary looks for.</summary>
    Friend ReadOnly Property UserSuccess As String
        Get
            ' RKTerminalSummary cannot match a result against this text. The read throws before
            ' the comparison takes place.
            Throw Missing("UserSuccess")
        End Get
    End Property

    ''' <summary>The NNF client-code prefix RKTerminalSummary filters on.</summary>
    Friend ReadOnly Property c_NNFClientCode As String
        Get
            ' A filter built on this prefix never gets its text. The read throws before any client
            ' code is compared with the prefix.
            Throw Missing("c_NNFClientCode")
        End Get
    End Property

    ''' <summary>The message clsModifiedTrade gives when the login check fails.</summary>
    Friend ReadOnly Property DBConMsg As String
        Get
            ' This is read only on the failed-login path described above. That path ends in this
            ' exception instead of the message.
            Throw Missing("DBConMsg")
        End Get
    End Property

    ''' <summary>The text TransactionObligation puts before an exception's message.</summary>
    Friend ReadOnly Property ERR_MSG_APPL_ERROR As String
        Get
            ' The exception's own message would follow this text. Since this read throws first,
            ' the original exception's message is not part of what leaves the caller.
            Throw Missing("ERR_MSG_APPL_ERROR")
        End Get
    End Property

    ''' <summary>The message clsMarginShortfall gives when there is no session.</summary>
    Friend ReadOnly Property ExchangeCodeErrorMessage As String
        Get
            ' This is the no-session message. A caller raises NotSupportedException here in place
            ' of reporting that there is no session.
            Throw Missing("ExchangeCodeErrorMessage")
        End Get
    End Property

End Module

''' <summary>The circuit-limit job's result codes and error table; their values are not part of the source.</summary>
Friend NotInheritable Class ErrorCodes
    ''' <summary>
    ''' The private constructor stops code outside the class from creating an instance. All members
    ''' are Shared and are read as ErrorCodes.Name.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' A caller that compares its result code with this value throws at this read. Success cannot
    ''' be recognised through this property.
    ''' </summary>
    Friend Shared ReadOnly Property SUCCESSFUL As String
        Get
            Throw Support.HiddenTable.NotInSource("ErrorCodes.SUCCESSFUL")
        End Get
    End Property

    ''' <summary>
    ''' This is the code for a user check that failed. It throws on read like SUCCESSFUL.
    ''' </summary>
    Friend Shared ReadOnly Property InvalidUser As String
        Get
            Throw Support.HiddenTable.NotInSource("ErrorCodes.InvalidUser")
        End Get
    End Property

    ''' <summary>
    ''' This is the code for a service that is unavailable. It throws on read like the other two
    ''' codes.
    ''' </summary>
    Friend Shared ReadOnly Property SERVICE_UNAVIALABLE As String
        Get
            Throw Support.HiddenTable.NotInSource("ErrorCodes.SERVICE_UNAVIALABLE")
        End Get
    End Property

    ''' <summary>
    ''' This is a function, so each call runs the body again. Every call throws before a DataTable
    ''' is created, which leaves the caller with no error table to add rows to.
    ''' </summary>
    Friend Shared Function GenerateErrorStructure() As DataTable
        Throw Support.HiddenTable.NotInSource("ErrorCodes.GenerateErrorStructure")
    End Function
End Class

''' <summary>Validation messages of the report jobs; their texts are not part of the source.</summary>
Friend NotInheritable Class ValidationResource
    ''' <summary>
    ''' The private constructor stops instances from being created. The class's only member is
    ''' Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' A caller that returns this message when a report finds no rows throws here instead of
    ''' returning it.
    ''' </summary>
    Friend Shared ReadOnly Property DataNotFound_ValidationMessage As String
        Get
            Throw Support.HiddenTable.NotInSource("ValidationResource.DataNotFound_ValidationMessage")
        End Get
    End Property
End Class

''' <summary>The report-type values the jobs compare against; their values are not part of the source.</summary>
Friend NotInheritable Class ConstReportType
    ''' <summary>
    ''' The private constructor stops instances from being created. Detail is read through the class
    ''' name.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Any comparison of a report type with Detail raises the exception. No report-type branch can
    ''' be chosen through this value.
    ''' </summary>
    Friend Shared ReadOnly Property Detail As String
        Get
            Throw Support.HiddenTable.NotInSource("ConstReportType.Detail")
        End Get
    End Property
End Class

''' <summary>The data-string fields and their reader used by MarginCalculator; not part of the source.</summary>
Friend NotInheritable Class NseConstants
    ''' <summary>
    ''' The private constructor stops instances from being created. Both members are Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' This is the folder MarginCalculator reads data files from. Any path built on it throws here,
    ''' before a file name is joined to it.
    ''' </summary>
    Friend Shared ReadOnly Property DataFilesPath As String
        Get
            Throw Support.HiddenTable.NotInSource("NseConstants.DataFilesPath")
        End Get
    End Property

    ''' <summary>
    ''' The body throws before reading either argument. A Nothing or empty DataString and an unknown
    ''' Field give the same exception.
    ''' </summary>
    Friend Shared Function GetValueFromDataString(ByVal DataString As String, ByVal Field As String) As String
        Throw Support.HiddenTable.NotInSource("NseConstants.GetValueFromDataString")
    End Function
End Class

''' <summary>The square-off log job's messages; their texts are not part of the source.</summary>
Friend NotInheritable Class clsModule
    ''' <summary>
    ''' The private constructor stops instances from being created. The five messages are read as
    ''' clsModule.Name.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' This is the message for a back-office failure in generating square-off data. It throws on
    ''' read.
    ''' </summary>
    Friend Shared ReadOnly Property m_BOErrorInSquareOffDataGeneration As String
        Get
            Throw Support.HiddenTable.NotInSource("clsModule.m_BOErrorInSquareOffDataGeneration")
        End Get
    End Property

    ''' <summary>
    ''' A caller that records this text when nothing failed throws even on its normal path.
    ''' </summary>
    Friend Shared ReadOnly Property m_NoExceptionOccured As String
        Get
            Throw Support.HiddenTable.NotInSource("clsModule.m_NoExceptionOccured")
        End Get
    End Property

    ''' <summary>
    ''' This throws on read, like the other clsModule messages.
    ''' </summary>
    Friend Shared ReadOnly Property m_ClsSquareOffLogExpMsg As String
        Get
            Throw Support.HiddenTable.NotInSource("clsModule.m_ClsSquareOffLogExpMsg")
        End Get
    End Property

    ''' <summary>
    ''' m_ExpMsg1 and m_ExpMsg2 are separate properties. Whichever of the two a caller reads first
    ''' raises the exception.
    ''' </summary>
    Friend Shared ReadOnly Property m_ExpMsg1 As String
        Get
            Throw Support.HiddenTable.NotInSource("clsModule.m_ExpMsg1")
        End Get
    End Property

    ''' <summary>
    ''' This throws on read like m_ExpMsg1.
    ''' </summary>
    Friend Shared ReadOnly Property m_ExpMsg2 As String
        Get
            Throw Support.HiddenTable.NotInSource("clsModule.m_ExpMsg2")
        End Get
    End Property
End Class

''' <summary>The tags, texts and response builder of RkDataConnect's XML connection framework; not part of the source.</summary>
Friend NotInheritable Class RKConstants
    ''' <summary>
    ''' The private constructor stops instances from being created. Every tag, text and builder here
    ''' is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' This throws on read. No XML comes back from it, so there is nothing for a caller to parse.
    ''' </summary>
    Friend Shared ReadOnly Property RKGetFieldDataExceptionConnectionXML As String
        Get
            Throw Support.HiddenTable.NotInSource("RKConstants.RKGetFieldDataExceptionConnectionXML")
        End Get
    End Property

    ''' <summary>
    ''' This is the provider tag. A caller that builds connection XML from these tags stops at the
    ''' first tag it reads.
    ''' </summary>
    Friend Shared ReadOnly Property RKConnectionDBProviderTag As String
        Get
            Throw Support.HiddenTable.NotInSource("RKConstants.RKConnectionDBProviderTag")
        End Get
    End Property

    Friend Shared ReadOnly Property RkConnection2Text As String
        Get
            Throw Support.HiddenTable.NotInSource("RKConstants.RkConnection2Text")
        End Get
    End Property

    ''' <summary>
    ''' This is compared against a stored-procedure check. The comparison raises the exception
    ''' instead of giving a result.
    ''' </summary>
    Friend Shared ReadOnly Property RkSPExists As String
        Get
            Throw Support.HiddenTable.NotInSource("RKConstants.RkSPExists")
        End Get
    End Property

    ''' <summary>
    ''' This is the execute tag. It throws on read like the provider tag.
    ''' </summary>
    Friend Shared ReadOnly Property RKConnectionDBExecuteTag As String
        Get
            Throw Support.HiddenTable.NotInSource("RKConstants.RKConnectionDBExecuteTag")
        End Get
    End Property

    Friend Shared ReadOnly Property RkConnectionSQLText As String
        Get
            Throw Support.HiddenTable.NotInSource("RKConstants.RkConnectionSQLText")
        End Get
    End Property

    Friend Shared ReadOnly Property RkSpXml As String
        Get
            Throw Support.HiddenTable.NotInSource("RKConstants.RkSpXml")
        End Get
    End Property

    Friend Shared ReadOnly Property RkConnectionReturnValue As String
        Get
            Throw Support.HiddenTable.NotInSource("RKConstants.RkConnectionReturnValue")
        End Get
    End Property

    Friend Shared ReadOnly Property RkSPRecordCount As String
        Get
            Throw Support.HiddenTable.NotInSource("RKConstants.RkSPRecordCount")
        End Get
    End Property

    ''' <summary>
    ''' RKPass and RKFail each throw on read. A caller cannot mark a result as either passed or
    ''' failed through them.
    ''' </summary>
    Friend Shared ReadOnly Property RKPass As String
        Get
            Throw Support.HiddenTable.NotInSource("RKConstants.RKPass")
        End Get
    End Property

    Friend Shared ReadOnly Property RKFail As String
        Get
            Throw Support.HiddenTable.NotInSource("RKConstants.RKFail")
        End Get
    End Property

    ''' <summary>
    ''' This is the keep-connected tag. Reading it throws, so this tag never appears in the XML.
    ''' </summary>
    Friend Shared ReadOnly Property RKConnectionKeepConnectTag As String
        Get
            Throw Support.HiddenTable.NotInSource("RKConstants.RKConnectionKeepConnectTag")
        End Get
    End Property

    ''' <summary>
    ''' ParamArray accepts any number of arguments, none included. The body ignores them and throws,
    ''' so their count, order and values never change the outcome.
    ''' </summary>
    Friend Shared Function RKCreateTransactionResponse(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("RKConstants.RKCreateTransactionResponse")
    End Function
End Class

''' <summary>The status texts of the short-sales job; not part of the source.</summary>
Friend NotInheritable Class ApexConstants
    ''' <summary>
    ''' The private constructor stops instances from being created. Both status texts are Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The brackets escape the name without changing it, so callers write ApexConstants.DataExists.
    ''' Reading it throws.
    ''' </summary>
    Friend Shared ReadOnly Property [DataExists] As String
        Get
            Throw Support.HiddenTable.NotInSource("ApexConstants.DataExists")
        End Get
    End Property

    ''' <summary>
    ''' Inside ApexConstants an unqualified Exception binds to this property, so code in the class
    ''' must write System.Exception to name the type. From outside, it is read as
    ''' ApexConstants.Exception.
    ''' </summary>
    Friend Shared ReadOnly Property [Exception] As String
        Get
            Throw Support.HiddenTable.NotInSource("ApexConstants.Exception")
        End Get
    End Property
End Class

''' <summary>The table names of the short-sales job; not part of the source.</summary>
Friend NotInheritable Class PhysicalTables
    ''' <summary>
    ''' The private constructor stops instances from being created. The four table names are Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' A query that puts this table name into its text throws here, before the query text is
    ''' complete.
    ''' </summary>
    Friend Shared ReadOnly Property [CompanyAsInOfDate] As String
        Get
            Throw Support.HiddenTable.NotInSource("PhysicalTables.CompanyAsInOfDate")
        End Get
    End Property

    Friend Shared ReadOnly Property [IndexAsOnDate] As String
        Get
            Throw Support.HiddenTable.NotInSource("PhysicalTables.IndexAsOnDate")
        End Get
    End Property

    Friend Shared ReadOnly Property [SectorIndexMapping] As String
        Get
            Throw Support.HiddenTable.NotInSource("PhysicalTables.SectorIndexMapping")
        End Get
    End Property

    ''' <summary>
    ''' This is the circuit-statistics table name. It throws on read like the other three table
    ''' names.
    ''' </summary>
    Friend Shared ReadOnly Property [UpperCircuitDowerCircuitStatistics] As String
        Get
            Throw Support.HiddenTable.NotInSource("PhysicalTables.UpperCircuitDowerCircuitStatistics")
        End Get
    End Property
End Class

''' <summary>The message resources of ClsClientPureRiskNonTrade; not part of the source.</summary>
Friend NotInheritable Class ResourceClassFinacle
    ''' <summary>
    ''' The private constructor stops instances from being created. Its two properties and four
    ''' functions are all Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The connection-failure text throws on read. A caller reports a failed connection by raising
    ''' this exception instead.
    ''' </summary>
    Friend Shared ReadOnly Property DatabaseConnectionFailedMessages As String
        Get
            Throw Support.HiddenTable.NotInSource("ResourceClassFinacle.DatabaseConnectionFailedMessages")
        End Get
    End Property

    Friend Shared ReadOnly Property _ClientPureRiskNonTrade_ As String
        Get
            Throw Support.HiddenTable.NotInSource("ResourceClassFinacle._ClientPureRiskNonTrade_")
        End Get
    End Property

    ''' <summary>
    ''' The ParamArray arguments are ignored. However many values a caller passes, the call throws
    ''' before any message is formatted.
    ''' </summary>
    Friend Shared Function FileSaveFailedMessage(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ResourceClassFinacle.FileSaveFailedMessage")
    End Function

    ''' <summary>
    ''' This takes no arguments, and every call throws. The fetched-data success message is never
    ''' returned.
    ''' </summary>
    Friend Shared Function DatabaseSuccessMessage_DataFetched() As String
        Throw Support.HiddenTable.NotInSource("ResourceClassFinacle.DatabaseSuccessMessage_DataFetched")
    End Function

    ''' <summary>
    ''' This is given a Messages value such as Fetch_Query_Failed_. It throws whatever it is passed.
    ''' </summary>
    Friend Shared Function FuntionFailedMessages(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ResourceClassFinacle.FuntionFailedMessages")
    End Function

    ''' <summary>
    ''' This throws regardless of its arguments, like FuntionFailedMessages.
    ''' </summary>
    Friend Shared Function DatabaseErrorMessages(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ResourceClassFinacle.DatabaseErrorMessages")
    End Function
End Class

''' <summary>The message ids ResourceClassFinacle is asked for.</summary>
Friend Enum Messages
    ''' <summary>
    ''' This is the only member, so its value is 0, the default for an enum's first member. Its
    ''' underlying type is Integer.
    ''' </summary>
    Fetch_Query_Failed_
End Enum

''' <summary>The request fields of clsModifiedTrade; not part of the source.</summary>
Friend NotInheritable Class MasterBseModifiedTradeColunm
    ''' <summary>
    ''' The private constructor stops instances from being created. Every request field name is a
    ''' Shared property.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' This is the first request field. A request built from these names stops at whichever field
    ''' it reads first.
    ''' </summary>
    Friend Shared ReadOnly Property Action_Flag_H As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Action_Flag_H")
        End Get
    End Property

    Friend Shared ReadOnly Property Auth_Status_H As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Auth_Status_H")
        End Get
    End Property

    Friend Shared ReadOnly Property Tran_Id_H As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Tran_Id_H")
        End Get
    End Property

    Friend Shared ReadOnly Property Tran_Id_Type_H As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Tran_Id_Type_H")
        End Get
    End Property

    Friend Shared ReadOnly Property IDTAG As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.IDTAG")
        End Get
    End Property

    Friend Shared ReadOnly Property IDREF As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.IDREF")
        End Get
    End Property

    Friend Shared ReadOnly Property Id_Ref_Type As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Id_Ref_Type")
        End Get
    End Property

    Friend Shared ReadOnly Property Dp_Id As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Dp_Id")
        End Get
    End Property

    Friend Shared ReadOnly Property Dpc_Id As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Dpc_Id")
        End Get
    End Property

    Friend Shared ReadOnly Property Client_Id As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Client_Id")
        End Get
    End Property

    Friend Shared ReadOnly Property Nse_Mem_Id As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Nse_Mem_Id")
        End Get
    End Property

    Friend Shared ReadOnly Property Clientbo_Id As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Clientbo_Id")
        End Get
    End Property

    Friend Shared ReadOnly Property Secb_Id As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Secb_Id")
        End Get
    End Property

    Friend Shared ReadOnly Property Ref_Id As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Ref_Id")
        End Get
    End Property

    Friend Shared ReadOnly Property Dis_Qty As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Dis_Qty")
        End Get
    End Property

    Friend Shared ReadOnly Property Con_Fir_Ref1 As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Con_Fir_Ref1")
        End Get
    End Property

    Friend Shared ReadOnly Property Scheme_Id As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Scheme_Id")
        End Get
    End Property

    Friend Shared ReadOnly Property Pmt_Mode As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Pmt_Mode")
        End Get
    End Property

    Friend Shared ReadOnly Property Pmt_Bankcode As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Pmt_Bankcode")
        End Get
    End Property

    Friend Shared ReadOnly Property Pmt_Drawnon As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Pmt_Drawnon")
        End Get
    End Property

    Friend Shared ReadOnly Property Pmt_Date As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Pmt_Date")
        End Get
    End Property

    Friend Shared ReadOnly Property Pmt_Refno As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Pmt_Refno")
        End Get
    End Property

    ''' <summary>
    ''' Tran_Id_D is a separate property from Tran_Id_H, and each one throws on its own.
    ''' </summary>
    Friend Shared ReadOnly Property Tran_Id_D As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Tran_Id_D")
        End Get
    End Property

    Friend Shared ReadOnly Property Cm_Id_Branch As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Cm_Id_Branch")
        End Get
    End Property

    Friend Shared ReadOnly Property Sys_Id As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Sys_Id")
        End Get
    End Property

    Friend Shared ReadOnly Property Prg_Dt As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Prg_Dt")
        End Get
    End Property

    Friend Shared ReadOnly Property Prg_Id As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Prg_Id")
        End Get
    End Property

    ''' <summary>
    ''' Oth_1 to Oth_6 are six separate properties. Each one throws when read.
    ''' </summary>
    Friend Shared ReadOnly Property Oth_1 As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Oth_1")
        End Get
    End Property

    Friend Shared ReadOnly Property Oth_2 As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Oth_2")
        End Get
    End Property

    Friend Shared ReadOnly Property Oth_3 As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Oth_3")
        End Get
    End Property

    Friend Shared ReadOnly Property Oth_4 As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Oth_4")
        End Get
    End Property

    Friend Shared ReadOnly Property Oth_5 As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Oth_5")
        End Get
    End Property

    Friend Shared ReadOnly Property Oth_6 As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Oth_6")
        End Get
    End Property

    ''' <summary>
    ''' This is the last request field. It throws like the others.
    ''' </summary>
    Friend Shared ReadOnly Property Filler As String
        Get
            Throw Support.HiddenTable.NotInSource("MasterBseModifiedTradeColunm.Filler")
        End Get
    End Property
End Class

''' <summary>The date format clsModifiedTrade writes the trade date in; not part of the source.</summary>
Friend NotInheritable Class Util
    ''' <summary>
    ''' The private constructor stops instances from being created. Its one property is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' A trade date formatted with this string throws at this read, before any date text is
    ''' written.
    ''' </summary>
    Friend Shared ReadOnly Property GetDateFormatString As String
        Get
            Throw Support.HiddenTable.NotInSource("Util.GetDateFormatString")
        End Get
    End Property
End Class

''' <summary>The SQL templates, codes and formats of TransactionObligation; not part of the source.</summary>
Friend NotInheritable Class ReportingCommon
    ''' <summary>
    ''' The private constructor stops instances from being created. Every template and condition
    ''' builder here is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The declared type is DataTable, and every call throws before a table exists. A caller gets
    ''' no table to check for rows.
    ''' </summary>
    Friend Shared Function SqlTableNull(ByVal ParamArray args As Object()) As DataTable
        Throw Support.HiddenTable.NotInSource("ReportingCommon.SqlTableNull")
    End Function

    ''' <summary>
    ''' Each template is a ParamArray function. The values a caller passes for substitution are
    ''' never used, because the body throws first.
    ''' </summary>
    Friend Shared Function BOND_OPTION_CATEGORY_TEMPLATE(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.BOND_OPTION_CATEGORY_TEMPLATE")
    End Function

    Friend Shared Function BSE_EXCHANGE_CODE(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.BSE_EXCHANGE_CODE")
    End Function

    Friend Shared Function GetTransactionUnderlyingPriceQueryString(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.GetTransactionUnderlyingPriceQueryString")
    End Function

    Friend Shared Function BOND_TRADED_TEMPLATE(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.BOND_TRADED_TEMPLATE")
    End Function

    Friend Shared Function FUTURE_TRADED_TEMPLATE(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.FUTURE_TRADED_TEMPLATE")
    End Function

    Friend Shared Function OPTION_TRADED_TEMPLATE(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.OPTION_TRADED_TEMPLATE")
    End Function

    Friend Shared Function PrepareSourceFileSql(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.PrepareSourceFileSql")
    End Function

    Friend Shared Function TRANSACTION_OBLIGATION_TYPE_O(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.TRANSACTION_OBLIGATION_TYPE_O")
    End Function

    Friend Shared Function MainCurrencyFilter(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.MainCurrencyFilter")
    End Function

    ''' <summary>
    ''' The open-positions date condition is never produced. Any query that would add it to its
    ''' WHERE text throws here.
    ''' </summary>
    Friend Shared Function GetDateConditionToRetrieveOpenPositionsRecordsFromTransactionTable(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.GetDateConditionToRetrieveOpenPositionsRecordsFromTransactionTable")
    End Function

    ''' <summary>
    ''' The final-obligation date condition throws in the same way as the open-positions one.
    ''' </summary>
    Friend Shared Function GetDateConditionToRetrieveRecordsForFinalObligation(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.GetDateConditionToRetrieveRecordsForFinalObligation")
    End Function

    Friend Shared Function GetTransactionQueryStringForStrikePrice(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.GetTransactionQueryStringForStrikePrice")
    End Function

    ''' <summary>
    ''' A union added onto the strike-price query cannot be built. This call throws even when
    ''' GetTransactionQueryStringForStrikePrice has not been called first.
    ''' </summary>
    Friend Shared Function AddUnionToTransactionQueryStringForStrikePrice(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.AddUnionToTransactionQueryStringForStrikePrice")
    End Function

    Friend Shared Function DELIVERY_MONTH_NAME_TEMPLATE(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.DELIVERY_MONTH_NAME_TEMPLATE")
    End Function

    ''' <summary>
    ''' The expiry-date format is a function with ParamArray arguments rather than a property. Every
    ''' call throws before any format text exists.
    ''' </summary>
    Friend Shared Function INPUT_FILE_EXPIRY_DATE_FORMAT(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.INPUT_FILE_EXPIRY_DATE_FORMAT")
    End Function

    Friend Shared Function OPTION_CATEGORY_TEMPLATE(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.OPTION_CATEGORY_TEMPLATE")
    End Function

    Friend Shared Function TRANSACTION_OBLIGATION_TYPE_E(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.TRANSACTION_OBLIGATION_TYPE_E")
    End Function

    Friend Shared Function OPTION_EXPIRY_CATEGORY_TEMPLATE(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.OPTION_EXPIRY_CATEGORY_TEMPLATE")
    End Function

    Friend Shared Function INPUT_FILE_OBLIGATION_TYPE_CONFIGURATION(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ReportingCommon.INPUT_FILE_OBLIGATION_TYPE_CONFIGURATION")
    End Function
End Class

''' <summary>The reporting database's connection message; not part of the source.</summary>
Friend NotInheritable Class ReportingDbConnection
    ''' <summary>
    ''' The private constructor stops instances from being created. Its one property is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Reading the connection message throws. A failed connection is reported as this exception
    ''' instead of the message.
    ''' </summary>
    Friend Shared ReadOnly Property ConnectionErrorMsg As String
        Get
            Throw Support.HiddenTable.NotInSource("ReportingDbConnection.ConnectionErrorMsg")
        End Get
    End Property
End Class

''' <summary>The message and column-name table of clsMarginShortfall, read by code; not part of the source.</summary>
Friend NotInheritable Class clsErrorMessages
    ''' <summary>
    ''' The private constructor stops instances from being created. getErrorMessage is Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The body throws before reading Code or args. Any code, known or not, and any number of extra
    ''' arguments give the same exception.
    ''' </summary>
    Friend Shared Function getErrorMessage(ByVal Code As String, ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("clsErrorMessages.getErrorMessage")
    End Function
End Class

''' <summary>The messages of clsBranchwiseObligation; not part of the source.</summary>
Friend NotInheritable Class ErrorMsg
    ''' <summary>
    ''' The private constructor stops instances from being created. Both members are Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    Friend Shared ReadOnly Property LoginFailed As String
        Get
            Throw Support.HiddenTable.NotInSource("ErrorMsg.LoginFailed")
        End Get
    End Property

    ''' <summary>
    ''' The Integer code is accepted but never used. Zero, negative and large codes all raise the
    ''' same exception.
    ''' </summary>
    Friend Shared Function UnExpectedError(ByVal Code As Integer) As String
        Throw Support.HiddenTable.NotInSource("ErrorMsg.UnExpectedError")
    End Function
End Class

''' <summary>The exchange names clsBranchwiseObligation filters on; not part of the source.</summary>
Friend NotInheritable Class gExchangeName
    ''' <summary>
    ''' The private constructor stops instances from being created. BSE is read as
    ''' gExchangeName.BSE.
    ''' </summary>
    Private Sub New()
    End Sub

    Friend Shared ReadOnly Property BSE As String
        Get
            Throw Support.HiddenTable.NotInSource("gExchangeName.BSE")
        End Get
    End Property
End Class

''' <summary>The segment names clsBranchwiseObligation filters on; not part of the source.</summary>
Friend NotInheritable Class gSegmentType
    ''' <summary>
    ''' The private constructor stops instances from being created. Both segment names are Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    Friend Shared ReadOnly Property CASH As String
        Get
            Throw Support.HiddenTable.NotInSource("gSegmentType.CASH")
        End Get
    End Property

    ''' <summary>
    ''' CASH and BC are separate properties. A filter using both stops at whichever one is read
    ''' first.
    ''' </summary>
    Friend Shared ReadOnly Property BC As String
        Get
            Throw Support.HiddenTable.NotInSource("gSegmentType.BC")
        End Get
    End Property
End Class

''' <summary>The library's version text that clsSquareOffLog records with a session; not part of the source.</summary>
Friend Module modLDRakshak
    ''' <summary>
    ''' Because this is a module, callers can write c_LDRakshakVersion without the module name.
    ''' Reading it throws like every other member in this file.
    ''' </summary>
    Friend ReadOnly Property c_LDRakshakVersion As String
        Get
            Throw Support.HiddenTable.NotInSource("modLDRakshak.c_LDRakshakVersion")
        End Get
    End Property
End Module
