' Builds a client follow-up margin table. It stores the credentials and one field of the
' pipe-delimited data string, then imports records. It runs a margin process using a stored
' procedure name and passes that output to RunFollowup. Finally it adds computed columns to
' _resultTable. ClientFollowupErrorMessage reports the outcome and holds PROCESS_COMPLETED on
' success. Every failure path inside the Try returns UccConitaints instead of the result table.
' The computed columns assume that GroupId, Span, TotalMargin, CashMargin, CreditAmount, DPholding
' and the NetWoHC variants are already present in _resultTable by then.
Imports LDRakshakDll.Apex.LDRakshak.Dll.clsnotificationAssemblyBase
Imports LDRakshakDll.Apex.LDRakshak.Dll.clsProtectAssembly
Imports LDRakshakDll.Apex.LDRakshak.Dll.clsFormatDate


Partial Public NotInheritable Class clsClientFollowup
    Inherits ApexClass

    Public ClientFollowupErrorMessage As String = String.Empty
    Public ClientFollowupSquqreOffErrorMessage As String = String.Empty
    Public ClientFollowupZoom As New DataTable

    Private _loginId As String
    Private _password As String
    Private _decodedDataString As String
    Private _resultTable As New DataTable
    Private _outputDirectory As String
    Private _errorText As String = String.Empty


    Public Function ClientFollowup(ByVal LoginId As String _
                                , ByVal Password As String _
                                , ByVal DataString As String _
                                , ByVal LocalOutPutDirectory As String _
                                , ByVal CalledFrom As String _
                                , ByVal BranchCode As String _
                                , ByVal IgnoreFO As Boolean _
                                , ByVal InclFOMTMInND As Boolean _
                                , ByVal IncludeTodaysCr As Boolean _
                                , ByVal IgnoreHairCut As Boolean _
                                , ByVal ComputerName As String _
                                , ByVal IncludeSpanOnNetDebit As Boolean _
                                , ByVal SQOFFPrecentage As Decimal _
                                , ByVal OnlyTraded As Boolean _
                                , ByVal OutShortPenalty As Decimal) As DataTable

        _loginId = LoginId
        _password = Password
        ' Takes the twelfth pipe-separated field. This runs before the Try, so a DataString that
        ' is Nothing or has fewer than twelve fields throws to the caller instead of setting an
        ' error message.
        _decodedDataString = DataString.Split(New Char() {"|"})(11)
        _outputDirectory = LocalOutPutDirectory

        Try

            ' On import failure the message becomes the object's ToString text and UccConitaints
            ' is returned, so no margin processing runs.
            If TryImportRecords(_loginId, _password, DataString, _outputDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                ClientFollowupErrorMessage = Me.ToString
                Return UccConitaints
            End If

            Dim mvarOutPutString As String
            Dim mvarStoredProcedure As String = PropClientFollowup
            mvarOutPutString = MTFClientDtl.MarginProcessAll(mvarStoredProcedure, IgnoreFO, IncludeTodaysCr, IgnoreHairCut, OnlyTraded, OutShortPenalty)

            RunFollowup(mvarOutPutString)

            ' Resets the message, then appends _errorText. Any non-blank text in _errorText at
            ' this point ends the call before the result table is altered.
            ClientFollowupErrorMessage = String.Empty
            ClientFollowupErrorMessage = ClientFollowupErrorMessage & _errorText
            If ClientFollowupErrorMessage.Trim <> "" Then Return UccConitaints

            ' GroupId becomes the key, so duplicate GroupId values raise an exception here, which
            ' the Catch turns into a MARGIN_REPORT_ERROR message.
            _resultTable.PrimaryKey = New DataColumn() {_resultTable.Columns("GroupId")}

            _resultTable.Columns.Add("DPHoldingWoHC", GetType(Decimal))
            _resultTable.Columns.Add("NetByDebit", GetType(Decimal))
            _resultTable.Columns.Add("SponsorPlus10", GetType(Decimal))
            _resultTable.Columns.Add("MarginPlusSpan", GetType(Decimal))
            _resultTable.Columns.Add("NetWDebitCash", GetType(Decimal))
            _resultTable.Columns.Add("ZeroList", GetType(Decimal))
            _resultTable.Columns.Add("NoHaircut", GetType(Decimal))
            _resultTable.Columns.Add("Sponsor", GetType(Decimal))

            _resultTable.Columns("NetByDebit").DefaultValue = 0
            _resultTable.Columns("DPHoldingWoHC").DefaultValue = 0
            _resultTable.Columns("SponsorPlus10").DefaultValue = 0
            _resultTable.Columns("MarginPlusSpan").DefaultValue = 0
            _resultTable.Columns("NetWDebitCash").DefaultValue = 0
            _resultTable.Columns("ZeroList").DefaultValue = 0
            _resultTable.Columns("NoHaircut").DefaultValue = 0
            _resultTable.Columns("Sponsor").DefaultValue = 0

            ' The two flags pick one of four source columns for NetByDebit. For example,
            ' InclFOMTMInND False with IncludeSpanOnNetDebit True copies NetWoHCSp. A source
            ' column that does not exist raises an exception when the expression is assigned.
            If InclFOMTMInND = False Then
                If IncludeSpanOnNetDebit Then
                    _resultTable.Columns("NetByDebit").Expression = "NetWoHCSp"
                Else
                    _resultTable.Columns("NetByDebit").Expression = "NetWoHC"
                End If
            Else
                If IncludeSpanOnNetDebit Then
                    _resultTable.Columns("NetByDebit").Expression = "NetWoHCFOMTMSp"
                Else
                    _resultTable.Columns("NetByDebit").Expression = "NetWoHCFOMTM"
                End If
            End If

            ' A positive percentage scales CreditAmount up; for example, 20 gives
            ' CreditAmount/(20/100.00), so 500 becomes 2500. Zero or a negative value leaves
            ' CreditAmount unchanged and never divides by zero.
            If SQOFFPrecentage > 0 Then
                Dim mvarZeroList As String = String.Format("CreditAmount/({0}/100.00)", SQOFFPrecentage)
                _resultTable.Columns("ZeroList").Expression = mvarZeroList
            Else
                _resultTable.Columns("ZeroList").Expression = "CreditAmount"
            End If

            _resultTable.Columns("Sponsor").Expression = "Span"
            ' Span grossed up by ten percent, e.g. 200 becomes 220.
            _resultTable.Columns("SponsorPlus10").Expression = "Span*1.1"
            _resultTable.Columns("MarginPlusSpan").Expression = "TotalMargin+Span"
            _resultTable.Columns("NoHaircut").Expression = "TotalMargin-CashMargin"
            ' Holding less a 15 percent haircut, e.g. 1000 becomes 850, stored in a Decimal column.
            _resultTable.Columns("DPHoldingWoHC").Expression = "DPholding-(DPholding*15/100)"
            ' Cash margin net of credit, e.g. 1000 cash and 300 credit gives 700.
            _resultTable.Columns("NetWDebitCash").Expression = "CashMargin-CreditAmount"

            ' This marker differs from the empty string set earlier and tells callers the table
            ' was built.
            ClientFollowupErrorMessage = "PROCESS_COMPLETED"
            Return _resultTable
        Catch ex As Exception
            ' Any exception in the Try, including the key and expression errors above, is reported
            ' with the SCRA50 code and the current time, and UccConitaints is returned.
            ClientFollowupErrorMessage = PrepareFailString("MARGIN_REPORT_ERROR", ex.Message, "SCRA50", Now)
            Return UccConitaints
        End Try

    End Function

End Class
