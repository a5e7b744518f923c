Imports System.Data.SqlClient

#Region "FO UTILIZATION"
Public NotInheritable Class clsFoUtilization_New
    Inherits SpanCalculate

    ''' <summary>
    ''' Set on every exit of FoUtilization. It is cleared when a table is returned; otherwise it
    ''' holds the reason the result is Nothing, so callers should read it whenever they get Nothing.
    ''' </summary>
    Public FoUtilizationErrorMessage As String = String.Empty
    Public FoUtilizationZoom As New DataTable

    ''' <summary>
    ''' Copies of the FoUtilization arguments, kept so that FoUtilization_File and
    ''' FoUtilization_Columns, which take no parameters, can read them; they are overwritten on each
    ''' call.
    ''' </summary>
    Private mLoginID As String
    Private Password As String
    Private InstitutionCode As String
    Private TransactionDate As Date
    Private IncludeCash As Boolean
    ''' <summary>
    ''' Shared result: FoUtilization_File replaces it with the filled table, FoUtilization_Columns
    ''' then adds computed columns to that same instance, and FoUtilization returns it.
    ''' </summary>
    Private lastResult As New DataTable
    Private LocalOutPutDirectory As String
    ''' <summary>
    ''' Error texts from the two private steps; FoUtilization checks each one right after its step
    ''' and stops on the first non-blank one.
    ''' </summary>
    Private ColumnsError As String = String.Empty
    Private LastError2 As String = String.Empty
    Private OnlyTraded As Boolean
    Private ReportType As String

    ''' <summary>
    ''' Runs the stages in a fixed order: import through the base class, query the database into
    ''' lastResult, then add computed columns. Each stage is checked before the next, and any
    ''' failure returns Nothing with the reason in FoUtilizationErrorMessage.
    ''' </summary>
    Public Function FoUtilization(ByVal LoginId As String, ByVal Password As String, _
                            ByVal DataString As String, ByVal TransactionDate As Date, _
                            ByVal IncludeCash As Boolean, _
                            ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, _
                            ByVal BranchCode As String, ByVal ComputerName As String, _
                            ByVal OnlyTraded As Boolean, _
                            ByVal ReportType As String) As DataTable
        Try
            Me.mLoginID = LoginId
            Me.Password = Password
            ' The institution code is the second tab-separated field of DataString, trimmed; with
            ' no tab the index 1 lookup throws and the Catch below turns that into an error
            ' message.
            Me.InstitutionCode = Trim(DataString.Split(New Char() {ControlChars.Tab})(1))
            Me.TransactionDate = TransactionDate
            Me.IncludeCash = IncludeCash
            Me.LocalOutPutDirectory = LocalOutPutDirectory
            Me.OnlyTraded = OnlyTraded
            Me.ReportType = ReportType
            ' TryImportRecords can signal failure either through its return value or by leaving
            ' ErrorMessage non-blank, so both are checked; a blank SessionId after a clean import
            ' is treated as no data for the date.
            If TryImportRecords(Me.mLoginID, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                FoUtilizationErrorMessage = ErrorMessage
                Return Nothing
            End If

            If Trim(ErrorMessage) <> "" Then
                FoUtilizationErrorMessage = ErrorMessage
                Return Nothing
            End If

            If Trim(SessionId) = "" Then
                FoUtilizationErrorMessage = "No Data Generated for this Trade Date."
                Return Nothing
            End If

            ' Must run before FoUtilization_Columns, because the computed columns are added to the
            ' table this step fills.
            FoUtilization_File()

            If Trim(LastError2) <> "" Then
                FoUtilizationErrorMessage = "" & LastError2
                Return Nothing
            End If

            FoUtilization_Columns()

            If Trim(ColumnsError) <> "" Then
                FoUtilizationErrorMessage = "" & ColumnsError
                Return Nothing
            End If

            FoUtilizationErrorMessage = ""
            Return lastResult

        Catch ex As Exception
            ' The frame at FrameCount - 1 is the outermost method in the exception's trace; its
            ' line number is 0 when no debugging symbols are available.
            Dim st As New StackTrace(ex, True)
            Dim lineNo As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()
            FoUtilizationErrorMessage = String.Format("", ex.Message, "", Reflection.MethodBase.GetCurrentMethod().Name, lineNo)
            Return Nothing
        End Try
    End Function

    Private Sub FoUtilization_File()
        ' Both flags start False and together pick which of four query variants is built; a blank
        ' ReportType forces both True, so in that case only the combined variant is used.
        Dim ExtraCol, ExtraColDelivery As Boolean
        Dim strSql As String = String.Empty
        Dim strFilter As String = ServerAddress
        Dim objAdapter As Object
        Dim dtResult As DataTable
        Dim strConnection As String

        ' InStr returns a 1-based position, or 0 when the text is absent, so any nonzero result
        ' means ClientId contains the searched text.
        If InStr(ClientId, "", CompareMethod.Text) <> 0 Then ExtraCol = True
        If InStr(ClientId, "", CompareMethod.Text) <> 0 Then ExtraCol = True
        If InStr(ClientId, "", CompareMethod.Text) <> 0 Then ExtraCol = True
        If InStr(ClientId, "", CompareMethod.Text) <> 0 Then ExtraColDelivery = True
        If InStr(ClientId, "", CompareMethod.Text) <> 0 Then ExtraColDelivery = True
        If InStr(ClientId, "", CompareMethod.Text) <> 0 Then ExtraColDelivery = True
        If ReportType = "" Then ExtraColDelivery = True
        If ReportType = "" Then ExtraCol = True

        ' Cleared first so an error left by a previous call does not make FoUtilization reject
        ' this run.
        LastError2 = ""
        ' ServerAddress is cleaned by these replacements and appended as the final part of the
        ' query.
        strFilter = Replace(strFilter, "", "")
        strFilter = Replace(strFilter, "", "")
        strFilter = Replace(strFilter, "", "")
        strFilter = Replace(strFilter, "", "")

        Try
            strSql = ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            ' Each flag block below tests the combined case first, then ExtraCol, then
            ' ExtraColDelivery, so only the first matching branch adds text and none does when
            ' both flags are False; the IncludeCash split selects different fragments for the cash
            ' case.
            If IncludeCash Then
                If ExtraCol And ExtraColDelivery Then
                    strSql = strSql & ""
                    strSql = strSql & ""
                ElseIf ExtraCol Then
                    strSql = strSql & ""
                ElseIf ExtraColDelivery Then
                    strSql = strSql & ""
                End If
            Else
                If ExtraCol And ExtraColDelivery Then
                    strSql = strSql & ""
                ElseIf ExtraCol Then
                    strSql = strSql & ""
                ElseIf ExtraColDelivery Then
                    strSql = strSql & ""
                End If
            End If

            If ExtraCol And ExtraColDelivery Then
                strSql = strSql & ""
                strSql = strSql & ""
            ElseIf ExtraCol Then
                strSql = strSql & ""
            ElseIf ExtraColDelivery Then
                strSql = strSql & ""
            End If

            strSql = strSql & ""

            If IncludeCash Then
                If ExtraCol And ExtraColDelivery Then
                    strSql = strSql & ""
                    strSql = strSql & ""
                ElseIf ExtraCol Then
                    strSql = strSql & ""
                ElseIf ExtraColDelivery Then
                    strSql = strSql & ""
                End If
            Else
                If ExtraCol And ExtraColDelivery Then
                    strSql = strSql & ""
                    strSql = strSql & ""
                ElseIf ExtraCol Then
                    strSql = strSql & ""
                ElseIf ExtraColDelivery Then
                    strSql = strSql & ""
                End If
            End If

            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""

            If ExtraCol And ExtraColDelivery Then
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
            ElseIf ExtraCol Then
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
            ElseIf ExtraColDelivery Then
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
                strSql = strSql & ""
            End If

            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            strSql = strSql & ""
            ' ResponseData is formatted into the query text twice here.
            strSql = strSql & String.Format("", ResponseData)
            strSql = strSql & String.Format("", ResponseData)
            strSql = strSql & ""

            If ExtraCol And ExtraColDelivery Then
                strSql = strSql & ""
            ElseIf ExtraCol Then
                strSql = strSql & ""
            ElseIf ExtraColDelivery Then
                strSql = strSql & ""
            End If

            ' ClientId is added only when non-blank, after the same kind of replacement applied to
            ' the other base-class values.
            If Trim(ClientId) <> "" Then strSql = strSql & Replace(ClientId, "", "")

            strSql = strSql & ""
            strSql = strSql & ""

            ' With OnlyTraded, a non-blank ReportType picks the condition by flag combination; a
            ' blank ReportType always takes the single fragment in the Else, where the flags are
            ' not consulted.
            If OnlyTraded Then
                If ReportType <> "" Then
                    If ExtraCol And ExtraColDelivery Then
                        strSql = strSql & ""
                    ElseIf ExtraCol Then
                        strSql = strSql & ""
                    ElseIf ExtraColDelivery Then
                        strSql = strSql & ""
                    End If
                Else
                    strSql = strSql & ""
                End If
            End If

            strSql = strSql & Replace(AccessToken, "", "")
            strSql = strSql & strFilter

            ' The connection string is built from the institution code taken from DataString and
            ' the login and password passed to FoUtilization.
            strConnection = String.Format("", InstitutionCode, mLoginID, Password)
            dtResult = New DataTable
            objAdapter = New SqlDataAdapter(strSql, strConnection)
            ' objAdapter is typed Object, so Fill is resolved at run time; SqlDataAdapter opens
            ' and closes the connection itself around the fill.
            objAdapter.Fill(dtResult)
            ' Assigned only after a successful fill; on an exception lastResult keeps its earlier
            ' value and the failure is reported through LastError2 instead.
            lastResult = dtResult

        Catch ex As Exception
            ' The error text combines the exception message with the current time.
            LastError2 = String.Format("", ex.Message, Now)
        End Try
    End Sub

    ''' <summary>
    ''' Adds four Decimal columns whose values come from DataColumn expressions over the queried
    ''' columns, so it depends on the names FoUtilization_File selects. A missing referenced column
    ''' or a duplicate column name makes Add throw, which is caught into ColumnsError.
    ''' </summary>
    Private Sub FoUtilization_Columns()
        Dim dcColumn As DataColumn
        Try
            dcColumn = New DataColumn
            dcColumn = New DataColumn
            dcColumn.ColumnName = ""
            dcColumn.DataType = GetType(Decimal)
            dcColumn.DefaultValue = 0
            ' The first two computed columns use a different expression when cash is included,
            ' matching the extra columns the query selects in that case.
            If IncludeCash Then
                dcColumn.Expression = ""
            Else
                dcColumn.Expression = ""
            End If
            lastResult.Columns.Add(dcColumn)

            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0}
            If IncludeCash Then
                dcColumn.Expression = ""
            Else
                dcColumn.Expression = ""
            End If
            lastResult.Columns.Add(dcColumn)

            ' The last two columns use one expression regardless of IncludeCash.
            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Expression = ""}
            lastResult.Columns.Add(dcColumn)

            dcColumn = New DataColumn With {.ColumnName = "", .DataType = GetType(Decimal), .DefaultValue = 0, .Expression = ""}
            lastResult.Columns.Add(dcColumn)

        Catch ex As Exception
            Dim st As New StackTrace(ex, True)
            Dim lineNo As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()
            Me.ColumnsError = String.Format("", ex.Message, "", Reflection.MethodBase.GetCurrentMethod().Name, lineNo)
        End Try
    End Sub
End Class
#End Region
