''' <summary>
''' Runs a pure-debit fetch in two stages: it imports records through TryImportRecords and, only if
''' that succeeds, builds one batch of SELECT statements and sends it through GetCustomData under
''' the caller's login. Puredebit first stores the login, password, decrypted data string and
''' transaction date in fields, and the query step reads them back from there. Several of the
''' queries are limited to the transaction day and the caller's branch. A failure at either stage,
''' or any exception, returns a fresh empty table and puts the reason in PureDebitErrorMessage.
''' Success clears that message and returns the query result.
''' </summary>
Public NotInheritable Class clsPureDebit
    Inherits ApexClass

    ''' <summary>
    ''' Each failure path sets this and success clears it, so callers should read it right after
    ''' Puredebit returns.
    ''' </summary>
    Public PureDebitErrorMessage As String = String.Empty
    Private LID As String
    Private Password As String
    Private DTS As String
    Private TDT As Date
    Dim OutputDirectory As String = String.Empty
    ''' <summary>
    ''' It is assigned before the status check, so after a failed query it still holds that call's
    ''' table even though the caller gets an empty one.
    ''' </summary>
    Private lastResult As New DataTable


    Public Function Puredebit(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            Me.LID = LoginId
            Me.Password = Password
            ' The decrypted form is kept for the query step, while the import step below receives
            ' DataString as passed in.
            Me.DTS = DataString.Decrypt(ApplicationSpecificSymmetricKey)
            Me.TDT = TransactionDate
            OutputDirectory = LocalOutPutDirectory
            Dim sql As String = String.Empty

            ' The query batch runs only after the import succeeds; when the import fails, its
            ' message is copied out and the batch is skipped.
            If Not TryImportRecords(LID, Password, DataString, OutputDirectory, CalledFrom, BranchCode, ComputerName) Then
                PureDebitErrorMessage = Me.ImportErrorMessage
                Return DataTable_Empty
            End If
            ' Doubling single quotes keeps a value such as ab'c inside its string literal, as
            ' ab''c, when it is spliced into the SQL.
            Dim safeLoginId As String = Replace(LID, "'", "''")
            Dim safeBranchCode As String = Replace(BranchCode, "'", "''")
            sql = ""
            ' The statements are joined with CrLf into one text that goes out in a single
            ' GetCustomData call.
            sql = sql + "SELECT	* FROM	PureDebit  " + ControlChars.CrLf
            sql = sql + "Select * From TempReceiptDetail  " + ControlChars.CrLf
            sql = sql + "Select * From TempChequeDetails  " + ControlChars.CrLf
            sql = sql + "Select * From TempPureCashDetails  " + ControlChars.CrLf
            sql = sql + "Select * From TempTrailsDetails  " + ControlChars.CrLf
            sql = sql + "Select SecurityQuestion,SecurityAnswer From LoginDetail Where LoginId='" + safeLoginId + "'  " + ControlChars.CrLf
            sql = sql + "Select * From Transactions Where TransactionDate='" & TDT & "' Order by LoginId " + ControlChars.CrLf
            sql = sql + "Select BranchCode From LoginDetail Where LoginId='" + safeLoginId + "'  " + ControlChars.CrLf
            sql = sql + "Select * from Users  " + ControlChars.CrLf
            sql = sql + "Select * from Department  " + ControlChars.CrLf
            sql = sql + "Select * from UserType  " + ControlChars.CrLf
            sql = sql + "Select * from Branch  " + ControlChars.CrLf
            sql = sql + "Select * from IssueDetail  " + ControlChars.CrLf
            sql = sql + "Select * from IssueItemDetail  " + ControlChars.CrLf
            sql = sql + "Select * from TempIssueDetail  " + ControlChars.CrLf
            sql = sql + "Select * from TempIssueItemDetail  " + ControlChars.CrLf
            sql = sql + "Select * from Item  " + ControlChars.CrLf
            ' The day window is built as text: the date formatted with DateTimeFormat, followed by
            ' the fixed suffixes 00:00:00 and 23:59:59. BETWEEN therefore covers that one calendar
            ' day for the given branch.
            sql = sql + "SELECT * FROM PickMaterial WHERE PickDate BETWEEN '" + TransactionDate.ToString(DateTimeFormat) + " 00:00:00' AND '" + TransactionDate.ToString(DateTimeFormat) + " 23:59:59' AND BranchCode='" & safeBranchCode & "'   " + ControlChars.CrLf
            sql = sql + "SELECT * FROM PickUpRequests WHERE PickReqDate BETWEEN '" + TransactionDate.ToString(DateTimeFormat) + " 00:00:00' AND '" + TransactionDate.ToString(DateTimeFormat) + " 23:59:59' AND BranchCode='" & safeBranchCode & "'    " + ControlChars.CrLf
            sql = sql + "Select * from  Stock  " + ControlChars.CrLf
            sql = sql + "Select * from  Issue_Return  " + ControlChars.CrLf
            sql = sql + "Select * from PickReturn  " + ControlChars.CrLf
            sql = sql + "Select * from CashTransfer  " + ControlChars.CrLf
            sql = sql + "Select * from cashsurrender  " + ControlChars.CrLf
            sql = sql + "Select * from transit_status  " + ControlChars.CrLf
            sql = sql + "Select * from Bankst  " + ControlChars.CrLf
            sql = sql + "Select * from cashst  " + ControlChars.CrLf
            sql = sql + "Select * from onst  " + ControlChars.CrLf
            sql = sql + "Select * from suspensest  " + ControlChars.CrLf
            sql = sql + "Select * from collectionst  " + ControlChars.CrLf
            ' Unlike the nearby queries, this PickMaterial query has no date limit and takes every
            ' row for the branch whose aSPCode is not empty.
            sql = sql + "SELECT * FROM PickMaterial WHERE BranchCode='" & safeBranchCode & "' AND aSPCode<>''  " + ControlChars.CrLf
            sql = sql + "SELECT * FROM PickMaterial WHERE PickDate BETWEEN '" + TransactionDate.ToString(DateTimeFormat) + " 00:00:00' AND '" + TransactionDate.ToString(DateTimeFormat) + " 23:59:59' AND BranchCode='" & safeBranchCode & "'   " + ControlChars.CrLf
            sql = sql + "Select * from PickDetails  " + ControlChars.CrLf
            sql = sql + "Select * from PureCashDetails  " + ControlChars.CrLf
            sql = sql + "Select * from Trails  " + ControlChars.CrLf
            sql = sql + "SELECT * FROM DepositPureCash  " + ControlChars.CrLf
            sql = sql + "SELECT * FROM DisbursementClose Where DisDate BETWEEN '" + TransactionDate.ToString(DateTimeFormat) + " 00:00:00' AND '" + TransactionDate.ToString(DateTimeFormat) + " 23:59:59' AND BranchCode='" & safeBranchCode & "'  " + ControlChars.CrLf
            sql = sql + "Select * from CashBox  " + ControlChars.CrLf
            sql = sql + "SELECT * from Session  " + ControlChars.CrLf
            sql = sql + "Select * from Acknowledgement Where AckDate BETWEEN '" + TransactionDate.ToString(DateTimeFormat) + " 00:00:00' AND '" + TransactionDate.ToString(DateTimeFormat) + " 23:59:59' AND BranchCode='" + safeBranchCode + "' " + ControlChars.CrLf
            Dim QueryStatus As String = String.Empty
            lastResult = GetCustomData(sql, Me.LID, Me.Password, DTS, QueryStatus)
            ' QueryStatus is read as comma-separated text: field 0 converts to the success flag
            ' and field 1 holds the message. A status such as "False,reason" returns an empty
            ' table and sets the message to "reason".
            If Not QueryStatus.xSplit(",", 0).ToBoolean Then
                PureDebitErrorMessage = QueryStatus.xSplit(",", 1)
                Return DataTable_Empty
            End If
            PureDebitErrorMessage = String.Empty
            Return lastResult
        Catch ex As Exception
            ' Any exception from decryption, import or the query ends up here and becomes the
            ' error message instead of propagating to the caller.
            PureDebitErrorMessage = ex.xMessage(Me)
            Return DataTable_Empty
        End Try
    End Function

    ''' <summary>The message the import step left (its ErrorMessage).</summary>
    Private Function ImportErrorMessage() As String
        Return ErrorMessage
    End Function

    ''' <summary>A new empty table, returned when the job fails.</summary>
    Private Shared ReadOnly Property DataTable_Empty As DataTable
        Get
            ' Each call creates a new instance, so rows or columns a caller adds to one failure
            ' result do not show up in another.
            Return New DataTable
        End Get
    End Property
End Class
