Imports Support

Partial Public NotInheritable Class ClsMangementDashbord
    Inherits SpanCalculate

    ''' <summary>
    ''' Splits mStr into positional fields and builds a text from string-table pieces and some of
    ''' those fields. It runs that text through the object returned by MantisTrack.Create to fill a
    ''' new DataTable, then stores the table in one DataTableNNN field chosen by a code field. A
    ''' failure leaves a message in TextField11 and does not throw.
    ''' </summary>
    Private Sub RunDashboardQuery(mStr As String)
        Dim spar As String()
        Dim Str As String
        Dim obj As Object
        Dim dt As DataTable
        Try
            ' TextField11 is cleared first, so an empty value after the call marks success. Only
            ' the Catch block writes to it again.
            TextField11 = ""
            Str = ""
            ' All later fields are read by position from this array. mStr must split into at least
            ' as many parts as the highest index used. If it has fewer parts, or is Nothing, the
            ' exception goes to the Catch and becomes a TextField11 message.
            spar = mStr.Split(ChrW(IntConstants.GetValue(21340)))

            ' A new table is created on each call, so a stored DataTableNNN field is replaced
            ' rather than added to.
            dt = New DataTable()

            Str += String.Format(StringTable.GetString(655559), Singleton55.Convert(spar(IntConstants.GetValue(21344))))
            Str += StringTable.GetString(655717)
            Str += String.Format(StringTable.GetString(655798), Singleton55.Convert(spar(IntConstants.GetValue(21348))))
            Str += StringTable.GetString(655928)
            Str += StringTable.GetString(656023)
            Str += StringTable.GetString(656112)
            Str += StringTable.GetString(656177)
            Str += StringTable.GetString(656337)
            Str += StringTable.GetString(656467)
            Str += StringTable.GetString(656510)
            Str += StringTable.GetString(300996)
            Str += StringTable.GetString(656609)
            Str += StringTable.GetString(656712)
            Str += StringTable.GetString(656815)
            Str += StringTable.GetString(656908)
            Str += StringTable.GetString(364454)
            Str += StringTable.GetString(657009)
            Str += StringTable.GetString(657114)
            Str += StringTable.GetString(657219)
            Str += StringTable.GetString(657332)
            Str += StringTable.GetString(347612)
            Str += StringTable.GetString(656510)
            Str += StringTable.GetString(300996)
            Str += StringTable.GetString(656609)
            Str += StringTable.GetString(656712)
            Str += StringTable.GetString(657441)
            Str += StringTable.GetString(656908)
            Str += StringTable.GetString(364454)
            Str += StringTable.GetString(657009)
            Str += StringTable.GetString(657114)
            Str += StringTable.GetString(657526)
            Str += StringTable.GetString(657672)
            Str += StringTable.GetString(657775)
            Str += StringTable.GetString(657856)
            Str += StringTable.GetString(658026)
            Str += StringTable.GetString(658168)
            Str += StringTable.GetString(658314)
            Str += StringTable.GetString(658468)
            Str += StringTable.GetString(658618)
            Str += StringTable.GetString(658766)
            Str += StringTable.GetString(658867)
            Str += StringTable.GetString(658898)
            Str += StringTable.GetString(658987)
            Str += String.Format(StringTable.GetString(659125), spar(IntConstants.GetValue(21352)))
            Str += StringTable.GetString(659289)

            ' The server block is added only when ServerAddress has content other than whitespace.
            ' Because of Trim, a value of only spaces counts as empty.
            If Trim(ServerAddress) <> "" Then
                Str += StringTable.GetString(659390)
                Str += StringTable.GetString(625953)
                Str += StringTable.GetString(74989)
                Str += AccessToken.Replace(StringTable.GetString(28521), StringTable.GetString(626016))
                Str += ServerAddress
                Str += StringTable.GetString(14042)
            End If

            ' The piece is added only when the field at the tested position is non-blank. Its text
            ' comes from the field at the position passed to Format.
            If Trim(spar(IntConstants.GetValue(21368))) <> "" Then
                Str += String.Format(StringTable.GetString(659550), Trim(spar(IntConstants.GetValue(21384))))
            End If

            ' AccessToken and ClientId are added after Replace swaps one string-table piece for
            ' another. The Replace result is a new string, so the fields themselves keep their
            ' values.
            Str += AccessToken.Replace(StringTable.GetString(28521), StringTable.GetString(354672))
            Str += ClientId.Replace(StringTable.GetString(74840), StringTable.GetString(659631))
            Str += StringTable.GetString(659684)
            Str += StringTable.GetString(656337)
            Str += StringTable.GetString(656467)
            Str += StringTable.GetString(656510)
            Str += StringTable.GetString(300996)
            Str += StringTable.GetString(656609)
            Str += StringTable.GetString(656712)
            Str += StringTable.GetString(656815)
            Str += StringTable.GetString(656908)
            Str += StringTable.GetString(364454)
            Str += StringTable.GetString(657009)
            Str += StringTable.GetString(657114)
            Str += StringTable.GetString(657219)
            Str += StringTable.GetString(657332)
            Str += StringTable.GetString(347612)
            Str += StringTable.GetString(656510)
            Str += StringTable.GetString(300996)
            Str += StringTable.GetString(656609)
            Str += StringTable.GetString(656712)
            Str += StringTable.GetString(657441)
            Str += StringTable.GetString(656908)
            Str += StringTable.GetString(364454)
            Str += StringTable.GetString(657009)
            Str += StringTable.GetString(657114)
            Str += StringTable.GetString(659799)
            Str += StringTable.GetString(659935)
            Str += String.Format(StringTable.GetString(660006), Singleton55.Convert(spar(IntConstants.GetValue(21388))))
            Str += String.Format(StringTable.GetString(660144), Singleton55.Convert(spar(IntConstants.GetValue(21392))))
            Str += StringTable.GetString(660249)

            ' QueryText is a field set from DatabaseName, UserName and CloseMarker. It keeps this
            ' value after the call, even when a later step throws.
            QueryText = String.Format(StringTable.GetString(649334), DatabaseName, UserName, CloseMarker)
            obj = MantisTrack.Create(Str, QueryText)
            ' This late-bound call invokes a method, named by a string-table entry, on the created
            ' object and passes dt. dt must be filled in place, because this same reference is
            ' what gets stored below.
            CallByName(obj, StringTable.GetString(488640), CallType.Method, dt)

            ' Because of Trim, a code of only spaces becomes "" and goes to DataTable012. A code
            ' that matches no case leaves every field unchanged, and the filled table is dropped.
            Dim reportCode As String = Trim(spar(IntConstants.GetValue(21428)))
            Select Case reportCode
                Case StringTable.GetString(225)
                    DataTable078 = dt
                Case StringTable.GetString(218)
                    DataTable079 = dt
                Case StringTable.GetString(241)
                    DataTable080 = dt
                Case StringTable.GetString(250)
                    DataTable081 = dt
                Case StringTable.GetString(257)
                    DataTable082 = dt
                Case StringTable.GetString(232)
                    DataTable083 = dt
                Case StringTable.GetString(266)
                    DataTable087 = dt
                Case StringTable.GetString(491499)
                    DataTable084 = dt
                Case StringTable.GetString(491508)
                    DataTable085 = dt
                Case StringTable.GetString(491517)
                    DataTable086 = dt
                Case ""
                    DataTable012 = dt
            End Select
        Catch ex As Exception
            ' Any exception from splitting, building, creating or filling ends here. In that case
            ' no DataTableNNN field is updated.
            TextField11 = StringTable.GetString(660288) & ex.Message
        End Try
    End Sub

End Class
