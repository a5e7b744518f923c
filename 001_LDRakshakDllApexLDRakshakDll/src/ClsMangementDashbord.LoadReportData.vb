' Builds one SQL statement for the current ReportId from string-table fragments, the last run
' time, the access token and the server address, then runs it with a connection string made from
' the instance's database name, user name and CloseMarker. The rows come back through a late-bound
' call that fills DataTable178 by reference. Failures are not thrown; they leave a prefixed
' message in ErrorMessage3.
Imports Microsoft.VisualBasic.CompilerServices
Imports Support

Partial Public NotInheritable Class ClsMangementDashbord
    Inherits SpanCalculate

#Region "LoadReportData"
    Private Sub LoadReportData(ByVal argument As String)
        ' Cleared first so a caller reading ErrorMessage3 afterwards sees only a failure from this
        ' run, and an empty value after success.
        ErrorMessage3 = ""

            Try

                ' Fragments are joined in a fixed order, with ReportId spliced in at several
                ' points, so moving or dropping a line changes the statement text.
                Dim sql As String = ""
                sql &= StringTable.GetString(707069) & ReportId.ToString & StringTable.GetString(707207)
                sql &= StringTable.GetString(682809) & ReportId.ToString & StringTable.GetString(707322)
                sql &= StringTable.GetString(683104)
                sql &= StringTable.GetString(683193)
                sql &= StringTable.GetString(683292) & ReportId.ToString & StringTable.GetString(707437)
                sql &= StringTable.GetString(707506)
                sql &= StringTable.GetString(707623)
                sql &= StringTable.GetString(683668)
                sql &= StringTable.GetString(29987)
                sql &= StringTable.GetString(683769)
                sql &= StringTable.GetString(707740)
                sql &= StringTable.GetString(30205)
                sql &= StringTable.GetString(30308)
                sql &= StringTable.GetString(683943)
                sql &= StringTable.GetString(684070)
                sql &= StringTable.GetString(707849)
                sql &= StringTable.GetString(684319)
                sql &= StringTable.GetString(684430)
                sql &= StringTable.GetString(684543)
                sql &= StringTable.GetString(684658)
                ' _lastRunTime is written with a format pattern taken from the string table, so
                ' its text follows that pattern.
                sql &= StringTable.GetString(684777) & _lastRunTime.ToString(StringTable.GetString(152)) & StringTable.GetString(125312)
                sql &= StringTable.GetString(684854)
                sql &= StringTable.GetString(685018)
                sql &= StringTable.GetString(685186)
                sql &= StringTable.GetString(685350)
                sql &= StringTable.GetString(685518)
                sql &= StringTable.GetString(685639)
                sql &= StringTable.GetString(685766)
                ' The value SharedHolder122.Slice returns from AccessToken and two string-table
                ' arguments is appended to the query, followed directly by ServerAddress.
                sql &= SharedHolder122.Slice(AccessToken, StringTable.GetString(28521), StringTable.GetString(685902))
                sql &= ServerAddress
                sql &= StringTable.GetString(685949)
                sql &= StringTable.GetString(686062)
                sql &= StringTable.GetString(686171)
                sql &= StringTable.GetString(708011)
                sql &= StringTable.GetString(708126)
                sql &= StringTable.GetString(708239)
                sql &= StringTable.GetString(708441)
                sql &= StringTable.GetString(687116)
                sql &= StringTable.GetString(687280) & ReportId.ToString & StringTable.GetString(708579)
                sql &= StringTable.GetString(687280) & ReportId.ToString & StringTable.GetString(708676)
                sql &= StringTable.GetString(687527) & ReportId.ToString & StringTable.GetString(708775)


                Dim result As String = String.Empty
                ' The three instance values sit between fixed fragments.
                Dim connectionString As String = StringTable.GetString(633169) & DatabaseName & StringTable.GetString(633194) & UserName & StringTable.GetString(633213) & CloseMarker & StringTable.GetString(633234)


                ' Run returns Object, so the member below is resolved by name at run time.
                Dim dataSource As Object = MantisTrack.Run(sql, connectionString)
                Dim lateArguments As Object() = {DataTable178}
                Dim copyBack As Boolean() = {True}
                ' With copyBack set, LateCall writes any value the callee assigns to the argument
                ' back into lateArguments, which lets the table be passed by reference.
                NewLateBinding.LateCall(dataSource, Nothing, StringTable.GetString(488640), lateArguments, Nothing, Nothing, copyBack, True)
                If copyBack(0) Then
                    ' A value that is not a DataTable throws InvalidCastException here, which the
                    ' Catch turns into a message.
                    DataTable178 = CType(lateArguments(0), DataTable)
                End If

                If Trim(result) <> "" Then
                    ' Mid takes its start and length from IntConstants; a prefix other than the
                    ' expected string becomes the error text.
                    If Mid(result, IntConstants.GetValue(26884), IntConstants.GetValue(26888)) <> StringTable.GetString(679) Then
                        ErrorMessage3 = StringTable.GetString(708844) & Mid(result, IntConstants.GetValue(26904))
                        Return
                    End If
                End If

            Catch ex As Exception
                ' On any exception DataTable178 is not reassigned, and the message carries the
                ' same prefix as above.
                ErrorMessage3 = StringTable.GetString(708844) & ex.Message
            End Try


    End Sub
#End Region
End Class
