' Runs a margin-funding risk query against a SQL Server database and returns the rows as a
' DataTable. It extends SpanCalculate, whose TryImportRecords, SessionId, ErrorMessage,
' ResponseData, ClientId and ServerAddress it relies on. MarginFunding is the public entry point.
' It copies its arguments into private fields, authenticates through the base class, and then
' calls MarginFundingImport. MarginFundingImport reads those fields to assemble and run the query.
' The two methods pass results and errors to each other only through the lastResult and LastError2
' fields, so the fields must be set before the import runs.
Imports System.Data.SqlClient

Public NotInheritable Class ClsMarginFundingRiskMonitoring
    Inherits SpanCalculate

#Region "Variable Declaration"
    ''' <summary>
    ''' Status text that callers read after MarginFunding returns. It holds "SUCCESS" when the call
    ''' succeeds, and otherwise the reason Nothing was returned.
    ''' </summary>
    Public MarginFundingErrorMessage As String = String.Empty
    Public MarginFundingZoom As New DataTable
    Private LoginId, Password As String
    Private DB_NAME As String
    Private ClientCode As String = String.Empty
    Private IsOnlyTraded As Boolean
    ''' <summary>
    ''' Table that MarginFundingImport fills and MarginFunding returns. It is replaced with a new
    ''' instance on every import, so a table handed to an earlier caller is not cleared by a later
    ''' call.
    ''' </summary>
    Private lastResult As New DataTable
    ''' <summary>
    ''' Error channel from MarginFundingImport back to MarginFunding, because the import catches its
    ''' own exceptions instead of rethrowing them.
    ''' </summary>
    Private LastError2 As String = String.Empty
    ''' <summary>
    ''' Output directory, passed on to TryImportRecords as the local output path.
    ''' </summary>
    Private UnifiedFileSavingPath As String = String.Empty
    Private ClientStatus As String = String.Empty
    Private IsCommodityMarket As Boolean
    Private IsCapitalMarket As Boolean
#End Region

