Imports System.Reflection


''' <summary>
''' Sealed subclass of ApexClass that runs the long/short option query through members not declared
''' in this class (TryImportRecords, ErrorMessage, ServerAddress, AccessToken, ClientId,
''' GetLongShortOp). Every value it uses is stored in instance fields, so an instance reflects only
''' the most recent call and should not serve two calls at once.
''' </summary>
Public NotInheritable Class clsLongShortOption : Inherits ApexClass

#Region "CTOR & Variables"

    ''' <summary>
    ''' The constructor sets nothing; all state is assigned inside LongShortOption on each call.
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' fUserName and fPassword are copied from the LoginId and Password arguments and passed
    ''' unchanged to both TryImportRecords and GetLongShortOp.
    ''' </summary>
    Dim fUserName As String
    Dim fPassword As String

    ''' <summary>
    ''' Holds only the seventeenth Chr(167)-separated field of the caller's DataString, not the
    ''' whole string; GetLongShortOp receives this extracted part, while TryImportRecords receives
    ''' the full string.
    ''' </summary>
    Dim _DataString As String
    ''' <summary>
    ''' Formatted into the query text by both LongShortOption and ArrangeTableCoulumns, so it must
    ''' be assigned before ArrangeTableCoulumns runs.
    ''' </summary>
    Dim _TransactionDate As Date

    ''' <summary>
    ''' Public error text that callers read when a method returns Nothing. Every failure path in
    ''' LongShortOption sets it, and the success path resets it, so text from an earlier call does
    ''' not linger.
    ''' </summary>
    Public LongShortErrorMessage As String = String.Empty
    ''' <summary>
    ''' Source rows that completeLongShortOption merges into fBhavcopyDataTable; nothing in this
    ''' class fills it, so the caller must populate it first.
    ''' </summary>
    Public LongShortOptionzoom As New DataTable

    Dim fAccessControlDir As String = String.Empty
    ''' <summary>
    ''' Shared result table: LongShortOption stores GetLongShortOp's result here and returns that
    ''' same instance, and completeLongShortOption replaces it with a new table, so whichever runs
    ''' last decides its contents.
    ''' </summary>
    Dim fBhavcopyDataTable As New DataTable
    ''' <summary>
    ''' Copied from the InclStrikePrice argument; it decides whether the four conditional query
    ''' fragments are appended.
    ''' </summary>
    Dim _InclStrikePrice As Boolean


#End Region

#Region "Methods"

    ''' <summary>
    ''' Stores the arguments in fields, runs TryImportRecords, builds the query text, and passes it
    ''' to GetLongShortOp, whose table becomes the result. The method returns Nothing with
    ''' LongShortErrorMessage set if the import fails, if fLSFilePath carries the failure marker, or
    ''' if anything throws. Fields keep the values from this call even when it fails.
    ''' </summary>
    Public Function LongShortOption(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal Exchange As String, ByVal InclStrikePrice As Boolean, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Try


            fUserName = LoginId
            fPassword = Password

            ' Split(Chr(167))(16) needs at least 17 fields: with 16 fields, index 16 does not
            ' exist and an IndexOutOfRangeException goes to the Catch below. A Nothing DataString
            ' fails the same way with a NullReferenceException.
            _DataString = DataString.Split(Chr(167))(16)

            _TransactionDate = TransactionDate

            fAccessControlDir = LocalOutPutDirectory
            _InclStrikePrice = InclStrikePrice

            Dim SQLSelect As String = String.Empty

            ' The import must succeed before the query is built. On False, the base class's
            ' ErrorMessage is copied into LongShortErrorMessage and no query is attempted.
            If TryImportRecords(fUserName, fPassword, DataString, fAccessControlDir, CalledFrom, BranchCode, ComputerName) = False Then

                LongShortErrorMessage = Me.ErrorMessage

                Return Nothing

            End If

            ' The query is assembled by appending fragments in a fixed order, so inserting or
            ' moving a piece shifts everything that follows it.
            SQLSelect = ""

            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            ' This is the first of four fragments added only when _InclStrikePrice is True (the
            ' others follow below). They are toggled together, so changing one usually means
            ' changing the matching ones.
            If _InclStrikePrice = True Then SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            If _InclStrikePrice = True Then SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            If _InclStrikePrice = True Then SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            If _InclStrikePrice = True Then SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            ' After the fixed fragments come the server address, then the access token, then the
            ' date, exchange and optional client; ArrangeTableCoulumns puts the token before the
            ' address.
            SQLSelect = SQLSelect & ServerAddress
            SQLSelect = SQLSelect & AccessToken.Replace("", "")
            ' The transaction date is inserted through ToString with a fixed format string, so the
            ' query never depends on the machine's regional date settings.
            SQLSelect = SQLSelect & "" & _TransactionDate.ToString("") & ""
            ' Single quotes in Exchange are doubled so the value stays inside a SQL string
            ' literal; for example, A'B becomes A''B.
            SQLSelect = SQLSelect & "" & Replace(Exchange, "'", "''") & ""
            ' The client fragment is added only when ClientId is non-blank after trimming. VB's
            ' Trim function returns an empty string for Nothing, so a Nothing ClientId simply
            ' skips this step. Quotes are doubled here as well.
            If Trim(ClientId) <> "" Then SQLSelect = SQLSelect & Replace(ClientId, "'", "''").Replace("", "")
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""
            SQLSelect = SQLSelect & ""

            ' Starts empty and is handed to GetLongShortOp with the query. Afterwards, its first
            ' two characters are compared with a fixed marker, and when they differ, the text from
            ' the third character onward becomes the error message.
            Dim fLSFilePath As String = String.Empty

            ' The returned table is kept in the shared field as well as returned, so a later
            ' completeLongShortOption call on the same instance replaces it.
            fBhavcopyDataTable = GetLongShortOp(SQLSelect, fUserName, fPassword, _DataString, fLSFilePath)

            ' Mid(s, 1, 2) takes the first two characters and Mid(s, 3) the rest; for a value such
            ' as XYabc, the prefix is XY and the message part is abc.
            If Mid(fLSFilePath, 1, 2) <> "" Then

                LongShortErrorMessage = "" & Mid(fLSFilePath, 3)

                Return Nothing

            End If

            ' Resetting the message on success lets callers treat a non-empty message together
            ' with a Nothing result as a failure of this call only.
            LongShortErrorMessage = ""

            Return fBhavcopyDataTable

        Catch ex As Exception
            ' StackTrace(ex, True) includes file information. The last frame of an exception's
            ' trace is the method that caught it, so the reported line lies in this method.
            ' Without debug symbols, GetFileLineNumber returns 0.
            Dim st As New StackTrace(ex, True)
            Dim lineNumber As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()
            ' The error text joins the exception message, this method's name from reflection, and
            ' the line number, so the source of a failure can be located from the message alone.
            LongShortErrorMessage = "" & ex.Message & "" & MethodBase.GetCurrentMethod().Name & "" & lineNumber
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds fBhavcopyDataTable as 15 columns (three untyped, twelve Double) keyed on one
    ''' column. It then walks LongShortOptionzoom: a row whose key already exists adds its twelve
    ''' numeric values into the existing row, and any other row is appended whole. The result is one
    ''' row per key holding totals.
    ''' </summary>
    Private Sub completeLongShortOption()
        Try
            fBhavcopyDataTable = New DataTable

            fBhavcopyDataTable.Columns.Add("")
            fBhavcopyDataTable.Columns.Add("")
            fBhavcopyDataTable.Columns.Add("")
            fBhavcopyDataTable.Columns.Add("", GetType(Double))
            fBhavcopyDataTable.Columns.Add("", GetType(Double))
            fBhavcopyDataTable.Columns.Add("", GetType(Double))
            fBhavcopyDataTable.Columns.Add("", GetType(Double))
            fBhavcopyDataTable.Columns.Add("", GetType(Double))
            fBhavcopyDataTable.Columns.Add("", GetType(Double))
            fBhavcopyDataTable.Columns.Add("", GetType(Double))
            fBhavcopyDataTable.Columns.Add("", GetType(Double))
            fBhavcopyDataTable.Columns.Add("", GetType(Double))
            fBhavcopyDataTable.Columns.Add("", GetType(Double))
            fBhavcopyDataTable.Columns.Add("", GetType(Double))
            fBhavcopyDataTable.Columns.Add("", GetType(Double))

            ' The primary key lets the Select lookup below find at most one row. Adding a second
            ' row with the same key would throw a ConstraintException, which the Catch records.
            fBhavcopyDataTable.PrimaryKey = New DataColumn() {fBhavcopyDataTable.Columns("")}

            For intRowCounter As Integer = 0 To LongShortOptionzoom.Rows.Count - 1

                ' The filter is built by concatenating the source row's key value into the
                ' expression, so a value containing a quote character can make the expression
                ' invalid and throw, ending the merge early.
                Dim drFound() As DataRow = fBhavcopyDataTable.Select("" & LongShortOptionzoom.Rows(intRowCounter).Item("") & "")

                If drFound.Length > 0 Then

                    Dim rowIndex As Integer = 0
                    ' Select returns rows belonging to fBhavcopyDataTable itself, so IndexOf
                    ' always finds a valid position for drFound(0).
                    rowIndex = fBhavcopyDataTable.Rows.IndexOf(drFound(0))

                    ' Each of these twelve lines adds the incoming value to the running total in
                    ' place. For example, an existing 10 plus an incoming 5 stores 15. The
                    ' operands are Object, so the addition is resolved at run time.
                    fBhavcopyDataTable.Rows(rowIndex).Item("") = fBhavcopyDataTable.Rows(rowIndex).Item("") + LongShortOptionzoom.Rows(intRowCounter).Item("")
                    fBhavcopyDataTable.Rows(rowIndex).Item("") = fBhavcopyDataTable.Rows(rowIndex).Item("") + LongShortOptionzoom.Rows(intRowCounter).Item("")
                    fBhavcopyDataTable.Rows(rowIndex).Item("") = fBhavcopyDataTable.Rows(rowIndex).Item("") + LongShortOptionzoom.Rows(intRowCounter).Item("")
                    fBhavcopyDataTable.Rows(rowIndex).Item("") = fBhavcopyDataTable.Rows(rowIndex).Item("") + LongShortOptionzoom.Rows(intRowCounter).Item("")
                    fBhavcopyDataTable.Rows(rowIndex).Item("") = fBhavcopyDataTable.Rows(rowIndex).Item("") + LongShortOptionzoom.Rows(intRowCounter).Item("")
                    fBhavcopyDataTable.Rows(rowIndex).Item("") = fBhavcopyDataTable.Rows(rowIndex).Item("") + LongShortOptionzoom.Rows(intRowCounter).Item("")
                    fBhavcopyDataTable.Rows(rowIndex).Item("") = fBhavcopyDataTable.Rows(rowIndex).Item("") + LongShortOptionzoom.Rows(intRowCounter).Item("")
                    fBhavcopyDataTable.Rows(rowIndex).Item("") = fBhavcopyDataTable.Rows(rowIndex).Item("") + LongShortOptionzoom.Rows(intRowCounter).Item("")
                    fBhavcopyDataTable.Rows(rowIndex).Item("") = fBhavcopyDataTable.Rows(rowIndex).Item("") + LongShortOptionzoom.Rows(intRowCounter).Item("")
                    fBhavcopyDataTable.Rows(rowIndex).Item("") = fBhavcopyDataTable.Rows(rowIndex).Item("") + LongShortOptionzoom.Rows(intRowCounter).Item("")
                    fBhavcopyDataTable.Rows(rowIndex).Item("") = fBhavcopyDataTable.Rows(rowIndex).Item("") + LongShortOptionzoom.Rows(intRowCounter).Item("")
                    fBhavcopyDataTable.Rows(rowIndex).Item("") = fBhavcopyDataTable.Rows(rowIndex).Item("") + LongShortOptionzoom.Rows(intRowCounter).Item("")

                Else

                    ' The fifteen values are positional and must line up with the column order
                    ' above. Values going into Double columns are converted on insert, and a
                    ' non-numeric value throws an exception that the Catch handles.
                    fBhavcopyDataTable.Rows.Add(New Object() {LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item(""), _
                                                              LongShortOptionzoom.Rows(intRowCounter).Item("")})

                End If

            Next

        Catch ex As Exception
            ' As in LongShortOption, the message records the method name and line, but nothing is
            ' returned, so rows merged before the failure stay in fBhavcopyDataTable.
            Dim st As New StackTrace(ex, True)
            Dim lineNumber As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()
            LongShortErrorMessage = "" & ex.Message & "" & MethodBase.GetCurrentMethod().Name & "" & lineNumber
        End Try

    End Sub

    ''' <summary>
    ''' Concatenates fixed fragments, the access token, server address, formatted transaction date,
    ''' DebitFuturesLongS and optional client id into a local string. The string is neither stored
    ''' in a field nor returned.
    ''' </summary>
    Private Sub ArrangeTableCoulumns()
        Dim DebitFuturesLongS As String
        Dim TableColumnsString As String = ""

        ' Assigned once from a constant and later inserted between fixed fragments at its one use,
        ' without any quote doubling.
        DebitFuturesLongS = ""

        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & AccessToken.Replace("", "")
        TableColumnsString = TableColumnsString & ServerAddress
        TableColumnsString = TableColumnsString & "" & _TransactionDate.ToString("") & ""
        TableColumnsString = TableColumnsString & "" & DebitFuturesLongS & ""
        ' Unlike Trim(ClientId) in LongShortOption, ClientId.Trim throws a NullReferenceException
        ' when ClientId is Nothing, and there is no Try block here, so the exception reaches the
        ' caller.
        If ClientId.Trim <> "" Then TableColumnsString = TableColumnsString & ClientId.Replace("", "")
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""
        TableColumnsString = TableColumnsString & ""

    End Sub

#End Region

End Class
