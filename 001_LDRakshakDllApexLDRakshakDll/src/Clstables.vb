' Returns daily hit records from HitData for a date range, optionally narrowed by customer, hit
' type and instrument; the commodity dashboard class here adds nothing to SpanCalculate.
' DailyHitReport first runs TryImportRecords, then builds and runs the query through
' GetRsFromAccessByString. Every failure path returns an empty DataTable and puts the reason in
' DailyHitErrorMessage.
Partial Public NotInheritable Class clsCommodityDashBoard_New
    Inherits SpanCalculate

End Class

Public NotInheritable Class ClsDailyHitReport
    Inherits ApexClass

    Private LoginId, PassWord, DataString, LocalOutPutDirectory As String
    Private Fromdate, ToDate As DateTime
    Dim Dt As New DataTable
    ''' <summary>
    ''' Set on every call: an error text, "No Record Found", or empty when rows came back.
    ''' </summary>
    Public DailyHitErrorMessage As String = String.Empty

    Public Function DailyHitReport(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal FromDate As Date, ByVal ToDate As Date, ByVal UserCode As String, ByVal OptionType As String, ByVal AccessType As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Dim rQueryStr As String
        Try
            Me.LoginId = LoginId
            Me.PassWord = PassWord
            Me.DataString = Decrypt(DataString, "DECRYPTION_KEY", True)
            Me.FromDate = FromDate
            Me.ToDate = ToDate
            Me.LocalOutPutDirectory = LocalOutPutDirectory
            rQueryStr = String.Empty
            Dt = New DataTable
            ' If the import fails, the query is never built and ErrorMessage from the base class
            ' is passed on.
            If Not TryImportRecords(LoginId, PassWord, DataString, LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) Then
                DailyHitErrorMessage = ErrorMessage
                Return New DataTable
            End If
            rQueryStr = rQueryStr & "select DailyHittype,ScripName,Instrument,expiry, CustomerCode, clientnm,contrCTR,contrval,Rate,premval, vdate from HitData where "
            ' The invariant culture and month-first pattern inside # delimiters keep the date
            ' literal the same whatever the machine's regional settings.
            rQueryStr = rQueryStr & "VDate>= #" & Me.FromDate.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "# and VDate<=#" & Me.ToDate.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "#"
            ' "ALL" is matched case-insensitively and skips the filter. Otherwise single quotes
            ' are doubled, so AB'C becomes AB''C inside the string literal.
            If Not UCase(UserCode) = "ALL" Then rQueryStr = rQueryStr & " and CustomerCode='" & Replace(UserCode, "'", "''") & "'"
            If Not UCase(OptionType) = "ALL" Then rQueryStr = rQueryStr & " and DailyHittype='" & Replace(OptionType, "'", "''") & "'"
            If Not UCase(AccessType) = "ALL" Then rQueryStr = rQueryStr & " and Instrument='" & Replace(AccessType, "'", "''") & "'"
            Dim ErrroMessage As String = String.Empty
            Dt = GetRsFromAccessByString(Me, rQueryStr, Me.LoginId, Me.PassWord, Me.DataString, Me.LocalOutPutDirectory, ErrroMessage)
            If Not ErrroMessage = String.Empty Then
                DailyHitErrorMessage = ErrroMessage
                Return New DataTable
            End If
            ' An empty result still returns the table but is flagged "No Record Found", so callers
            ' check the message rather than the row count.
            DailyHitErrorMessage = Microsoft.VisualBasic.IIf(Dt.Rows.Count = 0, "No Record Found", "")
            Return Dt
        Catch Ex As Exception
            DailyHitErrorMessage = Ex.Message
            Return New DataTable
        End Try
    End Function

End Class