#Region "Margin Funding Risk"
    ''' <summary>
    ''' Stores the arguments in fields, logs in through TryImportRecords, checks for a session, then
    ''' runs the query. Any failure returns Nothing with MarginFundingErrorMessage set. Errors
    ''' raised inside MarginFundingImport are kept in LastError2 and are passed on here in the
    ''' same way.
    ''' </summary>
    Public Function MarginFunding(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal ClientCode As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String, ByVal ClientStatus As String, ByVal OnlyTraded As Boolean, ByVal IsCapitalMarket As Boolean, ByVal IsCommodityMarket As Boolean) As DataTable
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            ' Takes the second semicolon-separated part of DataString as the database name,
            ' trimmed. For example, "A; Db1 ;B" gives "Db1". If there is no semicolon, the index
            ' fails and the outer Catch reports the error.
            Me.DB_NAME = Trim(DataString.Split(";"c)(1))
            Me.IsOnlyTraded = OnlyTraded
            Me.UnifiedFileSavingPath = LocalOutPutDirectory
            Me.ClientCode = ClientCode
            Me.ClientStatus = ClientStatus
            Me.IsCommodityMarket = IsCommodityMarket
            Me.IsCapitalMarket = IsCapitalMarket

            ' Base-class login and setup. On failure, its ErrorMessage is surfaced unchanged and
            ' no query runs.
            If Not TryImportRecords(Me.LoginId, Me.Password, DataString, UnifiedFileSavingPath, CalledFrom, BranchCode, ComputerName) Then
                MarginFundingErrorMessage = Me.ErrorMessage : Return Nothing
            End If

            ' An empty SessionId after login stops the run before any query is built. If SessionId
            ' is Nothing, calling ToUpper throws, and the Catch below handles it.
            If SessionId.ToUpper = "" Then
                MarginFundingErrorMessage = "ONLY ONE CLIENT MARGIN FUNDING IS NOT AVAILABLE"
                Return Nothing
            End If

            ' MarginFundingImport never throws. Success is judged only by LastError2 being empty
            ' after the call, which is why the import clears LastError2 on entry.
            MarginFundingImport()
            If LastError2 <> "" Then
                MarginFundingErrorMessage = LastError2
                Return Nothing
            End If

            MarginFundingErrorMessage = "SUCCESS"
            Return lastResult
        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            ' For the exception's trace, the last frame is this method, so the line number points
            ' to the statement here that led to the failure. Without debug symbols it reads 0.
            Dim lineNo As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()
            ' The method name comes from reflection at run time, so it names MarginFunding itself.
            MarginFundingErrorMessage = "ERROR FOUND DURING MARGIN FUNDING PROCESS... ERROR MESSAGE : " & ex.Message & "" & System.Reflection.MethodBase.GetCurrentMethod().Name & " AT LINE NO : " & lineNo
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the query from the stored flags and filters, fills lastResult, and then appends
    ''' decimal columns. Exceptions are caught here and reach MarginFunding only as LastError2.
    ''' </summary>
    Private Sub MarginFundingImport()
        Dim strQuery As String
        Dim strConnection As String = String.Empty
        strQuery = String.Empty
        ' Cleared on every run so that an error from a previous call cannot make a later
        ' successful run look failed.
        LastError2 = ""
        ' Declared as Object, so the later Fill calls are bound late and resolved at run time
        ' against SqlDataAdapter.
        Dim daImport As Object
        Dim dcColumn As DataColumn
        Dim dtImportData As DataTable
        Try
            ' A fresh table is used so that columns and rows from an earlier run do not mix with
            ' this one. The decimal columns added below would otherwise collide by name.
            lastResult = New DataTable
            ' The stored database name, login and password are supplied as the format arguments.
            ' The same connection string serves all three adapters in this method.
            strConnection = String.Format("iudjb|hRus>>$Stu$uwKbbba*", DB_NAME, LoginId, Password)
            daImport = New SqlDataAdapter(strQuery, strConnection)
            strQuery = ""
            strQuery = strQuery & " SELECT "
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""

            ' Three-way choice by segment flags, repeated in every block below. Both flags True
            ' takes the first branch. Capital only takes the second. Any other case, such as
            ' commodity only or both False, falls to the Else. The combined test must come first,
            ' because with both True the capital-only ElseIf would also match.
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & " WHERE$0$=$0$AND$LTRIM$(RTRIM$(ISNULL$(B.SEGMENT_INDICATOR,$''))){$MATCH_LIKE$'C'$}*"
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & " WHERE$0$=$0$AND$LTRIM$(RTRIM$(ISNULL$(B.SEGMENT_INDICATOR,$''))){$IN$$DecryptData('y5f5a5~28f85f8f155a4kdjb8')$*("
            Else
                strQuery = strQuery & " WHERE$0$=$0$AND$LTRIM$(RTRIM$(ISNULL$(B.SEGMENT_INDICATOR,$''))){$MATCH_LIKE$'@'$}*"
            End If

            strQuery = strQuery & ""
            ' Each later fragment is chosen by the same flag test as the WHERE clause. As a
            ' result, one run picks all of its fragments from a single branch, and the segments
            ' and columns stay consistent across the query.
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            If (IsCapitalMarket = True And IsCommodityMarket = True) Then
                strQuery = strQuery & ""
            ElseIf IsCapitalMarket = True Then
                strQuery = strQuery & ""
            Else
                strQuery = strQuery & ""
            End If

            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            ' ResponseData, and ClientId and ServerAddress below, are inherited members. Their
            ' values are whatever the base class holds after TryImportRecords, and they are
            ' spliced directly into the query text.
            strQuery = strQuery & String.Format("", ResponseData)
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & String.Format("", ResponseData)
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & String.Format("", ResponseData)
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & String.Format("", ResponseData)
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & Replace(ClientId, "", "")
            strQuery = strQuery & ""
            strQuery = strQuery & ""
            strQuery = strQuery & Replace(ServerAddress, "", "")
            ' The extra filter is appended only when the caller asked for traded accounts only. It
            ' is placed before the status filter, which follows it with AND.
            If IsOnlyTraded = True Then strQuery = strQuery & " WHERE$LTRIM$(RTRIM$(ISNULL$(B.ACCOUNT_CODE$,$''))){$MATCH_LIKE$''$}*"

            ' The emptiness test trims the value, but the inner comparisons do not. So " active"
            ' passes the outer check and adds no clause, while "Active" matches, because only the
            ' case is normalised. Any status other than ACTIVE or INACTIVE also adds nothing. A
            ' Nothing status throws here and ends up in LastError2.
            If Not ClientStatus.Trim.ToUpper = "" Then
                If ClientStatus.ToUpper = "ACTIVE" Then
                    strQuery = strQuery & " AND$0$<>$0"
                ElseIf ClientStatus.ToUpper = "INACTIVE" Then
                    strQuery = strQuery & " AND$0$<>$0"
                End If
            End If

            ' A new adapter is built with the finished query. Fill opens and closes the connection
            ' itself and creates lastResult's columns from the result schema.
            daImport = New SqlDataAdapter(strQuery, strConnection)
            daImport.Fill(lastResult)

            ' Columns added after Fill apply DefaultValue 0 to rows already loaded, so every
            ' fetched row starts with 0 in each appended decimal column.
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)

            ' A second, separate query on the same connection fills its own table. lastResult is
            ' left untouched by this step.
            dtImportData = New DataTable
            strQuery = ""
            daImport = New SqlDataAdapter(strQuery, strConnection)
            daImport.Fill(dtImportData)

            ' Thirteen more decimal columns, each defaulting to 0, are added after the second
            ' fill. Together with the one above, lastResult gains 14 appended columns beyond those
            ' returned by the query.
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Caption = ""}
            lastResult.Columns.Add(dcColumn)
        Catch ex As Exception
            ' A failure at any step, including a partial fill, is recorded only here. lastResult
            ' may then hold incomplete data, but MarginFunding returns Nothing because LastError2
            ' is set.
            Dim st As New StackTrace(ex, True)
            Dim lineNo As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()
            LastError2 = String.Format("ERROR FOUND DURING CREATE IMPORT TABLE STRUCTURE PROCESS : {0} AT LINE NO : {1}", ex.Message, lineNo)
        End Try
    End Sub

#End Region

End Class
