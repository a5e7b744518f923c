' Builds and runs one large SQL query summarising buy orders confirmed as NEW for a single
' validity date, grouped per terminal, client and order, and returns the rows as a DataTable.
' TerminalSummary first caches the caller's credentials, data string and output directory in
' fields, then runs TryImportRecords. Only if that succeeds does it assemble four UNION ALL SELECT
' branches and pass the text to ExecuteSQL with the same credentials. Failures do not propagate
' from inside the Try. Instead RKTerminalSummaryErrorMessage takes the import message, the
' ExecuteSQL message or the exception text, and the function returns Nothing.
Imports System.Globalization
Imports LDRakshakDll.Apex.LDRakshak.Dll.Utility

''' <summary>
''' Each instance keeps the error message from its latest TerminalSummary call in a public field, so
''' one instance shared by several callers would mix their messages.
''' </summary>
Public NotInheritable Class RKTerminalSummary
    Inherits ApexClass

    ''' <summary>
    ''' TerminalSummary resets this to UserSuccess at the start of every call and overwrites it on
    ''' every failure path, so callers should read it whenever the result is Nothing.
    ''' </summary>
    Public RKTerminalSummaryErrorMessage As String = String.Empty
    Private UserLoginID As String
    Private UserPassword As String
    Private DataStringValue As String
    Private TransDate As Date
    Private OutPutDirectory As String
    ''' <summary>
    ''' EntireExchange, ExchangeCode and BranchCode filter only the second SELECT branch.
    ''' StrikePremium adds the same extra columns to the SELECT and GROUP BY lists of every branch.
    ''' </summary>
    Public Function TerminalSummary(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal EntireExchange As Boolean, ByVal ExchangeCode As String, ByVal ComputerName As String, ByVal StrikePremium As Boolean) As DataTable
        Dim Query As String
        Dim dtResult As DataTable = New DataTable
        RKTerminalSummaryErrorMessage = UserSuccess
        ' The stored login and password are passed to both TryImportRecords and ExecuteSQL, so
        ' both steps run under the same credentials.
        Me.UserLoginID = LoginId
        Me.UserPassword = Password
        ' Only the first element of the split is kept for ExecuteSQL, while the full DataString
        ' still goes to TryImportRecords. A Nothing DataString fails here, before the Try, so that
        ' exception reaches the caller instead of the error field.
        Me.DataStringValue = CStr(DataString.Split(vbCrLf).GetValue(0))
        Me.OutPutDirectory = LocalOutPutDirectory
        Me.TransDate = TransactionDate

        Try
            ' When TryImportRecords returns False, no query runs. The ImportErrorMessage result becomes the
            ' message and Nothing is returned.
            If TryImportRecords(UserLoginID, UserPassword, DataString, OutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                RKTerminalSummaryErrorMessage = ImportErrorMessage()
                Return Nothing
            End If

            ' The four SELECT branches are joined by UNION ALL, so their column lists must line up
            ' in number and order for the combined result to work.
            Query = ""

            Query &= "SELECT OLIOrdDetails.TerminalID, OLIOrdDetails.ClientCode, OLIOrdDetails.OrderNo, OLIOrdDetails.TransactionCode,"
            Query &= " Count(OLIOrdDetails.ClientCode) AS CountOFClientCode"

            If StrikePremium = True Then
                Query &= ", DateDiff(" & dq & "seconds" & dq & ",'1970-01-01 05:30:00',OLIOrdDetails.OrderEntryDateTime) AS Fld1"
            End If

            Query &= ", OLIOrdDetails.OrderEntryDateTime"

            If StrikePremium = True Then
                Query &= ", TerminalDetails.UserFld1"
            End If

            Query &= ", TerminalDetails.UserFld2"

            If StrikePremium = True Then
                Query &= ", DateDiff(" & dq & "seconds" & dq & ",'1970-01-01 05:30:00',OLIOrdDetails.ModifiedDateTime) AS Fld3"
            End If
            Query &= ", OLIOrdDetails.ModifiedDateTime, OLIOrdDetails.Validity, OLIOrdDetails.NoOfLimitMods, OLIOrdDetails.Quantity, OLIOrdDetails.Price, OLIOrdDetails.TriggerPrice, OLIOrdDetails.DisclosedQty, OLIOrdDetails.Status"

            If StrikePremium = True Then
                Query &= ", OLIOrdDetails.Filler1"
            End If

            ' With the LEFT JOIN, an order whose terminal has no TerminalDetails row has a null
            ' UserFld2, and such rows fall to the 'CLIENT' label.
            Query &= ", IIf(TerminalDetails.[UserFld2]='770002','BROKER','CLIENT') AS ClientorBrokerOrderSource, OLIOrdDetails.ProCli"

            ' The LEFT JOIN keeps orders even when no TerminalDetails row matches their
            ' TerminalID.
            Query &= " From OLIOrdDetails LEFT JOIN TerminalDetails ON OLIOrdDetails.TerminalID = TerminalDetails.TerminalID"

            ' This branch takes unmodified new entries (ActivityType 0, no limit mods) or
            ' ActivityType 5 rows that have limit mods. The date is written month-first in the
            ' invariant culture, while the later branches use clsUtility.Date2StringFormat.
            Query &= " WHERE (((OLIOrdDetails.NoOfLimitMods = 0 AND OLIOrdDetails.ActivityType = 0) OR (OLIOrdDetails.ActivityType = 5 AND OLIOrdDetails.NoOfLimitMods > 0)) " & _
                     "AND ((OLIOrdDetails.BuySell) Like 'B') AND ((OLIOrdDetails.ExchangeConfirmation) Like 'NEW') AND (OLIOrdDetails.ValidityDate = #" & TransactionDate.ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "#))"

            ' Every non-aggregated expression in the select list, including the conditional
            ' DateDiff ones, is repeated here, because a grouped query needs each selected column
            ' either aggregated or grouped.
            Query &= " GROUP BY OLIOrdDetails.TerminalID, OLIOrdDetails.ClientCode, OLIOrdDetails.OrderNo, OLIOrdDetails.TransactionCode"

            If StrikePremium = True Then
                Query &= ", DateDiff(" & dq & "seconds" & dq & ",'1970-01-01 05:30:00',OLIOrdDetails.OrderEntryDateTime)"
            End If

            Query &= ", OLIOrdDetails.OrderEntryDateTime"

            If StrikePremium = True Then
                Query &= ", TerminalDetails.UserFld1"
            End If

            Query &= ", TerminalDetails.UserFld2"

            If StrikePremium = True Then
                Query &= ", DateDiff(" & dq & "seconds" & dq & ",'1970-01-01 05:30:00',OLIOrdDetails.ModifiedDateTime)"
            End If

            Query &= ", OLIOrdDetails.ModifiedDateTime, OLIOrdDetails.Validity, OLIOrdDetails.NoOfLimitMods, OLIOrdDetails.Quantity, OLIOrdDetails.Price, OLIOrdDetails.TriggerPrice, OLIOrdDetails.DisclosedQty, OLIOrdDetails.Status"

            If StrikePremium = True Then
                Query &= ", OLIOrdDetails.Filler1"
            End If

            Query &= ", "

            ' The second branch keeps only unmodified new entries and fixes ModifiedDateTime to a
            ' blank and NoOfLimitMods to 0. Without StrikePremium it adds a constant
            ' LimitModifications column of 1.
            Query &= "UNION ALL SELECT OLIOrdDetails.TerminalID, OLIOrdDetails.ClientCode, OLIOrdDetails.OrderNo, OLIOrdDetails.TransactionCode, Count(OLIOrdDetails.ClientCode) AS CountOFClientCode"
            If StrikePremium = True Then
                Query = Query & ", DateDiff(" & dq & "seconds" & dq & ",'1970-01-01 05:30:00',OLIOrdDetails.OrderEntryDateTime) AS Fld1"
            End If

            Query = Query & ", OLIOrdDetails.OrderEntryDateTime"

            Query &= ", ' ' AS ModifiedDateTime, OLIOrdDetails.Validity, 0 AS NoOfLimitMods, OLIOrdDetails.Quantity, OLIOrdDetails.Price, OLIOrdDetails.TriggerPrice, OLIOrdDetails.DisclosedQty, OLIOrdDetails.Status"
            If StrikePremium = True Then
                Query = Query & ", OLIOrdDetails.Filler1"
            Else
                Query = Query & ", 1 AS LimitModifications"
            End If
            Query = Query & ", IIf([TerminalDetails].[UserFld2]='770002','BROKER','CLIENT') AS ClientorBrokerOrderSource, OLIOrdDetails.ProCli"
            Query = Query & " FROM OLIOrdDetails LEFT JOIN TerminalDetails ON OLIOrdDetails.TerminalID = TerminalDetails.TerminalID"
            Query = Query & " WHERE (((OLIOrdDetails.NoOfLimitMods) = 0 AND (OLIOrdDetails.ActivityType) = 0) AND ((OLIOrdDetails.BuySell) Like 'B')"
            ' From this branch on, the date goes through clsUtility.Date2StringFormat and is not
            ' formatted inline.
            Query = Query & " AND ((OLIOrdDetails.ExchangeConfirmation) Like 'NEW') AND (OLIOrdDetails.ValidityDate)=" & clsUtility.Date2StringFormat(TransactionDate) & ""
            ' The status filter narrows to 'Traded' when StrikePremium is set and allows 'Traded'
            ' or 'Processed' otherwise.
            If StrikePremium = True Then
                Query = Query & " AND (OLIOrdDetails.Status)='Traded')"
            Else
                Query = Query & " AND (OLIOrdDetails.Status='Traded' OR OLIOrdDetails.Status='Processed'))"
            End If
            ' For the whole exchange, ExchangeCodeQuote from the connection registered under
            ' ComputerName is inserted as it stands. Otherwise the given code is quoted with
            ' embedded single quotes doubled, so N'X becomes 'N''X'.
            If EntireExchange = True Then
                Query = Query & " And OLIOrdDetails.ExchangeCode= " & Connection2Realm.Connection(ComputerName).ExchangeCodeQuote & ""
            Else : Query = Query & " AND OLIOrdDetails.ExchangeCode='" & Replace(ExchangeCode, "'", "''") & "'"
            End If
            ' A blank or all-space BranchCode adds no branch filter. Otherwise the code is parsed
            ' as an invariant-culture number, so " 12 " gives 12 and "1,200" gives 1200. A
            ' non-numeric value throws, and the Catch turns that into the error message.
            If Trim(BranchCode) <> "" Then Query = Query & " And OLIOrdDetails.BranchCode=" & Decimal.Parse(Trim(BranchCode), NumberStyles.Number, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
            Query = Query & " GROUP BY OLIOrdDetails.TerminalID, OLIOrdDetails.ClientCode, OLIOrdDetails.OrderNo, OLIOrdDetails.TransactionCode"
            If StrikePremium = True Then
                Query = Query & ", DateDiff(" & dq & "seconds" & dq & ",'1970-01-01 05:30:00',OLIOrdDetails.OrderEntryDateTime)"
            End If
            Query = Query & ", OLIOrdDetails.OrderEntryDateTime"


            Query = Query & ", OLIOrdDetails.Validity, Quantity, Price, OLIOrdDetails.TriggerPrice, OLIOrdDetails.DisclosedQty, OLIOrdDetails.Status"
            If StrikePremium = True Then
                Query = Query & ", OLIOrdDetails.Filler1"
            End If
            Query = Query & ", [TerminalDetails].[UserFld2]"

            Query = Query & ", "
            ' The third branch takes rows whose NNFClientCode starts with c_NNFClientCode, reports
            ' that code as ClientCode and counts it in CountOFClientCode.
            Query = Query & "UNION ALL SELECT, OLIOrdDetails.NNFClientCode AS ClientCode, OLIOrdDetails.OrderNo, OLIOrdDetails.TransactionCode, Count(OLIOrdDetails.NNFClientCode) AS CountOFClientCode"


            If StrikePremium = True Then
                Query = Query & ", DateDiff(" & dq & "seconds" & dq & ",'1970-01-01 05:30:00',OLIOrdDetails.OrderEntryDateTime) AS Fld1"
            End If

            Query = Query & ", OLIOrdDetails.OrderEntryDateTime"

            Query = Query & ", ' ' AS ModifiedDateTime, OLIOrdDetails.Validity, 0 AS NoOfLimitMods, OLIOrdDetails.Quantity, OLIOrdDetails.Price, OLIOrdDetails.TriggerPrice, OLIOrdDetails.DisclosedQty, OLIOrdDetails.Status"

            If StrikePremium = True Then
                Query = Query & ", OLIOrdDetails.Filler1"
            Else
                Query = Query & ", 1 AS LimitModifications"
            End If

            Query = Query & ", IIf([TerminalDetails].[UserFld2]='770002','BROKER','CLIENT') AS ClientorBrokerOrderSource, OLIOrdDetails.ProCli"
            Query = Query & " FROM OLIOrdDetails LEFT JOIN TerminalDetails ON OLIOrdDetails.TerminalID = TerminalDetails.TerminalID"
            ' c_NNFClientCode is inserted without escaping as a Like prefix followed by the %
            ' wildcard, so any wildcard characters it holds also act as patterns.
            Query = Query & " WHERE (((OLIOrdDetails.NNFClientCode) Like '" & c_NNFClientCode & "%') AND ((OLIOrdDetails.NoOfLimitMods)=0 AND (OLIOrdDetails.ActivityType)=0)"
            Query = Query & " AND ((OLIOrdDetails.BuySell) Like 'B') AND ((OLIOrdDetails.ExchangeConfirmation) Like 'NEW')"
            Query = Query & "AND (OLIOrdDetails.ValidityDate) = " & clsUtility.Date2StringFormat(TransactionDate) & ")"
            Query = Query & " GROUP BY OLIOrdDetails.NNFClientCode, OLIOrdDetails.OrderNo, OLIOrdDetails.TransactionCode"
            If StrikePremium = True Then
                Query = Query & ", DateDiff(" & dq & "seconds" & dq & ",'1970-01-01 05:30:00',OLIOrdDetails.OrderEntryDateTime)"
            End If
            Query = Query & ", OLIOrdDetails.OrderEntryDateTime"
            Query = Query & ", OLIOrdDetails.Validity, Quantity, Price, OLIOrdDetails.TriggerPrice, OLIOrdDetails.DisclosedQty, OLIOrdDetails.Status"
            If StrikePremium = True Then
                Query = Query & ", OLIOrdDetails.Filler1"
            End If
            Query = Query & ", [TerminalDetails].[UserFld2]"

            Query = Query & ", "
            Query = Query & "UNION ALL SELECT OLIOrdDetails.NNFClientCode AS ClientCode, OLIOrdDetails.OrderNo, OLIOrdDetails.TransactionCode, Count(OLIOrdDetails.ClientCode) AS CountOFClientCode"


            If StrikePremium = True Then
                Query = Query & ", DateDiff(" & dq & "seconds" & dq & ",'1970-01-01 05:30:00',OLIOrdDetails.OrderEntryDateTime) AS Fld1"
            End If

            Query = Query & ", OLIOrdDetails.OrderEntryDateTime"

            Query = Query & ", ' ' AS ModifiedDateTime, OLIOrdDetails.Validity, 0 AS NoOfLimitMods, OLIOrdDetails.Quantity, OLIOrdDetails.Price, OLIOrdDetails.TriggerPrice, OLIOrdDetails.DisclosedQty, OLIOrdDetails.Status"

            If StrikePremium = True Then
                Query = Query & ", OLIOrdDetails.Filler1"
            Else : Query = Query & ", 1 AS LimitModifications"
            End If

            Query = Query & ", IIf([TerminalDetails].[UserFld2]='770002','BROKER','CLIENT') AS ClientorBrokerOrderSource, OLIOrdDetails.ProCli"
            Query = Query & " FROM OLIOrdDetails LEFT JOIN TerminalDetails ON OLIOrdDetails.TerminalID = TerminalDetails.TerminalID"
            Query = Query & " WHERE (((OLIOrdDetails.NoOfLimitMods)=0 AND (OLIOrdDetails.ActivityType)=0) AND ((OLIOrdDetails.BuySell) Like 'B')"
            Query = Query & " AND ((OLIOrdDetails.ExchangeConfirmation) Like 'NEW') AND (OLIOrdDetails.ValidityDate)=" & clsUtility.Date2StringFormat(TransactionDate) & ")"
            Query = Query & " AND OLIOrdDetails.ProCli = 'PRO'"
            ' Order By 1 sorts the whole UNION result by its first column.
            Query = Query & " Order By 1"

            dtResult = New DataTable
            Dim ErrorMessage As String = String.Empty
            ' ExecuteSQL receives the first-line data string kept in DataStringValue, not the full
            ' DataString.
            dtResult = ExecuteSQL(Query, UserLoginID, UserPassword, DataStringValue, ErrorMessage)
            ' Success is judged by whether UserSuccess appears anywhere in the text left in
            ' ErrorMessage. When it does not, that text becomes the error field and the table is
            ' dropped.
            If InStr(ErrorMessage, UserSuccess) = 0 Then
                RKTerminalSummaryErrorMessage = ErrorMessage
                Return Nothing
            End If
        Catch ex As Exception
            ' Any exception inside the Try, such as a BranchCode parse failure, ends here and
            ' becomes the error message, and the caller gets Nothing.
            RKTerminalSummaryErrorMessage = ex.Message
            Return Nothing
        End Try

        ' dtResult is returned only after both the import and the query report success.
        Return dtResult
    End Function
    ''' <summary>A double quote, around the DateDiff interval name.</summary>
    Private Const dq As String = Chr(34)

    ''' <summary>The message the import step left (its ErrorMessage).</summary>
    Private Function ImportErrorMessage() As String
        ' This reads the class-level ErrorMessage member, not the local variable of the same name
        ' declared in TerminalSummary.
        Return ErrorMessage
    End Function

End Class
