' Runs a stock report. StackReport keeps the caller's credentials, data string and transaction
' date in fields and runs the import step. ExecutecmdSQL then builds one T-SQL batch that calls
' USP_LPRPT_STKRPT and selects its output parameters as a single row. ExecutecmdSQL reports
' through the shared LastError2 field and the lastResult table, so StackReport must call it before
' reading either. The outcome text is left in StackReportError, and every failure path returns
' Nothing.
Imports System.Text
Imports LDRakshakDll.Apex.LDRakshak.Dll.ClsConstants
Imports LDRakshakDll.Apex.LDRakshak.Dll.Utils.Functional_Utils
Imports LDRakshakDll.Apex.LDRakshak.Dll.Utils.DataBase_Utils
Imports LDRakshakDll.Apex.LDRakshak.Dll.ClsLDRakshakSerialization

Public NotInheritable Class ClsStackReport : Inherits ApexClass

    ''' <summary>
    ''' Outcome of the last StackReport call: constDBSuccess, a status prefix followed by detail, or
    ''' this instance's string form when the import fails.
    ''' </summary>
    Public StackReportError As String = String.Empty
    Private LoginId As String

    Private Password As String

    Private DesEncryptedXMLData As String

    Private TransactionDate As DateTime

    ''' <summary>
    ''' Starts as an empty table; ExecutecmdSQL replaces it with the executor's result, which
    ''' StackReport returns on success.
    ''' </summary>
    Private lastResult As DataTable = New DataTable()

    Private LocalOutPutDirectory As String

    ''' <summary>
    ''' Written by ExecutecmdSQL and read back by StackReport; it holds an unprefixed message until
    ''' StackReport adds constDBError.
    ''' </summary>
    Private LastError2 As String = String.Empty

    Public Function StackReport(
                                            ByVal LoginId As String,
                                            ByVal Password As String,
                                            ByVal DataString As String,
                                            ByVal TransactionDate As DateTime,
                                            ByVal LocalOutPutDirectory As String,
                                            ByVal CalledFrom As String,
                                            ByVal BranchCode As String,
                                            ByVal ComputerName As String
                                            ) As DataTable
        Try
            Me.LoginId = LoginId

            Me.Password = Password

            ' TrimEnd strips any trailing run of EOT and NUL characters, so "abc" followed by
            ' Chr(0), Chr(4), Chr(0) becomes "abc"; the import step below still receives the
            ' untrimmed string.
            Me.DesEncryptedXMLData = DataString.TrimEnd(Chr(4), Chr(0))

            Me.TransactionDate = TransactionDate

            Me.LocalOutPutDirectory = LocalOutPutDirectory

            If Not TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) Then

                ' No query runs when the import fails; the error text is whatever this instance's
                ' ToString gives.
                StackReportError = ToString()

                Return Nothing
            End If

            ExecutecmdSQL()

            If Not isSuccess(LastError2) Then

                ' Because construct only concatenates, a message M becomes constDBError followed
                ' directly by M.
                LastError2 = construct(constDBError, LastError2)

                StackReportError = LastError2

                Return Nothing
            End If

            LastError2 = constDBSuccess

            StackReportError = LastError2

            Return lastResult
        Catch ex As Exception

            ' The exception is recorded in LastError2 and reported through StackReportError.
            LastError2 = construct(constDBException, LineNumber(ex))

            StackReportError = LastError2

            Return Nothing
        End Try
    End Function

    Private Sub ExecutecmdSQL()
        Try
            Dim ResultMessage As String
            Dim cmdsqlbuilder As StringBuilder = New StringBuilder()
            cmdsqlbuilder.Append("")
            cmdsqlbuilder.Append("DECLARE @RequestXML XML")
            cmdsqlbuilder.Append(", @XMLRoot NVARCHAR(100)")
            cmdsqlbuilder.Append(", @OutPutXML XML")
            cmdsqlbuilder.Append(", @Warning NVARCHAR(MAX)")
            cmdsqlbuilder.Append(", @ErrorCode NVARCHAR(MAX)")
            cmdsqlbuilder.Append(", @ErrorDescription NVARCHAR(MAX)")
            cmdsqlbuilder.Append(", @WarningXML NVARCHAR(MAX)")
            cmdsqlbuilder.Append(", @WarningRoot NVARCHAR(MAX)")
            cmdsqlbuilder.Append(", @TransactionDate DATETIME")
            cmdsqlbuilder.Append(", @FileName NVARCHAR(MAX)")
            cmdsqlbuilder.Append(", @ColumnHeaders NVARCHAR(MAX)")
            cmdsqlbuilder.Append(", @ColumnHide NVARCHAR(500)")
            cmdsqlbuilder.Append(", @Condition NVARCHAR(max)")
            cmdsqlbuilder.Append(", @CurrentConnectionType NVARCHAR(MAX)")
            cmdsqlbuilder.Append(", @UserLoginID NVARCHAR(MAX)")
            cmdsqlbuilder.Append(", @Errorsource  NVARCHAR(MAX)")
            cmdsqlbuilder.Append(", @Errormessage1 NVARCHAR(MAX)")
            ' T-SQL needs no separator after a closing quote, so most fragments carry none; the
            ' select below starts with a space so that it does not run into the last OUTPUT.
            cmdsqlbuilder.Append(" ")
            cmdsqlbuilder.Append("SET @XMLRoot = 'Request'")
            ' The "s" format gives the sortable ISO 8601 pattern with a T separator, which SQL
            ' Server reads the same way regardless of its language or date-format settings.
            cmdsqlbuilder.Append("SET @TransactionDate =  '" & TransactionDate.ToString("s") & "'")
            cmdsqlbuilder.Append("EXEC USP_LPRPT_STKRPT @TransactionDate, @output = @OutputXML OUTPUT,@ERROR_CODE =@ErrorCode OUTPUT,@ERROR_DESC=@ErrorDescription OUTPUT, @Warning =@Warning OUTPUT, @FileName=@FileName OUTPUT, @ColumnHeaders=@ColumnHeaders OUTPUT, @ColumnHide=@ColumnHide OUTPUT, @Condition =@Condition OUTPUT, @CurrentConnectiontype=@CurrentConnectionType OUTPUT")
            ' Yields one row: the output XML in an unnamed first column, then the warning, error,
            ' file and column details under their aliases.
            cmdsqlbuilder.Append(" select @OutPutXML ,@Warning Warning,@ErrorDescription ErrorDescription,@ErrorCode ErrorCode,@FileName FileName,@ColumnHeaders ColumnHeaders,@ColumnHide ColumnHide,@Condition Condition,@CurrentConnectionType CurrentConnectionType")

            ' Cleared before the call, so an executor that leaves it untouched counts as success
            ' through isSuccess.
            ResultMessage = String.Empty
            lastResult = ExecuteQueryTable(Me, cmdsqlbuilder.ToString(), Me.LoginId, Me.Password, Me.DesEncryptedXMLData, ResultMessage)

            If Not isSuccess(ResultMessage) Then

                LastError2 = ResultMessage
                Return
            End If

            LastError2 = constDBSuccess
        Catch ex As Exception

            ' The raw exception message is kept; StackReport then prefixes it with constDBError
            ' unless it is empty or equal to constDBSuccess.
            LastError2 = ex.Message
        End Try
    End Sub

    ''' <summary>True for the executor's "" and for constDBSuccess.</summary>
    Private Shared Function isSuccess(ByVal Message As String) As Boolean
        Return Message = "" OrElse Message = constDBSuccess
    End Function

    ''' <summary>The status followed by its detail.</summary>
    Private Shared Function construct(ByVal Status As String, ByVal Detail As Object) As String
        ' Detail is an Object so that an Integer line number can be passed; String.Concat converts
        ' it with ToString and treats Nothing as empty.
        Return String.Concat(Status, Detail)
    End Function

    ''' <summary>The source line of the frame that threw (0 without symbols).</summary>
    Private Shared Function LineNumber(ByVal ex As Exception) As Integer
        Dim trace As New StackTrace(ex, True)
        ' The last frame of an exception's trace is the outermost one it unwound through, which
        ' here is the method whose Catch called this.
        Return trace.GetFrame(trace.FrameCount - 1).GetFileLineNumber()
    End Function

End Class
