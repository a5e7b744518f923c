''' <summary>
''' Runs an auto square-off pass for a list of clients on top of the SpanCalculate base class.
''' AutoSquareOff first imports records through the base class, then fetches position rows for the
''' requested clients with GetDataTable. For each client it walks that client's rows, sends each
''' qualifying row through ExecuteQuery, and subtracts the two values it then reads from
''' SummaryWiseSpanNSEF row 0 from the client's collateral. Rows whose charge fits within the
''' remaining collateral go into a 21-column result table, and a second pass writes each client's
''' SAPM total onto all of that client's rows. The call's inputs are kept in instance fields, so two
''' calls running on one instance at the same time would share them. The result table is returned,
''' or Nothing on failure, with status text left in AutoSquareOffErrorMessage.
''' </summary>
Public NotInheritable Class ClsFoUtiliAutoSquareOff
    Inherits SpanCalculate

    ''' <summary>
    ''' Every return path of AutoSquareOff overwrites this field. An import failure copies the base
    ''' ErrorMessage into it. Success sets it to a fixed status text. An exception sets it to the
    ''' exception text, the method name and a line number. Callers therefore read it after both
    ''' successful and failed calls.
    ''' </summary>
    Public AutoSquareOffErrorMessage As String = String.Empty

    ''' <summary>
    ''' These three fields are copied from the AutoSquareOff arguments at the start of each call.
    ''' They are then reused for the GetDataTable request and for every SummaryData string built
    ''' later in that call.
    ''' </summary>
    Private userID As String
    Private userPWD As String
    Private encryptionKey As String

    ''' <summary>
    ''' Formatted as dd/MMM/yyyy wherever it is placed into a request string.
    ''' </summary>
    Private LogDate As DateTime
    Private lookInDate As DateTime

    Private urlLoggedIn As Boolean
    Private FileLoggedIn As Boolean

    Private lastResult As New DataTable
    Private LogDetailsDataTable As New DataTable
    Private lookInDataTable As New DataTable
    Private GrossExposureDataTable As New DataTable
    Private SqlExe As String = String.Empty
    Private fileNameAutoSquareOffFinvsnse As String = String.Empty
    Private LocalOutPutDirectoryLookIn As String = String.Empty
    Private finalString As String = String.Empty
    Private strSapm As String = String.Empty

    Public Function AutoSquareOff(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String,
                                  ByVal TransactionDate As DateTime, ByVal LocalOutPutDirectory As String,
                                  ByVal CalledFrom As String, ByVal BranchCode As String,
                              ByVal ClientData As String, ByVal ComputerName As String) As DataTable
        Try
            userID = LoginId
            userPWD = Password
            encryptionKey = DataString
            LogDate = TransactionDate
            LocalOutPutDirectoryLookIn = LocalOutPutDirectory
            Dim SummaryData As String = String.Empty
            Dim WatchDetail As String = String.Empty
            Dim lookin As New DataTable
            Dim finalvalue As Boolean
            ' A False result here means the import failed. The base class message is copied out and
            ' Nothing is returned before any client is examined.
            finalvalue = TryImportRecords(userID, userPWD, DataString, LocalOutPutDirectoryLookIn, CalledFrom, BranchCode, ComputerName)
            ' No result table is built on this path, so the caller gets Nothing together with the
            ' copied message.
            If Not finalvalue Then
                AutoSquareOffErrorMessage = ErrorMessage
                Return Nothing
            End If

            ' ClientData holds comma-separated entries of the form code|collateral. For "C1|5000,
            ' C2|0" this loop yields "C1,C2,". Every entry appends a comma, so the list is never
            ' empty once the loop has run.
            Dim ClientList As String = String.Empty
            For index As Integer = 0 To ClientData.Split(","c).Length - 1
                ClientList += ClientData.Split(","c)(index).Trim.Split("|"c)(0) & ","
            Next

            WatchDetail = ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += "" & LogDate.ToString("dd/MMM/yyyy") & ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            WatchDetail += ""
            If ClientList <> "" Then WatchDetail += "" & Replace(ClientList, ",", "") & ""
            WatchDetail += ""
            WatchDetail += ""

            Dim ErrorDetail As String = String.Empty
            ' The lookup request is sent with the same credentials and key as the import. The rows
            ' it returns are later filtered by their Client column.
            lookin = GetDataTable(WatchDetail, userID, userPWD, encryptionKey, ErrorDetail)

            Dim TotalSapm As Double = 0
            ' The result table has 21 columns, nine of them typed Decimal. Both Rows.Add calls
            ' below pass 21 values in this exact column order, so adding or moving a column means
            ' changing both calls.
            Dim Squaredoffclientlist As New DataTable
            Squaredoffclientlist.Columns.Add("")
            Squaredoffclientlist.Columns.Add("")
            Squaredoffclientlist.Columns.Add("")
            Squaredoffclientlist.Columns.Add("", GetType(Decimal))
            Squaredoffclientlist.Columns.Add("")
            Squaredoffclientlist.Columns.Add("")
            Squaredoffclientlist.Columns.Add("")
            Squaredoffclientlist.Columns.Add("")
            Squaredoffclientlist.Columns.Add("", GetType(Decimal))
            Squaredoffclientlist.Columns.Add("")
            Squaredoffclientlist.Columns.Add("")
            Squaredoffclientlist.Columns.Add("", GetType(Decimal))
            Squaredoffclientlist.Columns.Add("", GetType(Decimal))
            Squaredoffclientlist.Columns.Add("", GetType(Decimal))
            Squaredoffclientlist.Columns.Add("")
            Squaredoffclientlist.Columns.Add("", GetType(Decimal))
            Squaredoffclientlist.Columns.Add("")
            Squaredoffclientlist.Columns.Add("", GetType(Decimal))
            Squaredoffclientlist.Columns.Add("", GetType(Decimal))
            Squaredoffclientlist.Columns.Add("", GetType(Decimal))
            Squaredoffclientlist.Columns.Add("")

            Dim SapmDetail As String = String.Empty
            SummaryData = userID & "" & userPWD & "" & encryptionKey & "" & LogDate.ToString("dd/MMM/yyyy") & "" & SapmDetail & ""

            Dim longSpanND As Double = 0
            Dim NSEFCollateralValue As Double = 0
            Dim PreviousCollateralValue As Double = 0
            Dim longSpanNECD As Double = 0
            Dim shortSpanNECD As Double = 0
            Dim rowIndex As Double = 0
            Dim lookInFilterdatarow() As DataRow
            Dim firstTimeFlag As Boolean

            ' ClientData is split again for each entry. An entry without a "|" makes the index (1)
            ' lookup throw, which sends control to the Catch block.
            For index As Integer = 0 To ClientData.Split(","c).Length - 1
                ' The client code is placed between quotes in a DataTable filter expression. A
                ' code that contains an apostrophe ends the literal early, Select throws, and the
                ' Catch block handles it.
                lookInFilterdatarow = lookin.Select("Client ='" & ClientData.Split(","c)(index).Trim.Split("|"c)(0) & "'")
                ' Val returns 0 for non-numeric text, so entries whose collateral is zero,
                ' negative or unreadable are skipped. Clients with no matching lookup rows are
                ' skipped at the next test.
                If Val(ClientData.Split(","c)(index).Trim.Split("|"c)(1)) > 0 Then
                    If lookInFilterdatarow.Length > 0 Then
                        ' Collateral is reset for each client and carried across that client's
                        ' rows. Each row's charge is therefore taken from whatever the earlier
                        ' rows of the same client left over.
                        NSEFCollateralValue = Val(ClientData.Split(","c)(index).Trim.Split("|"c)(1))
                        firstTimeFlag = True
                        For Each lookInRow As DataRow In lookInFilterdatarow
                            ' Collateral is restored whenever a subtraction would go negative, so
                            ' it never drops below zero. Once it reaches exactly zero, the
                            ' client's remaining rows are skipped.
                            If NSEFCollateralValue > 0 Then
                                rowIndex = 0
                                ' The row's position is looked up so the same row can be addressed
                                ' through lookin.Rows in the statements below.
                                rowIndex = lookin.Rows.IndexOf(lookInRow)
                                SapmDetail = ""
                                SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                SapmDetail += ""
                                SapmDetail += ""
                                SapmDetail += ""
                                SapmDetail += ""
                                SapmDetail += ""
                                SapmDetail += ""
                                SapmDetail += ""
                                SapmDetail += ""
                                SapmDetail += ""
                                SapmDetail += ""
                                SummaryData = userID & "" & userPWD & "" & encryptionKey & "" & LogDate.ToString("dd/MMM/yyyy") & "" & "" & "" & SapmDetail & "" & lookin.Rows(CInt(rowIndex)).Item("") & ""

                                ' A row is sent for calculation only when the first value is
                                ' positive, or when the second is negative and the third is
                                ' nonzero. Rows failing both tests add nothing to the result. VB's
                                ' Or and And evaluate every operand here.
                                If lookin.Rows(CInt(rowIndex)).Item("") > 0 Or (lookin.Rows(CInt(rowIndex)).Item("") < 0 And lookin.Rows(CInt(rowIndex)).Item("") <> 0) Then
                                    Console.WriteLine("" & Now)
                                    ' SummaryWiseSpanNSEF row 0 is read right after this call, so
                                    ' the call must stay ahead of the subtraction.
                                    ExecuteQuery(SummaryData)
                                    Console.WriteLine("" & Now)
                                    ' The value before the charge is kept so that a subtraction
                                    ' which goes negative can be undone.
                                    PreviousCollateralValue = NSEFCollateralValue
                                    ' Example: collateral 1000 with span values 200 and 100 leaves
                                    ' 700, and one row is added below carrying 700. With values
                                    ' 900 and 300 the result is -200, so the value goes back to
                                    ' 1000 and the loop below runs.
                                    NSEFCollateralValue = NSEFCollateralValue - SummaryWiseSpanNSEF.Rows(0).Item("") - SummaryWiseSpanNSEF.Rows(0).Item("")
                                    If NSEFCollateralValue < 0 Then
                                        NSEFCollateralValue = PreviousCollateralValue
                                        ' Each pass rebuilds the request for the same row, runs it
                                        ' again and charges the new span values. A row is added
                                        ' only while collateral stays nonnegative, and the loop
                                        ' exits on the first pass that would go negative. Example:
                                        ' from 1000 with charges of 400 on each pass, rows are
                                        ' added at 600 and 200, and the third pass restores 200
                                        ' and exits.
                                        Do
                                            SapmDetail = ""
                                            SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                            SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                            SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                            SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                            SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                            SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                            SapmDetail += "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                            SapmDetail += ""
                                            SapmDetail += ""
                                            SapmDetail += ""
                                            SapmDetail += ""
                                            SapmDetail += ""
                                            SapmDetail += ""
                                            SapmDetail += ""
                                            SapmDetail += ""
                                            SapmDetail += ""
                                            SapmDetail += ""
                                            SummaryData = userID & "" & userPWD & "" & encryptionKey & "" & LogDate.ToString("dd/MMM/yyyy") & "" & "" & "" & SapmDetail & "" & lookin.Rows(CInt(rowIndex)).Item("") & ""
                                            ExecuteQuery(SummaryData)
                                            PreviousCollateralValue = NSEFCollateralValue
                                            NSEFCollateralValue = NSEFCollateralValue - SummaryWiseSpanNSEF.Rows(0).Item("") - SummaryWiseSpanNSEF.Rows(0).Item("")
                                            If NSEFCollateralValue < 0 Then
                                                ' Restoring the value before exiting leaves the last
                                                ' nonnegative balance for this client's next row.
                                                NSEFCollateralValue = PreviousCollateralValue
                                                Exit Do
                                            End If
                                            Squaredoffclientlist.Rows.Add(lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item("") * lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                SummaryWiseSpanNSEF.Rows(0).Item("") + SummaryWiseSpanNSEF.Rows(0).Item(""),
                                                NSEFCollateralValue,
                                                lookin.Rows(CInt(rowIndex)).Item(""),
                                                lookin.Rows(CInt(rowIndex)).Item(""))
                                        Loop
                                    Else
                                        ' The charge fit on the first attempt, so exactly one
                                        ' result row is added, carrying the remaining collateral.
                                        Squaredoffclientlist.Rows.Add(lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            SummaryWiseSpanNSEF.Rows(0).Item("") + SummaryWiseSpanNSEF.Rows(0).Item(""),
                                            NSEFCollateralValue,
                                            lookin.Rows(CInt(rowIndex)).Item(""),
                                            lookin.Rows(CInt(rowIndex)).Item(""))
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            Next

            ' Set before the totalling pass. It stays as the status if that pass completes, and
            ' the Catch block replaces it otherwise.
            AutoSquareOffErrorMessage = "SapmNsef / NseCd /BseFo Data Added"

            Dim SapmFilter() As DataRow
            Dim rowPosition As Integer
            ' For each client, SAPM is summed across all of that client's result rows and the
            ' total is written into Volume on each of those rows. Example: SAPM values 10, 20 and
            ' 30 on rows 0 to 2 give Volume 60 on all three rows.
            For index As Integer = 0 To Squaredoffclientlist.Rows.Count - 1
                TotalSapm = 0
                ClientList = CStr(Squaredoffclientlist.Rows(index).Item("CLTCODE"))
                SapmFilter = Squaredoffclientlist.Select("Client ='" + ClientList + "'")
                For index1 As Integer = 0 To SapmFilter.Length - 1
                    TotalSapm += Val(SapmFilter(index1).Item("SAPM"))
                Next
                For index2 As Integer = 0 To SapmFilter.Length - 1
                    rowPosition = Squaredoffclientlist.Rows.IndexOf(SapmFilter(index2))
                    Squaredoffclientlist.Rows(rowPosition).Item("Volume") = TotalSapm
                Next
                ' The index is moved past the rest of the group so each client is totalled once.
                ' From row 0 with three matches it becomes 2, and Next moves it to 3. This relies
                ' on one client's rows being adjacent, which holds because the rows are added
                ' client by client, unless a code appears twice in ClientData.
                index = index + SapmFilter.Length - 1
            Next
            Return Squaredoffclientlist
        Catch ex As Exception
            Dim trace As New StackTrace(ex, True)
            ' The last frame of the exception's trace belongs to this method, where the exception
            ' was caught. The line number comes out as 0 when no debug symbols are available.
            Dim line As Integer = trace.GetFrame(trace.FrameCount - 1).GetFileLineNumber()
            AutoSquareOffErrorMessage = "Error Occured in ClsGrossExposureCalBSEFO Module:" + ex.Message + ":" + System.Reflection.MethodBase.GetCurrentMethod().Name + "" + line.ToString
            Return Nothing
        End Try
    End Function
End Class
