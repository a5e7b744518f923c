Imports Support

Partial Public NotInheritable Class ClsBranchWiseSummaryZoom
    Inherits SpanCalculate

    ''' <summary>
    ''' Builds one long query text from fixed table strings, the branch filter and the connection
    ''' values, then runs it with the stored login and keeps the returned table in _resultTable. The
    ''' outcome goes into fields rather than a return value: BranchWiseSummaryZoomError when the
    ''' query reports an error, and _lastError otherwise.
    ''' </summary>
    Private Sub BuildBranchWiseSummary2()

        ' Any exception while building or running the query goes to the Catch, which records it in
        ' _lastError instead of rethrowing.
        Try

            Dim updateQuery As String
            updateQuery = String.Empty

            updateQuery = ""

            ' Each step hands the text built so far and one more fixed string to
            ' SharedHolder102.Concat and keeps the result. The order of these lines is therefore
            ' the order of the pieces in the query, and moving a line changes the query.
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(150758))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(150853))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(216050))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(216145))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(150948))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(151088))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(151207))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(151330))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(151449))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(216240))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(151827))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(151959))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(152089))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(152251))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(152417))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(152579))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(152715))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(152879))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(153033))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(153122))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(153270))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(153420))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(153578))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(153746))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(153847))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(216337))

            ' The branch code enters the query through AppendFilter, between two fixed strings.
            ' The same call appears again later, so both sections filter on the same
            ' _reportBranchCode, and editing only one leaves the sections filtering differently.
            updateQuery = BurrowTrunk.AppendFilter(updateQuery, StringTable.GetString(216509), _reportBranchCode, StringTable.GetString(593))

            ' ClientId and AccessToken each go through SharedHolder122.Slice with a pair of fixed
            ' strings before ServerAddress is added. The same three pieces recur in the next
            ' section with different closing strings.
            updateQuery = SharedHolder102.Concat(updateQuery, SharedHolder122.Slice(ClientId, StringTable.GetString(74840), StringTable.GetString(154175)))
            updateQuery = SharedHolder102.Concat(updateQuery, SharedHolder122.Slice(AccessToken, StringTable.GetString(28521), StringTable.GetString(154236)))
            updateQuery = SharedHolder102.Concat(updateQuery, ServerAddress)

            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(154303))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(154445))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(154570))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(154896))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(155030))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(155147))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(155325))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(155653))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(155843))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(155981))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(156115))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(156182))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(156305))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(156426))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(156519))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(156614))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(156707))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(156800))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(156883))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(153033))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(157031))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(157187))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(157373))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(178865))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(157689))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(157819))

            ' This section repeats the branch filter so that it applies here as well as in the
            ' first section.
            updateQuery = BurrowTrunk.AppendFilter(updateQuery, StringTable.GetString(216509), _reportBranchCode, StringTable.GetString(593))

            updateQuery = SharedHolder102.Concat(updateQuery, SharedHolder122.Slice(ClientId, StringTable.GetString(74840), StringTable.GetString(157975)))
            updateQuery = SharedHolder102.Concat(updateQuery, SharedHolder122.Slice(AccessToken, StringTable.GetString(28521), StringTable.GetString(158028)))
            updateQuery = SharedHolder102.Concat(updateQuery, ServerAddress)

            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(158087))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(158269))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(158455))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(158633))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(158815))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(158942))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(159090))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(159288))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(159458))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(159626))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(159711))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(216616))
            ' Here ServerAddress comes before the AccessToken piece, the reverse of the two
            ' earlier sets, and ClientId is not added.
            updateQuery = SharedHolder102.Concat(updateQuery, ServerAddress)
            updateQuery = SharedHolder102.Concat(updateQuery, SharedHolder122.Slice(AccessToken, StringTable.GetString(28521), StringTable.GetString(159859)))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(159908))

            ' With _includeDetails set, four extra pieces are added here and one more further
            ' down. Both checks read the same field, so the query gets all five pieces or none of
            ' them.
            If _includeDetails Then

                updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(160052))
                updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(160190))
                updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(160303))
                updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(160424))

            End If

            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(160576))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(160651))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(160795))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(160939))

            If _includeDetails Then updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(161081))

            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(161202))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(161348))
            ' The closing pieces reuse the second and third strings from the start of the query
            ' before the final string.
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(150853))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(216050))
            updateQuery = SharedHolder102.Concat(updateQuery, StringTable.GetString(216735))

            Dim errorInfo As String = String.Empty
            ' The query runs under the stored _loginId, _password and _dataString. The result
            ' replaces _resultTable before errorInfo is checked, so the table is overwritten even
            ' when an error is then reported.
            _resultTable = SharedHolder41.ExecuteQuery(Me, updateQuery, _loginId, _password, _dataString, errorInfo)

            ' Part of errorInfo is taken by Shared20.Extract with two constant bounds. It is
            ' compared by ScarletPlinth.Compare with the same string that success writes to
            ' _lastError. The If(...,1,0) turns that comparison into a number, which is then
            ' tested against another constant.
            If (If(ScarletPlinth.Compare(Shared20.Extract(errorInfo, IntConstants.GetValue(7972), IntConstants.GetValue(7976)), StringTable.GetString(679), IntConstants.GetValue(7980) <> 0) = IntConstants.GetValue(7984), 1, 0) = IntConstants.GetValue(7988)) Then
                ' On this path _lastError keeps whatever it held before the call. A caller must
                ' read BranchWiseSummaryZoomError as well as _lastError to see this failure.
                BranchWiseSummaryZoomError = errorInfo
                Exit Sub
            End If

            ' This fixed string marks success. The same string is what the error check above
            ' compares errorInfo against.
            _lastError = StringTable.GetString(679)
        Catch ex As Exception

            ' The message comes from RivetCrane.GetMessage. BranchWiseSummaryZoomError is left as
            ' it was. _resultTable holds the new result only if the exception was raised after the
            ' query ran.
            _lastError = RivetCrane.GetMessage(ex)
        End Try

    End Sub

End Class
