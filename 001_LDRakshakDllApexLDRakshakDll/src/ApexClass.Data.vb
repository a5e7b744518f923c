Imports System.Data.SqlClient

Partial Public MustInherit Class ApexClass
    Inherits RkDataConnect

#Region "Data access the jobs share"

    ' Every job hands its query and the caller's login, password and data string to one of the
    ' functions below. They run the query (on SQL Server through SqlClient with the connection
    ' string "Data Source={data string};User ID={login};Password={password}" unless noted), fill a
    ' DataTable and put "" (success) or the failure text in the caller's message variable. The
    ' names differ from job to job; each is kept as its callers spell it.

    Friend Shared Function SqlConnectionString(ByVal DataString As String, ByVal LoginId As String, ByVal Password As String) As String
        Return String.Format("Data Source={0};User ID={1};Password={2}", DataString, LoginId, Password)
    End Function

    Friend Shared Function ExecuteDataTable(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Dim table As New DataTable
        Try
            Using adapter As New SqlDataAdapter(Query, SqlConnectionString(DataString, LoginId, Password))
                adapter.Fill(table)
            End Using
            ErrorMessage = String.Empty
        Catch ex As Exception
            ErrorMessage = ex.Message
        End Try
        Return table
    End Function

    ''' <summary>Runs a statement with the login of the last TryImportRecords.</summary>
    Friend Function ExecuteQuery(ByVal Query As String) As Integer
        Using connection As New SqlConnection(SqlConnectionString(_dbServer, _dbUserName, _telnoFen))
            connection.Open()
            Using command As New SqlCommand(Query, connection)
                Return command.ExecuteNonQuery()
            End Using
        End Using
    End Function

    Friend Shared Function GetDataAdapter(ByVal Query As String, ByVal ConnectionString As String) As SqlDataAdapter
        Return New SqlDataAdapter(Query, ConnectionString)
    End Function

    Friend Shared Function ExecuteQuery(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function GetDataTable(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function ReturnDataTable(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function FillDatatable(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function ExecuteCIDashboardDataTable(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function ExeSqlDs(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function FetchData(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function GetQueryResult(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function fnGetData(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function getTableInfo(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function GetDataTableFromExchangeServer(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function GetLongShortOp(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function DeliverableQuery(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function OpenSelectedTable(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function FetchDataFromDB_GetDatatable(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function ExecuteTradeQueryReturnDataTable(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    ''' <summary>
    ''' The daily-hit query is Access SQL (#date# literals): it runs on the Access database file
    ''' named by the data string, opened with the caller's password.
    ''' </summary>
    Friend Shared Function GetRsFromAccessByString(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal LocalOutPutDirectory As String, ByRef ErrorMessage As String) As DataTable
        Dim table As New DataTable
        Try
            Using adapter As New OleDb.OleDbDataAdapter(Query, String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};Jet OLEDB:Database Password={1}", DataString, Password))
                adapter.Fill(table)
            End Using
            ErrorMessage = String.Empty
        Catch ex As Exception
            ErrorMessage = ex.Message
        End Try
        Return table
    End Function

    ''' <summary>Clientturnover's queries are Oracle SQL: they run over AP_Oracle's connection. A query that runs leaves
    ''' ErrorMessage as the caller set it; a failure puts its reason there.</summary>
    Friend Shared Function CompanyDBCON(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Dim table As New DataTable
        Try
            Dim connection As Object = AP_Oracle.OraConnection(String.Format("Data Source={0};User Id={1};Password={2};", DataString, LoginId, Password))
            connection.Open()
            Try
                Dim command As Object = connection.CreateCommand()
                command.CommandText = Query
                table.Load(command.ExecuteReader())
            Finally
                connection.Close()
            End Try
        Catch ex As Exception
            ErrorMessage = ex.Message
        End Try
        Return table
    End Function

    ''' <summary>
    ''' TransactionObligation's query is Oracle SQL: it runs over AP_Oracle's connection, and
    ''' success is "Success", the text its caller checks for.
    ''' </summary>
    Friend Shared Function ExecuteQueryObligation(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Dim table As DataTable = CompanyDBCON(Query, LoginId, Password, DataString, ErrorMessage)
        If ErrorMessage = String.Empty Then ErrorMessage = "Success"
        Return table
    End Function

    ''' <summary>The exception's message, for a job's error text.</summary>
    Friend Shared Function BuildExceptionMessage(ByVal ex As Exception) As String
        Return ex.Message
    End Function

    ''' <summary>The obligation query opens and closes its own connection, so nothing stays open to close here.</summary>
    Friend Shared Sub DisconnectToReportingDb(ByVal Owner As ApexClass)
    End Sub

    Friend Shared Function ExecuteSQL(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function GetCeNdotPowerData(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    ''' <summary>Its caller reads the message as "flag,text": "True," on success, "False,{reason}" on failure.</summary>
    Friend Shared Function GetCustomData(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Dim failure As String = String.Empty
        Dim table As DataTable = ExecuteDataTable(Query, LoginId, Password, DataString, failure)
        ErrorMessage = If(failure = String.Empty, "True,", "False," & failure)
        Return table
    End Function

    Friend Shared Function UploadSpanMarginComparison(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function ConvertToDataTableTHR(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function ExecuteQueryTable(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function FillClientInternalTradeDT(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function GetDataTableFromQuery(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function GetDataTablePapa(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function GetBhavCopyDataTable(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function ImportExcelData(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function PullDataTable(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    Friend Shared Function DownLoad(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    ''' <summary>
    ''' The exception for a step whose logic is not in the source. A thread body puts its Message
    ''' in the error field its job's wait loop reads (an exception would end the process there).
    ''' </summary>
    Friend Shared Function LogicNotInSource(ByVal Member As String) As NotSupportedException
        Return New NotSupportedException(Member & ": its logic is not part of the source.")
    End Function

    ''' <summary>The exception's message, for a job's error text.</summary>
    Friend Shared Function GetExceptionInfo(ByVal ex As Exception) As String
        Return ex.Message
    End Function

    ''' <summary>The exception as XML text: its message in a Message element.</summary>
    Friend Shared Function CatchExceptionInXML(ByVal ex As Exception) As String
        Return "<Exception><Message>" & Security.SecurityElement.Escape(ex.Message) & "</Message></Exception>"
    End Function

    Friend Shared Function CreatingDataTableForSQLString(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    ''' <summary>The message the job's import step left (its ErrorMessage).</summary>
    Friend Shared Function ApexReportsForm(ByVal Owner As ApexClass) As String
        Return Owner.ErrorMessage
    End Function

    ''' <summary>The folder path ending in one directory separator.</summary>
    Friend Shared Function AddDirectorySeperator(ByVal Folder As String) As String
        If Folder.EndsWith(IO.Path.DirectorySeparatorChar) Then Return Folder
        Return Folder & IO.Path.DirectorySeparatorChar
    End Function

    ''' <summary>The working folder of an application type; the folders are not in the source.</summary>
    Friend Shared Function ApplicationWorkingFolder(ByVal ApplicationType As Object) As String
        Throw LogicNotInSource("ApexClass.ApplicationWorkingFolder")
    End Function

    ''' <summary>The login type of a user; where it is read from is not in the source.</summary>
    Friend Shared Function GetSystemInformation(ByVal LoginId As String, ByVal StaffNumber As Integer, ByVal ThirdPartyId As Integer) As Apex.ApexEnumerations.EnumLoginType
        Throw LogicNotInSource("ApexClass.GetSystemInformation")
    End Function

    ''' <summary>The source line of the frame that threw (0 without symbols).</summary>
    Friend Shared Function GetFileLineNumber(ByVal ex As Exception) As Integer
        Dim trace As New StackTrace(ex, True)
        Return trace.GetFrame(trace.FrameCount - 1).GetFileLineNumber()
    End Function

    ''' <summary>
    ''' clsModifiedTrade's query. Its caller reads a non-empty message as failure and the text from
    ''' its second character on as the reason, so a failure is "-" and the reason (the library's
    ''' failure mark, as in ClsBranchWiseSummaryZoom's output name); success is "".
    ''' </summary>
    Friend Shared Function ModifiedTradeData(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Dim table As DataTable = ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
        If ErrorMessage <> String.Empty Then ErrorMessage = "-" & ErrorMessage
        Return table
    End Function

    ''' <summary>The SQL Server connection string for a data string (the server name).</summary>
    Friend Shared Function GetConnectionString(ByVal DataString As String) As String
        Return "Data Source=" & DataString
    End Function

    Friend Shared Function SpanEquipStatus(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Return ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
    End Function

    ''' <summary>The position of Find in Text (1-based), 0 when it is not there.</summary>
    Friend Shared Function StringSearch(ByVal Text As String, ByVal Find As String) As Integer
        Return InStr(Text, Find, CompareMethod.Binary)
    End Function

    ''' <summary>The value as text; "" for Nothing and DBNull.</summary>
    Friend Shared Function GetDbNullData(ByVal Value As Object) As String
        If Value Is Nothing OrElse IsDBNull(Value) Then Return String.Empty
        Return CStr(Value)
    End Function

    ''' <summary>
    ''' The message a failure left: a job's ErrorMessage, an exception's Message, or the text
    ''' itself.
    ''' </summary>
    Friend Shared Function GetErrorKeyData(ByVal Source As Object) As String
        If TypeOf Source Is ApexClass Then Return DirectCast(Source, ApexClass).ErrorMessage
        If TypeOf Source Is Exception Then Return DirectCast(Source, Exception).Message
        Return GetDbNullData(Source)
    End Function

    ''' <summary>The message the last TryImportRecords or licence check left (ErrorMessage).</summary>
    Friend Function GetLastError() As String
        Return ErrorText
    End Function

#End Region

End Class
