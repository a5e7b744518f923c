Imports Support

Partial Public NotInheritable Class clsScripWiseSpanComparision
    Inherits SpanCalculate


    ''' <summary>
    ''' Builds one row per client key from the six segment span tables, the previous-span table and
    ''' the amount tables, and returns it for display. Any exception drops the partly built table,
    ''' as the Catch shows.
    ''' </summary>
    Private Function ReturnDataSetForGui() As DataTable
        ' Holds one source row's span after conversion and flooring. Every span loop and the
        ' previous-span loop reset it for each row, so no value carries over from the row before.
        Dim dSpanValue As Double
        ' The table handed back on success. Its cells are read and written through the untyped row
        ' indexer, so the sums below rely on late binding and need Option Strict off.
        Dim dsOutPut As DataTable
        ' A one-element column array for PrimaryKey, which takes an array even when there is a
        ' single key column.
        Dim dtOutPutKey() As DataColumn
        ' Rows matched by the two reset filters. These are live rows of dsOutPut, so writing to
        ' them changes the table directly.
        Dim drResetPrev() As DataRow
        Dim drResetSpan() As DataRow
        ' Each segment has three variables: a loop index into its source table, the Select result
        ' for the client's key, and the position of the matched output row. The amount loops
        ' repeat the pattern with their own sets.
        Dim iSpanNsef As Integer
        Dim drSpanNsef() As DataRow
        Dim iOutNsef As Integer
        Dim iSpanMcxd As Integer
        Dim drSpanMcxd() As DataRow
        Dim iOutMcxd As Integer
        Dim iSpanCaltatra As Integer
        Dim drSpanCaltatra() As DataRow
        Dim iOutCaltatra As Integer
        Dim iSpanMcxc As Integer
        Dim drSpanMcxc() As DataRow
        Dim iOutMcxc As Integer
        Dim iSpanNcdx As Integer
        Dim drSpanNcdx() As DataRow
        Dim iOutNcdx As Integer
        Dim iSpanNsec As Integer
        Dim drSpanNsec() As DataRow
        Dim iOutNsec As Integer
        Dim iPrevSpan As Integer
        Dim drPrevSpan() As DataRow
        Dim iOutPrev As Integer
        Dim iResetSpan As Integer
        Dim iResetPrev As Integer
        Dim iAmtNsef As Integer
        Dim drAmtNsef() As DataRow
        Dim iAmtOutNsef As Integer
        Dim iAmtMcxd As Integer
        Dim drAmtMcxd() As DataRow
        Dim iAmtOutMcxd As Integer
        Dim iAmtCaltatra As Integer
        Dim drAmtCaltatra() As DataRow
        Dim iAmtOutCaltatra As Integer
        Dim iAmtMcxc As Integer
        Dim drAmtMcxc() As DataRow
        Dim iAmtOutMcxc As Integer
        Dim iAmtNcdx As Integer
        Dim drAmtNcdx() As DataRow
        Dim iAmtOutNcdx As Integer
        Dim iAmtNsec As Integer
        Dim drAmtNsec() As DataRow
        Dim iAmtOutNsec As Integer
        Dim iAmtFomtm As Integer
        Dim drAmtFomtm() As DataRow
        Dim iAmtOutFomtm As Integer
        Try
            ' A new table with no columns. The column list below sets both the names the loops
            ' write to and the positions that the Rows.Add arrays fill.
            dsOutPut = New DataTable
            dsOutPut = New DataTable

            ' Added without a type, so this key column holds String. The next four are Double span
            ' columns and the last four are Decimal amount columns.
            dsOutPut.Columns.Add(StringTable.GetString(936959))
            dsOutPut.Columns.Add(StringTable.GetString(936980), GetType(System.Double))
            dsOutPut.Columns.Add(StringTable.GetString(937003), GetType(System.Double))
            dsOutPut.Columns.Add(StringTable.GetString(937020), GetType(System.Double))
            dsOutPut.Columns.Add(StringTable.GetString(937041), GetType(System.Double))
            dsOutPut.Columns.Add(StringTable.GetString(136523), GetType(System.Decimal))
            dsOutPut.Columns.Add(StringTable.GetString(136536), GetType(System.Decimal))
            dsOutPut.Columns.Add(StringTable.GetString(136547), GetType(System.Decimal))
            dsOutPut.Columns.Add(StringTable.GetString(136564), GetType(System.Decimal))

            ' ReDim with upper bound 0 gives exactly one element.
            ReDim dtOutPutKey(0)
            ' The key column is fetched by the same name it was added under. The two names must
            ' match, or the lookup finds no column.
            dtOutPutKey(0) = dsOutPut.Columns(StringTable.GetString(936959))
            ' The first column is the primary key, so adding a second row with the same key throws
            ' a ConstraintException. Each loop must find an existing row before it adds one.
            dsOutPut.PrimaryKey = dtOutPutKey

            ' The segment loops run in a fixed order. A client gets its row in the first table
            ' where it appears and is added to in later tables, so output row order follows first
            ' appearance.
            For iSpanNsef = 0 To SummaryWiseSpanNSEF.Rows.Count - 1
                dSpanValue = 0
                ' CDbl throws on DBNull or on text that is not numeric, and that ends the whole
                ' build in the Catch.
                dSpanValue = CDbl(SummaryWiseSpanNSEF.Rows(iSpanNsef)(StringTable.GetString(291914)))
                ' Each segment's span is floored at zero on its own before it is summed, so a
                ' negative figure in one segment never offsets another. Example: 2000 from NSEF
                ' and -300 from CALTATRA give 2000, not 1700.
                If dSpanValue < 0 Then
                    dSpanValue = 0
                End If
                ' Looks up the client's existing output row with a filter made of string 937056,
                ' the key from column 291851, and string 593. A client listed twice in this source
                ' table finds its own first row on the second pass, so the figures are summed and
                ' no second row is added.
                drSpanNsef = dsOutPut.Select(StringTable.GetString(937056) & SummaryWiseSpanNSEF.Rows(iSpanNsef)(StringTable.GetString(291851)) & StringTable.GetString(593))
                If drSpanNsef.Length > 0 Then
                    ' Turns the match into a position in Rows. Because of the primary key there is
                    ' at most one match, so element 0 is the whole result.
                    iOutNsef = dsOutPut.Rows.IndexOf(drSpanNsef(0))
                    ' Adds the floored span to the client's running total. Example: 1200 from NSEF
                    ' and then 450 from MCXD leave 1650 in this column after the MCXD loop.
                    dsOutPut.Rows(iOutNsef)(StringTable.GetString(936980)) = dsOutPut.Rows(iOutNsef)(StringTable.GetString(936980)) + dSpanValue
                    ' The figure from column 291935 is added as it stands, with no floor at zero.
                    dsOutPut.Rows(iOutNsef)(StringTable.GetString(937020)) = dsOutPut.Rows(iOutNsef)(StringTable.GetString(937020)) + SummaryWiseSpanNSEF.Rows(iSpanNsef)(StringTable.GetString(291935))
                Else
                    ' Only five values are given, so the four Decimal columns start as DBNull.
                    ' That is why the amount loops check IsDBNull before adding. Positions follow
                    ' the column order above: key, 936980, 937003, 937020, 937041.
                    dsOutPut.Rows.Add(New Object() {SummaryWiseSpanNSEF.Rows(iSpanNsef)(StringTable.GetString(291851)), dSpanValue, 0, SummaryWiseSpanNSEF.Rows(iSpanNsef)(StringTable.GetString(291935)), 0})
                End If
            Next

            ' The same steps as the NSEF loop, on the MCXD table. From here on, a client may
            ' already have a row made by an earlier segment.
            For iSpanMcxd = 0 To SummaryWiseSpanMCXD.Rows.Count - 1
                dSpanValue = 0
                dSpanValue = CDbl(SummaryWiseSpanMCXD.Rows(iSpanMcxd)(StringTable.GetString(291914)))
                If dSpanValue < 0 Then dSpanValue = 0
                drSpanMcxd = dsOutPut.Select(StringTable.GetString(937056) & SummaryWiseSpanMCXD.Rows(iSpanMcxd)(StringTable.GetString(291851)) & StringTable.GetString(593))
                If drSpanMcxd.Length > 0 Then
                    iOutMcxd = dsOutPut.Rows.IndexOf(drSpanMcxd(0))
                    dsOutPut.Rows(iOutMcxd)(StringTable.GetString(936980)) = dsOutPut.Rows(iOutMcxd)(StringTable.GetString(936980)) + dSpanValue
                    dsOutPut.Rows(iOutMcxd)(StringTable.GetString(937020)) = dsOutPut.Rows(iOutMcxd)(StringTable.GetString(937020)) + SummaryWiseSpanMCXD.Rows(iSpanMcxd)(StringTable.GetString(291935))
                Else
                    ' A client first seen in MCXD gets the same five-value row as in the NSEF
                    ' loop, with 0 in both previous-span columns.
                    dsOutPut.Rows.Add(New Object() {SummaryWiseSpanMCXD.Rows(iSpanMcxd)(StringTable.GetString(291851)), dSpanValue, 0, SummaryWiseSpanMCXD.Rows(iSpanMcxd)(StringTable.GetString(291935)), 0})
                End If
            Next

            ' The CALTATRA loop follows the same pattern. The order of the six segment loops does
            ' not change any sum, only the order in which new clients are appended.
            For iSpanCaltatra = 0 To SummaryWiseSpanCALTATRA.Rows.Count - 1
                dSpanValue = 0
                dSpanValue = CDbl(SummaryWiseSpanCALTATRA.Rows(iSpanCaltatra)(StringTable.GetString(291914)))
                If dSpanValue < 0 Then dSpanValue = 0
                drSpanCaltatra = dsOutPut.Select(StringTable.GetString(937056) & SummaryWiseSpanCALTATRA.Rows(iSpanCaltatra)(StringTable.GetString(291851)) & StringTable.GetString(593))
                If drSpanCaltatra.Length > 0 Then
                    iOutCaltatra = dsOutPut.Rows.IndexOf(drSpanCaltatra(0))
                    ' The figure from 291935 is added raw here too, so a negative value lowers the
                    ' client's total in 937020. Example: 500 from an earlier segment and -120 from
                    ' CALTATRA give 380.
                    dsOutPut.Rows(iOutCaltatra)(StringTable.GetString(936980)) = dsOutPut.Rows(iOutCaltatra)(StringTable.GetString(936980)) + dSpanValue
                    dsOutPut.Rows(iOutCaltatra)(StringTable.GetString(937020)) = dsOutPut.Rows(iOutCaltatra)(StringTable.GetString(937020)) + SummaryWiseSpanCALTATRA.Rows(iSpanCaltatra)(StringTable.GetString(291935))
                Else
                    dsOutPut.Rows.Add(New Object() {SummaryWiseSpanCALTATRA.Rows(iSpanCaltatra)(StringTable.GetString(291851)), dSpanValue, 0, SummaryWiseSpanCALTATRA.Rows(iSpanCaltatra)(StringTable.GetString(291935)), 0})
                End If
            Next

            ' The MCXC loop follows the same pattern as above.
            For iSpanMcxc = 0 To SummaryWiseSpanMCXC.Rows.Count - 1
                dSpanValue = 0
                dSpanValue = CDbl(SummaryWiseSpanMCXC.Rows(iSpanMcxc)(StringTable.GetString(291914)))
                If dSpanValue < 0 Then dSpanValue = 0
                drSpanMcxc = dsOutPut.Select(StringTable.GetString(937056) & SummaryWiseSpanMCXC.Rows(iSpanMcxc)(StringTable.GetString(291851)) & StringTable.GetString(593))
                If drSpanMcxc.Length > 0 Then
                    iOutMcxc = dsOutPut.Rows.IndexOf(drSpanMcxc(0))
                    dsOutPut.Rows(iOutMcxc)(StringTable.GetString(936980)) = dsOutPut.Rows(iOutMcxc)(StringTable.GetString(936980)) + dSpanValue
                    dsOutPut.Rows(iOutMcxc)(StringTable.GetString(937020)) = dsOutPut.Rows(iOutMcxc)(StringTable.GetString(937020)) + SummaryWiseSpanMCXC.Rows(iSpanMcxc)(StringTable.GetString(291935))
                Else
                    dsOutPut.Rows.Add(New Object() {SummaryWiseSpanMCXC.Rows(iSpanMcxc)(StringTable.GetString(291851)), dSpanValue, 0, SummaryWiseSpanMCXC.Rows(iSpanMcxc)(StringTable.GetString(291935)), 0})
                End If
            Next

            ' The NCDX loop follows the same pattern.
            For iSpanNcdx = 0 To SummaryWiseSpanNCDX.Rows.Count - 1
                dSpanValue = 0
                dSpanValue = CDbl(SummaryWiseSpanNCDX.Rows(iSpanNcdx)(StringTable.GetString(291914)))
                If dSpanValue < 0 Then dSpanValue = 0
                drSpanNcdx = dsOutPut.Select(StringTable.GetString(937056) & SummaryWiseSpanNCDX.Rows(iSpanNcdx)(StringTable.GetString(291851)) & StringTable.GetString(593))
                If drSpanNcdx.Length > 0 Then
                    iOutNcdx = dsOutPut.Rows.IndexOf(drSpanNcdx(0))
                    dsOutPut.Rows(iOutNcdx)(StringTable.GetString(936980)) = dsOutPut.Rows(iOutNcdx)(StringTable.GetString(936980)) + dSpanValue
                    dsOutPut.Rows(iOutNcdx)(StringTable.GetString(937020)) = dsOutPut.Rows(iOutNcdx)(StringTable.GetString(937020)) + SummaryWiseSpanNCDX.Rows(iSpanNcdx)(StringTable.GetString(291935))
                Else
                    dsOutPut.Rows.Add(New Object() {SummaryWiseSpanNCDX.Rows(iSpanNcdx)(StringTable.GetString(291851)), dSpanValue, 0, SummaryWiseSpanNCDX.Rows(iSpanNcdx)(StringTable.GetString(291935)), 0})
                End If
            Next

            ' The NSEC loop is the last of the six current-span loops. After it, each client key
            ' found in any of the six segment tables has exactly one row.
            For iSpanNsec = 0 To SummaryWiseSpanNSEC.Rows.Count - 1
                dSpanValue = 0
                dSpanValue = CDbl(SummaryWiseSpanNSEC.Rows(iSpanNsec)(StringTable.GetString(291914)))
                If dSpanValue < 0 Then dSpanValue = 0
                drSpanNsec = dsOutPut.Select(StringTable.GetString(937056) & SummaryWiseSpanNSEC.Rows(iSpanNsec)(StringTable.GetString(291851)) & StringTable.GetString(593))
                If drSpanNsec.Length > 0 Then
                    iOutNsec = dsOutPut.Rows.IndexOf(drSpanNsec(0))
                    dsOutPut.Rows(iOutNsec)(StringTable.GetString(936980)) = dsOutPut.Rows(iOutNsec)(StringTable.GetString(936980)) + dSpanValue
                    dsOutPut.Rows(iOutNsec)(StringTable.GetString(937020)) = dsOutPut.Rows(iOutNsec)(StringTable.GetString(937020)) + SummaryWiseSpanNSEC.Rows(iSpanNsec)(StringTable.GetString(291935))
                Else
                    dsOutPut.Rows.Add(New Object() {SummaryWiseSpanNSEC.Rows(iSpanNsec)(StringTable.GetString(291851)), dSpanValue, 0, SummaryWiseSpanNSEC.Rows(iSpanNsec)(StringTable.GetString(291935)), 0})
                End If
            Next

            ' Previous figures go into 937003 and 937041, and the current columns are left alone.
            ' A client found only in this table gets zeros for the current span columns.
            For iPrevSpan = 0 To ClientWisePreviousSpan.Rows.Count - 1
                dSpanValue = 0
                ' The previous span is read from column 642 of this table, not 291914, and is
                ' floored at zero like the current spans. Example: -80 becomes 0 before it is
                ' added.
                dSpanValue = CDbl(ClientWisePreviousSpan.Rows(iPrevSpan)(StringTable.GetString(642)))
                If dSpanValue < 0 Then dSpanValue = 0
                ' Here the client key comes from column 673164, not 291851, but it is wrapped in
                ' the same 937056 and 593 strings. The two columns must hold matching key text for
                ' a client's current and previous figures to land on one row.
                drPrevSpan = dsOutPut.Select(StringTable.GetString(937056) & ClientWisePreviousSpan.Rows(iPrevSpan)(StringTable.GetString(673164)) & StringTable.GetString(593))
                If drPrevSpan.Length > 0 Then
                    iOutPrev = dsOutPut.Rows.IndexOf(drPrevSpan(0))
                    ' Rows made by the span loops hold 0 in 937003 and 937041, so this addition
                    ' never meets DBNull.
                    dsOutPut.Rows(iOutPrev)(StringTable.GetString(937003)) = dsOutPut.Rows(iOutPrev)(StringTable.GetString(937003)) + dSpanValue
                    ' Column 651 is added unfloored into 937041, just as column 291935 goes into
                    ' 937020 for the current figures.
                    dsOutPut.Rows(iOutPrev)(StringTable.GetString(937041)) = dsOutPut.Rows(iOutPrev)(StringTable.GetString(937041)) + ClientWisePreviousSpan.Rows(iPrevSpan)(StringTable.GetString(651))
                Else
                    ' Position 2 takes the floored previous span and position 4 the raw figure
                    ' from 651. The four Decimal columns stay DBNull until the amount loops reach
                    ' them.
                    dsOutPut.Rows.Add(New Object() {ClientWisePreviousSpan.Rows(iPrevSpan)(StringTable.GetString(673164)), 0, dSpanValue, 0, ClientWisePreviousSpan.Rows(iPrevSpan)(StringTable.GetString(651))})
                End If
            Next

            ' These resets run after every span and previous-span loop, so they act on the summed
            ' totals. A span loop moved below them would add to values that were already reset.
            drResetSpan = dsOutPut.Select(StringTable.GetString(937083))
            ' Writing to the elements of drResetSpan changes dsOutPut itself, because Select
            ' returns the table's own rows and not copies.
            For iResetSpan = 0 To drResetSpan.Length - 1
                drResetSpan(iResetSpan)(StringTable.GetString(936980)) = 0
            Next

            ' The same reset for filter 937114 and column 937003. The two filters are applied
            ' independently, so a row may match one, both or neither.
            drResetPrev = dsOutPut.Select(StringTable.GetString(937114))
            For iResetPrev = 0 To drResetPrev.Length - 1
                drResetPrev(iResetPrev)(StringTable.GetString(937003)) = 0
            Next

            ' The segment amount loops only update clients that already have a row. An amount for
            ' a client absent from every span table is dropped here.
            For iAmtNsef = 0 To SummaryWiseSpanNSEF.Rows.Count - 1
                ' A second pass over the NSEF table, this time for its amounts. The lookup prefix
                ' is 937139, not the 937056 the span loops use, with the same key column 291851
                ' and suffix 593.
                drAmtNsef = dsOutPut.Select(StringTable.GetString(937139) & SummaryWiseSpanNSEF.Rows(iAmtNsef)(StringTable.GetString(291851)) & StringTable.GetString(593))
                If drAmtNsef.Length > 0 Then
                    iAmtOutNsef = 0
                    iAmtOutNsef = dsOutPut.Rows.IndexOf(drAmtNsef(0))
                    ' Val reads leading numeric text and gives 0 for text that does not start with
                    ' a number, so such a flag goes to 937164.
                    If Val(SummaryWiseSpanNSEF.Rows(iAmtNsef)(StringTable.GetString(291891))) = 0 Then
                        ' IIf turns a DBNull cell into 0 before the addition, since rows from the
                        ' span loops start with DBNull here. Example: DBNull plus 150 gives 150,
                        ' and a later 40 for the same client from another segment gives 190.
                        dsOutPut.Rows(iAmtOutNsef)(StringTable.GetString(937164)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutNsef)(StringTable.GetString(937164))), 0, dsOutPut.Rows(iAmtOutNsef)(StringTable.GetString(937164))) + SummaryWiseSpanNSEF.Rows(iAmtNsef)(StringTable.GetString(528838))
                    Else
                        ' A non-zero flag from column 291891 sends the amount from 528838 to
                        ' 937177 instead. Example: a flag of 1, or text "2abc", which Val reads as
                        ' 2.
                        dsOutPut.Rows(iAmtOutNsef)(StringTable.GetString(937177)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutNsef)(StringTable.GetString(937177))), 0, dsOutPut.Rows(iAmtOutNsef)(StringTable.GetString(937177))) + SummaryWiseSpanNSEF.Rows(iAmtNsef)(StringTable.GetString(528838))
                    End If
                    ' Column 136547 takes every amount, whichever branch handled it.
                    dsOutPut.Rows(iAmtOutNsef)(StringTable.GetString(136547)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutNsef)(StringTable.GetString(136547))), 0, dsOutPut.Rows(iAmtOutNsef)(StringTable.GetString(136547))) + SummaryWiseSpanNSEF.Rows(iAmtNsef)(StringTable.GetString(528838))
                End If
            Next

            ' MCXD amounts, with the same steps as NSEF. Each source row adds once, so a client
            ' with three MCXD rows gets all three amounts.
            For iAmtMcxd = 0 To SummaryWiseSpanMCXD.Rows.Count - 1
                drAmtMcxd = dsOutPut.Select(StringTable.GetString(937139) & SummaryWiseSpanMCXD.Rows(iAmtMcxd)(StringTable.GetString(291851)) & StringTable.GetString(593))
                If drAmtMcxd.Length > 0 Then
                    iAmtOutMcxd = 0
                    iAmtOutMcxd = dsOutPut.Rows.IndexOf(drAmtMcxd(0))
                    If Val(SummaryWiseSpanMCXD.Rows(iAmtMcxd)(StringTable.GetString(291891))) = 0 Then
                        dsOutPut.Rows(iAmtOutMcxd)(StringTable.GetString(937164)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutMcxd)(StringTable.GetString(937164))), 0, dsOutPut.Rows(iAmtOutMcxd)(StringTable.GetString(937164))) + SummaryWiseSpanMCXD.Rows(iAmtMcxd)(StringTable.GetString(528838))
                    Else
                        dsOutPut.Rows(iAmtOutMcxd)(StringTable.GetString(937177)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutMcxd)(StringTable.GetString(937177))), 0, dsOutPut.Rows(iAmtOutMcxd)(StringTable.GetString(937177))) + SummaryWiseSpanMCXD.Rows(iAmtMcxd)(StringTable.GetString(528838))
                    End If
                    dsOutPut.Rows(iAmtOutMcxd)(StringTable.GetString(136547)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutMcxd)(StringTable.GetString(136547))), 0, dsOutPut.Rows(iAmtOutMcxd)(StringTable.GetString(136547))) + SummaryWiseSpanMCXD.Rows(iAmtMcxd)(StringTable.GetString(528838))
                End If
            Next

            ' CALTATRA amounts follow the same pattern. Only clients that already have a row are
            ' touched.
            For iAmtCaltatra = 0 To SummaryWiseSpanCALTATRA.Rows.Count - 1
                drAmtCaltatra = dsOutPut.Select(StringTable.GetString(937139) & SummaryWiseSpanCALTATRA.Rows(iAmtCaltatra)(StringTable.GetString(291851)) & StringTable.GetString(593))
                If drAmtCaltatra.Length > 0 Then
                    iAmtOutCaltatra = 0
                    iAmtOutCaltatra = dsOutPut.Rows.IndexOf(drAmtCaltatra(0))
                    If Val(SummaryWiseSpanCALTATRA.Rows(iAmtCaltatra)(StringTable.GetString(291891))) = 0 Then
                        dsOutPut.Rows(iAmtOutCaltatra)(StringTable.GetString(937164)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutCaltatra)(StringTable.GetString(937164))), 0, dsOutPut.Rows(iAmtOutCaltatra)(StringTable.GetString(937164))) + SummaryWiseSpanCALTATRA.Rows(iAmtCaltatra)(StringTable.GetString(528838))
                    Else
                        dsOutPut.Rows(iAmtOutCaltatra)(StringTable.GetString(937177)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutCaltatra)(StringTable.GetString(937177))), 0, dsOutPut.Rows(iAmtOutCaltatra)(StringTable.GetString(937177))) + SummaryWiseSpanCALTATRA.Rows(iAmtCaltatra)(StringTable.GetString(528838))
                    End If
                    dsOutPut.Rows(iAmtOutCaltatra)(StringTable.GetString(136547)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutCaltatra)(StringTable.GetString(136547))), 0, dsOutPut.Rows(iAmtOutCaltatra)(StringTable.GetString(136547))) + SummaryWiseSpanCALTATRA.Rows(iAmtCaltatra)(StringTable.GetString(528838))
                End If
            Next

            ' MCXC amounts follow the same pattern.
            For iAmtMcxc = 0 To SummaryWiseSpanMCXC.Rows.Count - 1
                drAmtMcxc = dsOutPut.Select(StringTable.GetString(937139) & SummaryWiseSpanMCXC.Rows(iAmtMcxc)(StringTable.GetString(291851)) & StringTable.GetString(593))
                If drAmtMcxc.Length > 0 Then
                    iAmtOutMcxc = 0
                    iAmtOutMcxc = dsOutPut.Rows.IndexOf(drAmtMcxc(0))
                    If Val(SummaryWiseSpanMCXC.Rows(iAmtMcxc)(StringTable.GetString(291891))) = 0 Then
                        dsOutPut.Rows(iAmtOutMcxc)(StringTable.GetString(937164)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutMcxc)(StringTable.GetString(937164))), 0, dsOutPut.Rows(iAmtOutMcxc)(StringTable.GetString(937164))) + SummaryWiseSpanMCXC.Rows(iAmtMcxc)(StringTable.GetString(528838))
                    Else
                        dsOutPut.Rows(iAmtOutMcxc)(StringTable.GetString(937177)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutMcxc)(StringTable.GetString(937177))), 0, dsOutPut.Rows(iAmtOutMcxc)(StringTable.GetString(937177))) + SummaryWiseSpanMCXC.Rows(iAmtMcxc)(StringTable.GetString(528838))
                    End If
                    dsOutPut.Rows(iAmtOutMcxc)(StringTable.GetString(136547)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutMcxc)(StringTable.GetString(136547))), 0, dsOutPut.Rows(iAmtOutMcxc)(StringTable.GetString(136547))) + SummaryWiseSpanMCXC.Rows(iAmtMcxc)(StringTable.GetString(528838))
                End If
            Next

            ' NCDX amounts follow the same pattern.
            For iAmtNcdx = 0 To SummaryWiseSpanNCDX.Rows.Count - 1
                drAmtNcdx = dsOutPut.Select(StringTable.GetString(937139) & SummaryWiseSpanNCDX.Rows(iAmtNcdx)(StringTable.GetString(291851)) & StringTable.GetString(593))
                If drAmtNcdx.Length > 0 Then
                    iAmtOutNcdx = 0
                    iAmtOutNcdx = dsOutPut.Rows.IndexOf(drAmtNcdx(0))
                    If Val(SummaryWiseSpanNCDX.Rows(iAmtNcdx)(StringTable.GetString(291891))) = 0 Then
                        dsOutPut.Rows(iAmtOutNcdx)(StringTable.GetString(937164)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutNcdx)(StringTable.GetString(937164))), 0, dsOutPut.Rows(iAmtOutNcdx)(StringTable.GetString(937164))) + SummaryWiseSpanNCDX.Rows(iAmtNcdx)(StringTable.GetString(528838))
                    Else
                        dsOutPut.Rows(iAmtOutNcdx)(StringTable.GetString(937177)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutNcdx)(StringTable.GetString(937177))), 0, dsOutPut.Rows(iAmtOutNcdx)(StringTable.GetString(937177))) + SummaryWiseSpanNCDX.Rows(iAmtNcdx)(StringTable.GetString(528838))
                    End If
                    dsOutPut.Rows(iAmtOutNcdx)(StringTable.GetString(136547)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutNcdx)(StringTable.GetString(136547))), 0, dsOutPut.Rows(iAmtOutNcdx)(StringTable.GetString(136547))) + SummaryWiseSpanNCDX.Rows(iAmtNcdx)(StringTable.GetString(528838))
                End If
            Next

            ' NSEC amounts are the last of the segment amount loops. After it, a client's 136547
            ' holds the sum of all its segment amounts, whichever flag each one had.
            For iAmtNsec = 0 To SummaryWiseSpanNSEC.Rows.Count - 1
                drAmtNsec = dsOutPut.Select(StringTable.GetString(937139) & SummaryWiseSpanNSEC.Rows(iAmtNsec)(StringTable.GetString(291851)) & StringTable.GetString(593))
                If drAmtNsec.Length > 0 Then
                    iAmtOutNsec = 0
                    iAmtOutNsec = dsOutPut.Rows.IndexOf(drAmtNsec(0))
                    If Val(SummaryWiseSpanNSEC.Rows(iAmtNsec)(StringTable.GetString(291891))) = 0 Then
                        dsOutPut.Rows(iAmtOutNsec)(StringTable.GetString(937164)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutNsec)(StringTable.GetString(937164))), 0, dsOutPut.Rows(iAmtOutNsec)(StringTable.GetString(937164))) + SummaryWiseSpanNSEC.Rows(iAmtNsec)(StringTable.GetString(528838))
                    Else
                        dsOutPut.Rows(iAmtOutNsec)(StringTable.GetString(937177)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutNsec)(StringTable.GetString(937177))), 0, dsOutPut.Rows(iAmtOutNsec)(StringTable.GetString(937177))) + SummaryWiseSpanNSEC.Rows(iAmtNsec)(StringTable.GetString(528838))
                    End If
                    dsOutPut.Rows(iAmtOutNsec)(StringTable.GetString(136547)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutNsec)(StringTable.GetString(136547))), 0, dsOutPut.Rows(iAmtOutNsec)(StringTable.GetString(136547))) + SummaryWiseSpanNSEC.Rows(iAmtNsec)(StringTable.GetString(528838))
                End If
            Next

            ' FOMTM is the only amount table that creates rows for new clients. Because it runs
            ' last, a client first added here has already missed the segment amount loops above.
            For iAmtFomtm = 0 To SummaryWiseFomtm.Rows.Count - 1
                ' Only columns 291851, 291891 and 528838 of SummaryWiseFomtm are read, so FOMTM
                ' never changes the span columns of any row.
                drAmtFomtm = dsOutPut.Select(StringTable.GetString(937139) & SummaryWiseFomtm.Rows(iAmtFomtm)(StringTable.GetString(291851)) & StringTable.GetString(593))
                ' A client that already has a row, made by any earlier loop or by an earlier FOMTM
                ' row, is updated and not added again.
                If drAmtFomtm.Length > 0 Then
                    iAmtOutFomtm = 0
                    iAmtOutFomtm = dsOutPut.Rows.IndexOf(drAmtFomtm(0))
                    ' For an existing row the flag goes through Val, as in the segment loops.
                    If Val(SummaryWiseFomtm.Rows(iAmtFomtm)(StringTable.GetString(291891))) = 0 Then
                        ' The same DBNull-to-zero guard as the segment loops. A row made earlier
                        ' by FOMTM already holds 0 or an amount here, so the guard matters only
                        ' for rows from the span and previous-span loops.
                        dsOutPut.Rows(iAmtOutFomtm)(StringTable.GetString(937164)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutFomtm)(StringTable.GetString(937164))), 0, dsOutPut.Rows(iAmtOutFomtm)(StringTable.GetString(937164))) + SummaryWiseFomtm.Rows(iAmtFomtm)(StringTable.GetString(528838))
                    Else
                        dsOutPut.Rows(iAmtOutFomtm)(StringTable.GetString(937177)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutFomtm)(StringTable.GetString(937177))), 0, dsOutPut.Rows(iAmtOutFomtm)(StringTable.GetString(937177))) + SummaryWiseFomtm.Rows(iAmtFomtm)(StringTable.GetString(528838))
                    End If
                    dsOutPut.Rows(iAmtOutFomtm)(StringTable.GetString(136547)) = IIf(IsDBNull(dsOutPut.Rows(iAmtOutFomtm)(StringTable.GetString(136547))), 0, dsOutPut.Rows(iAmtOutFomtm)(StringTable.GetString(136547))) + SummaryWiseFomtm.Rows(iAmtFomtm)(StringTable.GetString(528838))
                Else
                    ' Here the flag is compared directly instead of through Val, so a non-numeric
                    ' flag raises an exception instead of counting as 0.
                    If SummaryWiseFomtm.Rows(iAmtFomtm)(StringTable.GetString(291891)) = 0 Then
                        ' All nine values are given, so the new row has no DBNull cells and its
                        ' span columns are 0. With a zero flag the amount goes to position 5
                        ' (136523), otherwise to position 6 (136536). Position 7 (136547) takes it
                        ' either way.
                        dsOutPut.Rows.Add(New Object() {SummaryWiseFomtm.Rows(iAmtFomtm)(StringTable.GetString(291851)), 0, 0, 0, 0, SummaryWiseFomtm.Rows(iAmtFomtm)(StringTable.GetString(528838)), 0, SummaryWiseFomtm.Rows(iAmtFomtm)(StringTable.GetString(528838)), 0})
                    Else
                        ' With a non-zero flag the amount goes to position 6 and again to position
                        ' 7. Position 8 (136564) is 0 in both new-row forms, and no loop in this
                        ' method writes it, so rows from the span loops keep DBNull there.
                        dsOutPut.Rows.Add(New Object() {SummaryWiseFomtm.Rows(iAmtFomtm)(StringTable.GetString(291851)), 0, 0, 0, 0, 0, SummaryWiseFomtm.Rows(iAmtFomtm)(StringTable.GetString(528838)), SummaryWiseFomtm.Rows(iAmtFomtm)(StringTable.GetString(528838)), 0})
                    End If
                End If
            Next

            ' Reached only when every loop has finished. The caller then gets the full table with
            ' its primary key still set.
            Return dsOutPut

        Catch ex As Exception
            ' The error text is kept in _pendingErrorMessage with the prefix from 684.
            ' DataTableHolder.Table is returned instead of dsOutPut, so no part of the partial
            ' result reaches the caller.
            _pendingErrorMessage = StringTable.GetString(684) & ex.Message
            Return DataTableHolder.Table
        End Try

    End Function
End Class
