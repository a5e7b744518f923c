' Builds span summary tables for a dashboard by grouping the rows of DataTable176 and DataTable033
' on key columns. For each key it adds up two amount columns and their combined total. It then
' names those tables and takes named copies of the SummaryWiseSpan and ClientWiseSpan tables, plus
' DataTable176, into the DataTable160–173 fields. DataTable176, DataTable033 and every
' SummaryWiseSpan/ClientWiseSpan source must be filled before BuildSpanReport runs. Any exception
' is caught and turned into a message in TextField19 instead of reaching the caller.
Imports Support

Partial Public NotInheritable Class ClsMangementDashbord
    Inherits SpanCalculate

    ''' <summary>
    ''' Each call rebuilds DataTable032, DataTable036 and DataTable035 from scratch, so repeated
    ''' calls do not double-count earlier runs.
    ''' </summary>
    Private Sub BuildSpanReport()
        Try
            Dim firstValue As Double
            Dim secondValue As Double
            Dim RowIndex As Integer
            Dim drrowFound As DataRow()
            Dim rowJv1 As Integer
            Dim rowJv2 As Integer
            Dim RowIndexAgent As Integer
            Dim drrowAgent As DataRow()
            Dim rowJv3 As Integer

            ' DataTable032 groups DataTable176 rows by the column named by
            ' StringTable.GetString(184), and keeps one extra text column copied from the first
            ' row seen for each key.
            DataTable032 = New DataTable
            DataTable032.Columns.Add(StringTable.GetString(184))
            DataTable032.Columns.Add(StringTable.GetString(642), GetType(Decimal))
            DataTable032.Columns.Add(StringTable.GetString(651), GetType(Decimal))
            DataTable032.Columns.Add(StringTable.GetString(673015), GetType(Decimal))
            DataTable032.Columns.Add(StringTable.GetString(136369))
            ' The primary key makes Rows.Add throw on a duplicate key, so each loop below searches
            ' with Select first and only adds a row when no match exists.
            DataTable032.PrimaryKey = New DataColumn() {DataTable032.Columns(StringTable.GetString(184))}

            DataTable036 = New DataTable
            DataTable036.Columns.Add(StringTable.GetString(673026))
            DataTable036.Columns.Add(StringTable.GetString(642), GetType(Decimal))
            DataTable036.Columns.Add(StringTable.GetString(651), GetType(Decimal))
            DataTable036.Columns.Add(StringTable.GetString(673015), GetType(Decimal))
            DataTable036.PrimaryKey = New DataColumn() {DataTable036.Columns(StringTable.GetString(673026))}

            ' Unlike the other two tables, DataTable035 stores its amounts as Double, so the same
            ' summed values land in a different column type here.
            DataTable035 = New DataTable
            DataTable035.Columns.Add(StringTable.GetString(673164), GetType(String))
            DataTable035.Columns.Add(StringTable.GetString(642), GetType(Double))
            DataTable035.Columns.Add(StringTable.GetString(651), GetType(Double))
            DataTable035.Columns.Add(StringTable.GetString(673015), GetType(Double))
            DataTable035.PrimaryKey = New DataColumn() {DataTable035.Columns(StringTable.GetString(673164))}

            ' These starting values are overwritten at the top of every loop pass, so they only
            ' matter if a source table has no rows.
            firstValue = IntConstants.GetDouble(25640)
            secondValue = IntConstants.GetDouble(25648)

            ' The loop bounds come from IntConstants, and each pass folds one DataTable176 row
            ' into both DataTable032 and DataTable036.
            For RowIndex = IntConstants.GetInt32(25656) To DataTable176.Rows.Count - IntConstants.GetInt32(25660)
                ' The filter string is built by wrapping the row's key value between two
                ' StringTable fragments, so the match depends on that key's text form.
                drrowFound = DataTable032.Select(StringTable.GetString(673039) & DataTable176.Rows(RowIndex)(StringTable.GetString(184)) & StringTable.GetString(593))
                firstValue = IntConstants.GetDouble(25664)
                secondValue = IntConstants.GetDouble(25672)
                If drrowFound.Length > IntConstants.GetInt32(25680) Then
                    rowJv1 = IntConstants.GetInt32(25684)
                    ' IndexOf turns the matched DataRow back into a position so the running totals
                    ' can be updated in place.
                    rowJv1 = DataTable032.Rows.IndexOf(drrowFound(IntConstants.GetInt32(25688)))
                    firstValue = IntConstants.GetDouble(25692)
                    ' The first amount is taken from the row only when Val of it passes the
                    ' threshold check; otherwise it keeps the constant default. For example, if
                    ' 150 passes and the second amount is 50, the total column grows by 200.
                    If Val(DataTable176.Rows(RowIndex)(StringTable.GetString(642))) > IntConstants.GetDouble(25700) Then firstValue = Val(DataTable176.Rows(RowIndex)(StringTable.GetString(642)))
                    secondValue = Val(DataTable176.Rows(RowIndex)(StringTable.GetString(651)))
                    ' The += on a DataRow item is late-bound Object arithmetic, and the result is
                    ' converted back to the column's declared type when stored.
                    DataTable032.Rows(rowJv1)(StringTable.GetString(642)) += firstValue
                    DataTable032.Rows(rowJv1)(StringTable.GetString(651)) += secondValue
                    DataTable032.Rows(rowJv1)(StringTable.GetString(673015)) += firstValue + secondValue
                Else
                    firstValue = IntConstants.GetDouble(25708)
                    If Val(DataTable176.Rows(RowIndex)(StringTable.GetString(642))) > IntConstants.GetDouble(25716) Then firstValue = Val(DataTable176.Rows(RowIndex)(StringTable.GetString(642)))
                    secondValue = Val(DataTable176.Rows(RowIndex)(StringTable.GetString(651)))
                    ' Values are passed in column order: key, first amount, second amount, their
                    ' sum, then the text column, which keeps the value from this first occurrence
                    ' only.
                    DataTable032.Rows.Add(New Object() {DataTable176.Rows(RowIndex)(StringTable.GetString(184)), firstValue, secondValue, firstValue + secondValue, DataTable176.Rows(RowIndex)(StringTable.GetString(136369))})
                End If

                ' The second grouping uses a different key column from the same source row, so one
                ' DataTable176 row adds to one DataTable032 row and one DataTable036 row.
                drrowFound = DataTable036.Select(StringTable.GetString(673056) & DataTable176.Rows(RowIndex)(StringTable.GetString(136390)) & StringTable.GetString(593))
                firstValue = IntConstants.GetDouble(25764)
                secondValue = IntConstants.GetDouble(25772)
                If drrowFound.Length > IntConstants.GetInt32(25780) Then
                    rowJv2 = IntConstants.GetInt32(25784)
                    rowJv2 = DataTable036.Rows.IndexOf(drrowFound(IntConstants.GetInt32(25788)))
                    firstValue = IntConstants.GetDouble(25792)
                    If Val(DataTable176.Rows(RowIndex)(StringTable.GetString(642))) > IntConstants.GetDouble(25808) Then firstValue = Val(DataTable176.Rows(RowIndex)(StringTable.GetString(642)))
                    secondValue = Val(DataTable176.Rows(RowIndex)(StringTable.GetString(651)))
                    DataTable036.Rows(rowJv2)(StringTable.GetString(642)) += firstValue
                    DataTable036.Rows(rowJv2)(StringTable.GetString(651)) += secondValue
                    DataTable036.Rows(rowJv2)(StringTable.GetString(673015)) += firstValue + secondValue
                Else
                    firstValue = IntConstants.GetDouble(25800)
                    If Val(DataTable176.Rows(RowIndex)(StringTable.GetString(642))) > IntConstants.GetDouble(25808) Then firstValue = Val(DataTable176.Rows(RowIndex)(StringTable.GetString(642)))
                    secondValue = Val(DataTable176.Rows(RowIndex)(StringTable.GetString(651)))
                    ' Concatenating with an empty string turns the key into a String, so a null
                    ' key is stored as an empty-string key.
                    DataTable036.Rows.Add(New Object() {DataTable176.Rows(RowIndex)(StringTable.GetString(136390)) & "", firstValue, secondValue, firstValue + secondValue})
                End If
            Next

            ' DataTable035 is filled from DataTable033 with the same find-or-add rule, so it
            ' depends on DataTable033 being loaded, not DataTable176.
            For RowIndexAgent = IntConstants.GetInt32(25840) To DataTable033.Rows.Count - IntConstants.GetInt32(25844)
                drrowAgent = DataTable035.Select(StringTable.GetString(673745) & DataTable033.Rows(RowIndexAgent)(StringTable.GetString(673164)) & StringTable.GetString(593))
                firstValue = IntConstants.GetDouble(25864)
                secondValue = IntConstants.GetDouble(25872)
                If drrowAgent.Length > IntConstants.GetInt32(25880) Then
                    rowJv3 = IntConstants.GetInt32(25884)
                    rowJv3 = DataTable035.Rows.IndexOf(drrowAgent(IntConstants.GetInt32(25888)))
                    firstValue = IntConstants.GetDouble(25892)
                    If Val(DataTable033.Rows(RowIndexAgent)(StringTable.GetString(642))) > IntConstants.GetDouble(25908) Then firstValue = Val(DataTable033.Rows(RowIndexAgent)(StringTable.GetString(642)))
                    secondValue = Val(DataTable033.Rows(RowIndexAgent)(StringTable.GetString(651)))
                    DataTable035.Rows(rowJv3)(StringTable.GetString(642)) += firstValue
                    DataTable035.Rows(rowJv3)(StringTable.GetString(651)) += secondValue
                    DataTable035.Rows(rowJv3)(StringTable.GetString(673015)) += firstValue + secondValue
                Else
                    firstValue = IntConstants.GetDouble(25900)
                    If Val(DataTable033.Rows(RowIndexAgent)(StringTable.GetString(642))) > IntConstants.GetDouble(25908) Then firstValue = Val(DataTable033.Rows(RowIndexAgent)(StringTable.GetString(642)))
                    secondValue = Val(DataTable033.Rows(RowIndexAgent)(StringTable.GetString(651)))
                    DataTable035.Rows.Add(New Object() {DataTable033.Rows(RowIndexAgent)(StringTable.GetString(673164)) & "", firstValue, secondValue, firstValue + secondValue})
                End If
            Next

            ' The three built tables are named only after both loops finish, so a failure mid-loop
            ' leaves them unnamed and partly summed.
            DataTable032.TableName = StringTable.GetString(673078)
            DataTable036.TableName = StringTable.GetString(673121)
            DataTable035.TableName = StringTable.GetString(673190)

            ''NSEF Span
            DataTable160 = SummaryWiseSpanNSEF.Copy()
            DataTable160.TableName = StringTable.GetString(673231)
            ' Copy takes both structure and rows, so renaming or changing these fields does not
            ' touch the SummaryWiseSpan and ClientWiseSpan sources.
            DataTable161 = SummaryWiseSpanNSEC.Copy()
            DataTable161.TableName = StringTable.GetString(673274)
            DataTable162 = SummaryWiseSpanCALTATRA.Copy()
            DataTable162.TableName = StringTable.GetString(673317)
            DataTable163 = SummaryWiseSpanMCXC.Copy()
            DataTable163.TableName = StringTable.GetString(673358)
            DataTable164 = SummaryWiseSpanNCDX.Copy()
            DataTable164.TableName = StringTable.GetString(673401)
            ''BSEF
            DataTable165 = SummaryWiseSpanBSEF.Copy()
            DataTable165.TableName = StringTable.GetString(673444)
            ''BSEC
            DataTable166 = SummaryWiseSpanBSEC.Copy()
            DataTable166.TableName = StringTable.GetString(673487)
            ' DataTable167 holds the ungrouped DataTable176 rows, so consumers can see the detail
            ' behind the DataTable032 and DataTable036 totals.
            DataTable167 = DataTable176.Copy()
            DataTable167.TableName = StringTable.GetString(673530)
            'Client wise span
            DataTable168 = ClientWiseSpanNSEC.Copy()
            DataTable168.TableName = StringTable.GetString(673561)
            DataTable169 = ClientWiseSpanCALTATRA.Copy()
            DataTable169.TableName = StringTable.GetString(673592)
            DataTable170 = ClientWiseSpanMCXC.Copy()
            DataTable170.TableName = StringTable.GetString(673621)
            DataTable171 = ClientWiseSpanNCDX.Copy()
            DataTable171.TableName = StringTable.GetString(673652)
            ''BSEF
            DataTable172 = ClientWiseSpanBSEF.Copy()
            DataTable172.TableName = StringTable.GetString(673683)
            ''BSEC
            DataTable173 = ClientWiseSpanBSEC.Copy()
            DataTable173.TableName = StringTable.GetString(673714)

        Catch ex As Exception
            ' The boolean passed here decides whether file and line information is captured, and
            ' the line number read below depends on it.
            Dim trace As New StackTrace(ex, IntConstants.GetInt32(25940) <> 0)
            ' The frame is picked by counting back from the end of the trace, and
            ' GetFileLineNumber yields zero when no line information is available.
            Dim lineNumber As Integer = trace.GetFrame(trace.FrameCount - IntConstants.GetInt32(25944)).GetFileLineNumber()
            ' The exception is not rethrown, so callers have to check TextField19 to learn whether
            ' the report tables are complete.
            Me.TextField19 = StringTable.GetString(36430) & ex.Message & StringTable.GetString(36475) & System.Reflection.MethodBase.GetCurrentMethod().Name & StringTable.GetString(36498) & lineNumber
        Finally

        End Try
    End Sub

End Class
