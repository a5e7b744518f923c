''' <summary>
''' Runs one modified trade profit-and-loss request and returns its rows as a DataTable, or Nothing
''' on failure. Each call stores the credentials, date and output folder on the instance, runs the
''' inherited TryImportRecords pre-check, builds a query string, and passes it with the instance to
''' ImportExcelData. Every exit path sets ModifiedTradePLErrorMessage, so callers should read it
''' after each call.
''' </summary>
Public Class ClsModifiedTradePL
    Inherits ApexClass
    Public ModifiedTradePLErrorMessage As String = String.Empty
    Private LoginId As String = String.Empty
    Private Password As String = String.Empty
    Private DataString As String = String.Empty
    Private TransactionDate As Date
    ''' <summary>
    ''' Keeps whatever ImportExcelData returned last. It is assigned even when Result then reports a
    ''' failure and the method returns Nothing.
    ''' </summary>
    Private lastResult As New DataTable
    Private LocalOutPutDirectory As String = String.Empty

    Public Function ModifiedTradePL(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try
            Me.LoginId = LoginId
            Me.Password = Password
            ' Only the text before the first '|' is kept, reversed character by character;
            ' "abc|xyz" becomes "cba". Without a '|', the whole string is reversed.
            Me.DataString = StrReverse(DataString.Split("|"c).ElementAt(0))
            Me.TransactionDate = TransactionDate
            Me.LocalOutPutDirectory = LocalOutPutDirectory

            ' The raw DataString parameter goes to the pre-check, not the reversed field. A False
            ' result ends the call before any query is built or run.
            If TryImportRecords(Me.LoginId, Me.Password, DataString, Me.LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                Me.ModifiedTradePLErrorMessage = ErrorMessage
                Return Nothing
            End If

            Dim Query As String = String.Empty
            Query = ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            ' The transaction date is formatted into the query, and the server address, client id
            ' and access token come from the base class.
            Query += String.Format("", Me.TransactionDate)
            Query += Replace(ServerAddress, "", "")
            ' ClientId is appended only when it is non-blank after trimming.
            If Trim(ClientId) <> "" Then Query += Replace(ClientId, "", "")
            Query += Replace(AccessToken, "", "")
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""
            Query += ""

            Dim Result As String = String.Empty
            ' The reversed DataString goes to the import, not the raw parameter. Result is checked
            ' afterwards, and any non-empty text counts as failure.
            lastResult = ImportExcelData(Me, Query, Me.LoginId, Me.Password, Me.DataString, Result)
            If Result <> "" Then
                Me.ModifiedTradePLErrorMessage = Result
                Return Nothing
            End If

            Me.ModifiedTradePLErrorMessage = String.Empty
            Return lastResult

        Catch ex As Exception
            ' Any exception, including a null DataString at the split, ends here as Nothing with
            ' an "Error : " prefixed message.
            Me.ModifiedTradePLErrorMessage = "Error : " + ex.Message
            Return Nothing
        End Try
    End Function
End Class
