' Works out licensing dates for the instance from two database lookups and stores them in
' CreationTime, ExpiresAt and LastCheckedAt. CheckLicense runs the first query and turns its
' result into the creation date, then puts that date into the second query, so the two steps must
' stay in this order. Both queries go through SharedHolder41 with the connection fields _dbServer,
' _dbUserName and _telnoFen. Failures are reported only by setting ErrorText, because every
' exception is caught inside the method. When the second result gives nothing usable, the dates
' fall back to a value computed from CreationTime.
Partial Public MustInherit Class ApexClass

    Inherits RkDataConnect

    ''' <summary>
    ''' Returns nothing, so callers can only learn of a failure from ErrorText. ErrorText is
    ''' assigned only on failure, so text left by an earlier call is not cleared here. On an early
    ''' return the date properties keep whatever values they had before.
    ''' </summary>
    Private Sub CheckLicense()
        ''
        Dim message As String = ""
        Dim query As String
        ' This starting value is never read, because each query result replaces it before any
        ' field is accessed.
        Dim table As DataTable = Support.Singleton60.c0b0dcec2dffaf4ca19663fe17f4ff89c()
        Dim errorMessage As String
        Dim createdOn As DateTime
        Dim lastError As Exception

        Try
            ''Reading the creation date
            query = ""
            ' The query text is built up by passing the running text and one string-table entry to
            ' SharedHolder102 and storing the result. The order of these calls sets the order of
            ' the pieces.
            query = Support.SharedHolder102.c0b0dcec2dffaf4ca19663fe17f4ff89c(query, Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(36679))
            query = Support.SharedHolder102.c0b0dcec2dffaf4ca19663fe17f4ff89c(query, Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(36790))

            errorMessage = String.Empty
            ' errorMessage is emptied before the call so that only this call's outcome is
            ' examined. The result check that follows reads only this text, not the table.
            table = Support.SharedHolder41.c018402cc86b74228e2d0d7e787af5a2e(Me, query, _dbServer, _dbUserName, _telnoFen, errorMessage)

            ' Success or failure is decided only from errorMessage, by passing it through Shared20
            ' and comparing the result with string entry 679. An empty table with no error text
            ' passes this check.
            Dim failed As Boolean = (If(Support.SharedHolder139.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.Shared20.c018402cc86b74228e2d0d7e787af5a2e(errorMessage, Support.IntConstants.c2beea8683b7506330609188e68d03f42(3424), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3428)), Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(679), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3432) <> 0) = Support.IntConstants.c2beea8683b7506330609188e68d03f42(3436), 1, 0) = Support.IntConstants.c2beea8683b7506330609188e68d03f42(3440))

            If failed Then
                ErrorText = errorMessage
                Return
            End If

            ' Takes one field from the result table and converts it with SharedHolder81, using
            ' string-table formatting entries. If the table has no such row or value, the
            ' exception goes to the Catch block and CreationTime is not set.
            createdOn = Support.SharedHolder81.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.Singleton40.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.SharedHolder115.c018402cc86b74228e2d0d7e787af5a2e(Support.SharedHolder51.c018402cc86b74228e2d0d7e787af5a2e(Support.Shared04.c018402cc86b74228e2d0d7e787af5a2e(table), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3444)), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3448))), Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(152), Support.SharedHolder53.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(689)))
            CreationTime = createdOn

            ''Reading the expiry and last checked dates
            query = ""
            query = Support.SharedHolder102.c0b0dcec2dffaf4ca19663fe17f4ff89c(query, Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(36813))
            query = Support.SharedHolder102.c0b0dcec2dffaf4ca19663fe17f4ff89c(query, Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(36890))
            query = Support.SharedHolder102.c0b0dcec2dffaf4ca19663fe17f4ff89c(query, Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37100))
            ' CreationTime is formatted into the query through AlderGlyph, which makes the second
            ' lookup depend on the date assigned just above.
            query = Support.SharedHolder102.c0b0dcec2dffaf4ca19663fe17f4ff89c(query, Support.AlderGlyph.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37177), CreationTime))
            query = Support.SharedHolder102.c0b0dcec2dffaf4ca19663fe17f4ff89c(query, Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37339))
            query = Support.SharedHolder102.c0b0dcec2dffaf4ca19663fe17f4ff89c(query, Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37420))

            errorMessage = String.Empty
            table = Support.SharedHolder41.c018402cc86b74228e2d0d7e787af5a2e(Me, query, _dbServer, _dbUserName, _telnoFen, errorMessage)

            failed = (If(Support.SharedHolder139.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.Shared20.c018402cc86b74228e2d0d7e787af5a2e(errorMessage, Support.IntConstants.c2beea8683b7506330609188e68d03f42(3452), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3456)), Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(679), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3460) <> 0) = Support.IntConstants.c2beea8683b7506330609188e68d03f42(3464), 1, 0) = Support.IntConstants.c2beea8683b7506330609188e68d03f42(3468))

            If failed Then
                ErrorText = errorMessage
                Return
            End If

            ' Despite its name, failed is True here when the value SharedHolder35 derives from the
            ' table exceeds the constant. In that case the branch reads from the table. Otherwise
            ' both dates use the fallback at the end.
            failed = Support.SharedHolder35.c018402cc86b74228e2d0d7e787af5a2e(Support.Shared04.c018402cc86b74228e2d0d7e787af5a2e(table)) > Support.IntConstants.c2beea8683b7506330609188e68d03f42(3472)

            If failed Then
                ' Tests the field named by entry 37501 in the selected row. This chooses between
                ' reading ExpiresAt from the table and computing it from CreationTime.
                Dim found As Boolean = Support.Singleton07.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.Shared46.c018402cc86b74228e2d0d7e787af5a2e(Support.SharedHolder51.c018402cc86b74228e2d0d7e787af5a2e(Support.Shared04.c018402cc86b74228e2d0d7e787af5a2e(table), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3476)), Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37501)), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3480), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3484) <> 0)

                If found Then
                    ExpiresAt = Support.ClockRelay.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.Shared46.c018402cc86b74228e2d0d7e787af5a2e(Support.SharedHolder51.c018402cc86b74228e2d0d7e787af5a2e(Support.Shared04.c018402cc86b74228e2d0d7e787af5a2e(table), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3488)), Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37526)))
                Else
                    ' The fallback date is CreationTime combined with entry 37559 through
                    ' SharedHolder08 and then OsierPlank. The same expression appears in four
                    ' places, so changing the rule means changing all of them.
                    ExpiresAt = Support.OsierPlank.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.SharedHolder08.c0b0dcec2dffaf4ca19663fe17f4ff89c(CreationTime, Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37559)))
                    LastCheckedAt = Support.ClockRelay.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.Shared46.c018402cc86b74228e2d0d7e787af5a2e(Support.SharedHolder51.c018402cc86b74228e2d0d7e787af5a2e(Support.Shared04.c018402cc86b74228e2d0d7e787af5a2e(table), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3492)), Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37526)))
                End If

                ' When the earlier test was true, LastCheckedAt has not been set yet. It is
                ' updated only if this second check passes; otherwise it keeps its previous value.
                found = Support.SharedHolder35.c018402cc86b74228e2d0d7e787af5a2e(Support.Shared04.c018402cc86b74228e2d0d7e787af5a2e(table)) > Support.IntConstants.c2beea8683b7506330609188e68d03f42(3496)

                If found Then
                    ' The same field test as before is applied, this time to the row picked by the
                    ' constant at index 3500.
                    failed = Support.Singleton07.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.Shared46.c018402cc86b74228e2d0d7e787af5a2e(Support.SharedHolder51.c018402cc86b74228e2d0d7e787af5a2e(Support.Shared04.c018402cc86b74228e2d0d7e787af5a2e(table), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3500)), Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37501)), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3504), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3508) <> 0)

                    If failed Then
                        LastCheckedAt = Support.ClockRelay.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.Shared46.c018402cc86b74228e2d0d7e787af5a2e(Support.SharedHolder51.c018402cc86b74228e2d0d7e787af5a2e(Support.Shared04.c018402cc86b74228e2d0d7e787af5a2e(table), Support.IntConstants.c2beea8683b7506330609188e68d03f42(3512)), Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37526)))
                    Else
                        LastCheckedAt = Support.OsierPlank.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.SharedHolder08.c0b0dcec2dffaf4ca19663fe17f4ff89c(CreationTime, Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37559)))
                    End If
                End If
            Else
                ExpiresAt = Support.OsierPlank.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.SharedHolder08.c0b0dcec2dffaf4ca19663fe17f4ff89c(CreationTime, Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37559)))
                LastCheckedAt = Support.OsierPlank.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.SharedHolder08.c0b0dcec2dffaf4ca19663fe17f4ff89c(CreationTime, Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(37559)))
            End If
            ''
        Catch ex As Exception
            ''
            lastError = ex
            message = ""
            ' ErrorText becomes string entry 684 joined with HatchMeter's text for the exception.
            ' Nothing is rethrown.
            ErrorText = Support.SharedHolder102.c0b0dcec2dffaf4ca19663fe17f4ff89c(Support.StringTable.c3c41aec23cbec8c911f71ffa3a241027(684), Support.HatchMeter.c018402cc86b74228e2d0d7e787af5a2e(lastError))
        End Try
    End Sub

End Class
