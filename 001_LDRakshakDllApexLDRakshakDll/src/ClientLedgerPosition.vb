''' <summary>
''' Builds a client ledger position table from two requests to GetDataTablePapa. First
''' TryImportRecords must succeed, otherwise its ErrorMessage is copied out. Next, a request holding
''' only the "ClientLedgerPosition" code block returns a first table. That table's columns, the
''' comma-separated values taken from the formatted data string and the view columns are then
''' appended to a longer chain of named code blocks, which forms the second request. Every failure
''' returns Nothing and leaves its text in ClientLedgerPositionErrorMessage.
''' </summary>
Public Class ClientLedgerPosition : Inherits ApexClass


    ''' <summary>
    ''' After a Nothing result, this holds the import error, the rError text from either request, or
    ''' an exception's stack trace.
    ''' </summary>
    Public ClientLedgerPositionErrorMessage As String

    Sub New()
        ClientLedgerPositionErrorMessage = String.Empty
    End Sub


    Dim LoginId As String
    Dim Password As String
    Dim DataString As String
    Dim TransactionDate As Date
    Dim LocalOutPutDirectory As String


    Public Function ClientLedgerPosiotion(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date,
                                          ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable


        Dim iCtr As Integer = 244642

        Dim MyColumn() As String
        Dim sCode As String = String.Empty
        Try


            ' Cleared at the start of each call so that a message from an earlier call does not
            ' survive a later successful one.
            ClientLedgerPositionErrorMessage = ""

            Me.LoginId = LoginId
            Me.Password = Password
            Me.DataString = DataString
            Me.TransactionDate = TransactionDate
            Me.LocalOutPutDirectory = LocalOutPutDirectory

            ' A False result here means the import step failed.
            If TryImportRecords(LoginId, Password, DataString, LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then

                ClientLedgerPositionErrorMessage = ErrorMessage
                Return Nothing

            End If

            Dim d As String = FormDataString(DataString)
            ' Each comma-separated piece becomes one value in the second request, in order. For
            ' example, "A,B" gives two values followed by the end marker.
            MyColumn = d.Split(","c)

            sCode = ""

            ' The first request starts from empty text and carries only the ClientLedgerPosition
            ' block.
            sCode = GetFullCode(sCode, "ClientLedgerPosition")

            Dim rError As String = String.Empty
            Dim oDataTable As DataTable = GetDataTablePapa(Me, sCode, LoginId, Password, DataString, rError)

            ' A non-empty rError means the request failed, so oDataTable is not read.
            If rError <> "" Then

                ClientLedgerPositionErrorMessage = rError

                Return Nothing
            End If

            Dim bBalanceAvailable As Boolean = False


            ' The count check guards the index-2 access, so a table with two or fewer columns
            ' leaves the flag False.
            If oDataTable.Columns.Count > 2 Then
                If CType(oDataTable.Columns(2).DataType.ToString, String) = "System.Int32" Then

                    bBalanceAvailable = True
                End If

            End If

            ' The second request is rebuilt from empty text. Each GetFullCode call receives the
            ' text built so far, so the blocks appear in this order.
            sCode = ""
            sCode = GetFullCode(sCode, "SystemError")

            sCode = GetFullCode(sCode, "ClientLedgerPosition")

            sCode = GetFullCode(sCode, "GetLedgerPositionRule")
            sCode = GetFullCode(sCode, "GetLedgerPoisitionActualRule")
            sCode = GetFullCode(sCode, "GetLedgerPoisitionCommodityIsSumRule")
            sCode = GetFullCode(sCode, "GetLedgerPoisitionSameAggregationFunctionRule")

            sCode = GetFullCode(sCode, "GetLedgerPoisitionLedgerColumnIsNeeded")

            sCode = GetFullCode(sCode, "GetLedgerContractColumn")

            sCode = GetFullCode(sCode, "ClientLedgerBBToFuture")

            sCode = GetFullCode(sCode, "ClientLedgerPositionClosingBalance")

            ' "&" separates the code blocks from the first table's column list.
            sCode = sCode & "&" & GetBaseTableColumns(oDataTable)


            For iCtr = 0 To MyColumn.Length - 1


                ' Each value is turned into text first, with "" for Nothing or DBNull.
                sCode = sCode & GetNonTableValue(CheckDBNullAndReturnString(MyColumn(iCtr)))

            Next


            ' The end marker closes the value list, so the view columns that follow are not read
            ' as values.
            sCode = sCode & GetNonTableValue("EndOfNonTable")




            sCode = sCode & GetBaseViewDataTableColumns(oDataTable)

            ' rError is reused here and is still "" at this point, because a non-empty value would
            ' already have returned.
            Dim oResultTable As DataTable = GetDataTablePapa(Me, sCode, LoginId, Password, DataString, rError)

            If rError <> "" Then

                ClientLedgerPositionErrorMessage = rError

                Return Nothing
            End If

            Return oResultTable


        Catch ex As Exception

            ' Only the stack trace is kept, not ex.Message.
            ClientLedgerPositionErrorMessage = GetStackTrace(ex)
            Return Nothing

        End Try

    End Function

    ' The ledger request is a code text: named code blocks (GetFullCode, from the hidden table),
    ' the first result's columns, the requested values and the view columns, each in a layout of
    ' its own. Those layouts are not in the source, so their builders throw saying so.

    Private Shared Function FormDataString(ByVal DataString As String) As String
        Throw LogicNotInSource("ClientLedgerPosition.FormDataString")
    End Function

    Private Shared Function GetBaseTableColumns(ByVal Table As DataTable) As String
        Throw LogicNotInSource("ClientLedgerPosition.GetBaseTableColumns")
    End Function

    Private Shared Function GetNonTableValue(ByVal Value As String) As String
        Throw LogicNotInSource("ClientLedgerPosition.GetNonTableValue")
    End Function

    Private Shared Function GetBaseViewDataTableColumns(ByVal Table As DataTable) As String
        Throw LogicNotInSource("ClientLedgerPosition.GetBaseViewDataTableColumns")
    End Function

    ''' <summary>The value as text; "" for Nothing and DBNull.</summary>
    Private Shared Function CheckDBNullAndReturnString(ByVal Value As Object) As String
        Return GetDbNullData(Value)
    End Function

    Private Shared Function GetStackTrace(ByVal ex As Exception) As String
        Return ex.StackTrace
    End Function

End Class
