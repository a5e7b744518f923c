' Builds and runs one of several Oracle queries for the management dashboard, returning rows for
' network lines or feeders with their circle, division and substation, capacity, length, distance
' and cost figures. Fill_Span_Zoom first checks the login through TryImportRecords and validates
' the Method token. It then picks a query text from p_Other and p_OptionType. BuildCodeParameters
' turns the comma-separated code list into positional OleDb parameters and returns the matching
' "?" markers for the query. Failures it detects or catches go into
' ManagementDashboardErrorMessage_1 or ErrorMessage2 instead of being thrown.
Imports System.Collections.Generic
Imports System.Data.OleDb

Partial Public NotInheritable Class ClsMangementDashbord
    Inherits SpanCalculate

    ''' <summary>
    ''' p_Other True filters by a list of codes and returns detailed rows for the chosen option;
    ''' False filters by a single circle, division or substation code depending on p_OptionType.
    ''' Callers can tell a failed login (Nothing) from a failed check or query (an empty DataTable).
    ''' </summary>
    Public Function Fill_Span_Zoom(ByVal p_UserId As String, ByVal p_UserPass As String, ByVal p_DataString As String, ByVal p_OptionType As String, ByVal p_Code As String, ByVal p_Other As Boolean, ByVal Method As String) As System.Data.DataTable
        Dim Qry As String = String.Empty
        ' The login check uses the data source with "MNGT" appended, while the query below
        ' connects to p_DataString itself. On failure, Exit Function leaves the return value as
        ' Nothing.
        If TryImportRecords(p_UserId, p_UserPass, p_DataString & "MNGT", "", "ErrorVerify", "", String.Empty) = False Then
            ManagementDashboardErrorMessage_1 = ErrorMessage
            Exit Function
        End If
        Try
            ' Method must equal the trimmed code plus "_Pnid", so p_Code " 12 " needs Method
            ' "12_Pnid". Only surrounding spaces are ignored.
            If Method <> Trim(p_Code) & "_Pnid" Then
                ErrorMessage2 = "Code Not Proper"
                Return New DataTable
            End If
            Dim m_Str As String = String.Empty
            ' Filled by the single BuildCodeParameters call in each branch, so the parameter order
            ' matches the order of the "?" markers in Qry.
            Dim CodeParameters As New List(Of OleDbParameter)
            ' If p_OptionType matches none of the three names here, Qry stays empty.
            If p_Other = True Then
                If p_OptionType = "BNFTLNFTDTR" Then
                    Qry = ""
                    Qry = Qry & "select pl.p_pl_id as id, p_ss.SUBS_CIRCLE_ID as cir_code, p_ss.SUBS_DIVISION_ID as dtr_code, p_ss.SUBS_SUBSTATION_ID as ss_code,"
                    Qry = Qry & "p_ss.SUBS_CIRCLE_NAME CircleName, p_ss.SUBS_DIVISION_NAME DivisionName, p_ss.SUBS_SUBSTATION_NAME SubstationName,"
                    Qry = Qry & "s4.p_ss_nm PREV_ss_name, s4.p_fdr_nm PREV_fdr_name, pl.p_pl_nm || '(' || pl.p_pl_id || ')' as PrevNetwork, S2.TRF_CODE || '(' || S1.DTC_CODE || ')' as DTR, S2.TRF_FDR_ID, S2.trf_ss_code, pl.p_pl_em_Str_date as lineinsdate, pl.p_pl_volt as volt, round(cal.distance,2) as distance, TO_CHAR(pl.p_pl_em_Str_date, 'MM') as Inst_month, TO_CHAR(pl.p_pl_em_Str_date, 'YYYY') as Inst_year"
                    Qry = Qry & vbCrLf
                    ' ResponseData is inserted as a table name, not as a parameter, and is joined
                    ' several times under different aliases (cal, cal2, sscal, fcal).
                    Qry &= " from tblPrevNetworkLine pl left join " & ResponseData
                    Qry = Qry & " cal on cal.element_id = pl.p_pl_id and cal.is_active = 1"
                    Qry &= " left join PREV_DTR_LINE_ENT S1 ON S1.P_PL_ID = pl.p_pl_id LEFT JOIN tblPrevDTr S2 ON S1.DTC_CODE = S2.DTC_CODE left join " & ResponseData
                    Qry = Qry & vbCrLf
                    Qry &= " cal2 on cal2.element_id = S2.TRF_CODE and cal2.is_active = 1 left join subs3 p_ss ON p_ss.SUBS_SUBSTATION_ID = S2.TRF_SS_CODE left join " & ResponseData
                    Qry = Qry & " sscal on sscal.element_id = p_ss.SUBS_SUBSTATION_ID and sscal.is_active = 1"
                    Qry &= " left join tbhtlines s4 on s4.p_pl_id = pl.p_pl_id left join S_YM on S_YM.LP_FDR_ID = S2.TRF_FDR_ID left join " & ResponseData
                    Qry = Qry & " fcal on fcal.feeder_id = S_YM.LP_FDR_ID and fcal.is_active = 1"
                    ' These WHERE tests on p_ss and S_YM drop rows where those outer joins found
                    ' nothing, so the joins act like inner joins.
                    Qry = Qry & " where p_ss.subs_substation_id is not null"
                    Qry = Qry & " and (S_YM.LP_FDR_ID is not null)"
                    ' Every code in the list becomes one "?" inside IN (...), so "'C1','C2'"
                    ' yields IN (?,?).
                    Qry &= " and p_ss.SUBS_CIRCLE_ID in (" & BuildCodeParameters(p_Code, CodeParameters)
                    Qry = Qry & ") and pl.p_pl_is_is_new IS NULL AND pl.p_pl_is_is_delt IS NULL and (pl.maplayercode is null or pl.maplayercode='1')"
                    ' Keeps only current links and transformers (is_old null or 0) and active
                    ' lines. Requiring s4.is_active=1 also removes lines with no tbhtlines match.
                    Qry = Qry & " and (S1.is_old is null or S1.is_old=0) and (S2.is_old is null or S2.is_old=0) and (pl.is_active='1' or pl.is_active is null) and s4.is_active=1"

                ElseIf p_OptionType = "LNTRF" Then
                    Qry = ""
                    Qry = Qry & "select p_ss.SUBS_CIRCLE_ID cir_code, p_ss.SUBS_DIVISION_ID dtr_code, p_ss.SUBS_SUBSTATION_ID ss_code, p_ss.SUBS_CIRCLE_NAME CircleName, p_ss.SUBS_DIVISION_NAME DivisionName, p_ss.SUBS_SUBSTATION_NAME SubstationName, FEEDER_BRK_CODE b_code,"
                    ' Each correlated subquery takes the max over all ResponseData rows of the
                    ' feeder, so a feeder with several rows still yields one row here.
                    Qry &= "p_ss.SUBS_SUBSTATION_NAME || '->' || S_YM.LP_FDR_NAME PREV_ss_name, S_YM.LP_FDR_NAME PREV_fdr_name, S_YM.LP_FDR_NAME substationbusname, NVL(tp.Sum_Capacity, 0) Capacity, NVL(tp.Count_DTC_Code, 0) DTC_Code, NVL(tp.Sum_Length, 0) Sum_Length, NVL(tp.Sum_Length, 0) Cir_Capacity, (select max(x.TOTAL_COST_HVDS) from " & ResponseData
                    Qry = Qry & " x where x.feeder_id = S_YM.LP_FDR_ID) HVDSCost, TO_CHAR(fss.plc_inst_date, 'MM') as Inst_month, TO_CHAR(fss.plc_inst_date, 'YYYY') as Inst_year"
                    Qry = Qry & ",(select max(x.distance) from " & ResponseData & " x where x.is_active = 1 and x.feeder_id = S_YM.LP_FDR_ID)"
                    Qry &= " as distance, (select max(x.p_line_alias) from " & ResponseData
                    Qry = Qry & " x where x.feeder_id = S_YM.LP_FDR_ID) as Lalias"
                    Qry = Qry & ",(select max(x.distance) from " & ResponseData & " x where x.is_active = 0 and x.feeder_id = S_YM.LP_FDR_ID)"
                    Qry = Qry & " as OldDistance"
                    Qry = Qry & " FROM S_YM JOIN SUBS3 p_ss ON S_YM.SUBS_SUBSTATION_ID = p_ss.SUBS_SUBSTATION_ID"
                    Qry = Qry & " LEFT JOIN tbLnTrnpEol tp ON S_YM.LP_FDR_ID = tp.bus_id LEFT JOIN FEEDER_SE_BREAKER fss on fss.p_fdr_code = S_YM.LP_FDR_ID and fss.status is null"
                    ' Feeders are filtered by the circle codes of their substation.
                    Qry &= " where p_ss.SUBS_CIRCLE_ID in (" & BuildCodeParameters(p_Code, CodeParameters)
                    Qry = Qry & ") and p_ss.subs_substation_id is not null"
                    ' The extra switch-code, cost and non-null-name filters apply only when p_Code
                    ' holds a single code, with no comma.
                    If InStr(p_Code, ",", CompareMethod.Text) = 0 Then
                        Qry = Qry & " and (S_YM.C_SW = 'N1'"
                        Qry = Qry & " or S_YM.C_SW = 'N2' or S_YM.C_SW = 'N3' or S_YM.C_SW = 'N4' or S_YM.C_SW = 'N5' or S_YM.C_SW = 'S1' or S_YM.C_SW = 'S4')"
                        Qry = Qry & " and (S_YM.LP_FDR_ID in"
                        Qry = Qry & " (select x.feeder_id from " & ResponseData & " x where x.TOTAL_COST > 0)"
                        Qry = Qry & " or S_YM.LP_FDR_ID in"
                        Qry = Qry & " (select x.feeder_id from " & ResponseData & " x where x.is_active = 1))"
                        ' A feeder passes only if it has an HVDS cost above zero or has no
                        ' inactive ResponseData row.
                        Qry = Qry & " and (S_YM.LP_FDR_ID in"
                        Qry = Qry & " (select x.feeder_id from " & ResponseData & " x where x.TOTAL_COST_HVDS > 0)"
                        Qry = Qry & " or S_YM.LP_FDR_ID not in"
                        Qry = Qry & " (select x.feeder_id from " & ResponseData & " x where x.is_active = 0))"
                        ' NVL turns a missing tbLnTrnpEol row into 0, so feeders with no
                        ' transformer summary still pass and only negative totals are dropped.
                        Qry = Qry & " and NVL(tp.Sum_Capacity, 0) >= 0"
                        Qry = Qry & " and NVL(tp.Count_DTC_Code, 0) >= 0"
                        Qry = Qry & " and (tp.Sum_Length is null or tp.Sum_Length >= 0)"
                        Qry = Qry & " and S_YM.LP_FDR_NAME is not null"
                        Qry = Qry & " and p_ss.SUBS_CIRCLE_NAME is not null"
                        Qry = Qry & " and p_ss.SUBS_DIVISION_NAME is not null"
                    End If
                    ' Ordering applies to both the single-code and multi-code forms of this query.
                    Qry = Qry & " order by p_ss.SUBS_SUBSTATION_NAME, S_YM.LP_FDR_NAME"

                ElseIf p_OptionType = "LTPOLE" Then
                    Qry = ""
                    ' Rows come per feeder and per previous-network line through the
                    ' tblPrevNetworkLine left join. cal.distance is the active distance of that
                    ' line.
                    Qry = Qry & "select p_ss.SUBS_CIRCLE_ID cir_code, p_ss.SUBS_DIVISION_ID dtr_code, p_ss.SUBS_SUBSTATION_ID ss_code, p_ss.SUBS_CIRCLE_NAME CircleName, p_ss.SUBS_DIVISION_NAME DivisionName, p_ss.SUBS_SUBSTATION_NAME SubstationName, b_code, p_ss.SUBS_SUBSTATION_NAME as PREV_ss_name, S_YM.LP_FDR_NAME PREV_fdr_name, bus_name substationbusname, NVL(tp.Sum_Capacity, 0) Capacity, NVL(tp.Count_DTC_Code, 0) DTC_Code, NVL(tp.Sum_Length, 0) Sum_Length, NVL(tp.Sum_Length, 0) Cir_Capacity, cal.distance"
                    Qry &= " From S_YM JOIN SUBS3 p_ss ON S_YM.SUBS_SUBSTATION_ID = p_ss.SUBS_SUBSTATION_ID left join tblPrevNetworkLine pl on pl.p_fdr_id = S_YM.LP_FDR_ID left join " & ResponseData
                    Qry = Qry & " cal on cal.element_id = pl.p_pl_id and cal.is_active = 1"
                    Qry = Qry & " left join (select x.element_id, x.distance from " & ResponseData & " x where x.is_active = 1)"
                    Qry &= " ecal on ecal.element_id = S_YM.LP_FDR_ID LEFT JOIN tbLnTrnpEol tp ON S_YM.LP_FDR_ID = tp.bus_id left join " & ResponseData
                    Qry = Qry & " sscal on sscal.element_id = p_ss.SUBS_SUBSTATION_ID and sscal.is_active = 1"
                    Qry = Qry & " left join (select x.element_id, x.distance from " & ResponseData & " x where x.is_active = 0)"
                    Qry = Qry & " ical on ical.element_id = pl.p_pl_id"
                    ' The codes here are matched against ss_c_id rather than the circle id used by
                    ' the other two options.
                    Qry = Qry & " where ss_c_id in (" & BuildCodeParameters(p_Code, CodeParameters) & ")"
                    ' This switch-code list includes S2, which the LNTRF filter does not.
                    Qry = Qry & " AND (C_SW = 'N1' OR C_SW = 'N2' OR C_SW = 'N3' OR C_SW = 'N4' OR C_SW = 'N5' OR C_SW = 'S1' OR C_SW = 'S2' OR C_SW = 'S4')"
                    Qry = Qry & " and p_ss.subs_substation_id is not null"
                End If
            Else
                ' Summary query per feeder, used when p_Other is False. A null Sum_Length becomes
                ' 0 through CASE.
                Qry = ""
                Qry = Qry & "select p_ss.SUBS_CIRCLE_ID cir_code, p_ss.SUBS_DIVISION_ID dtr_code, p_ss.SUBS_SUBSTATION_ID ss_code,"
                Qry = Qry & "p_ss.SUBS_CIRCLE_NAME CircleName, p_ss.SUBS_DIVISION_NAME DivisionName, p_ss.SUBS_SUBSTATION_NAME SubstationName,"
                Qry = Qry & "NVL(tp.Sum_Capacity, 0) Capacity, NVL(tp.Count_DTC_Code, 0) DTC_Code,"
                Qry = Qry & "CASE WHEN tp.Sum_Length IS NOT NULL THEN Sum_Length ELSE 0 END Sum_Length, CASE WHEN tp.Sum_Length IS NOT NULL THEN Sum_Length ELSE 0 END Cir_Capacity"
                ' Cost and HVDSCost are the largest TOTAL_COST and TOTAL_COST_HVDS among the
                ' feeder's ResponseData rows.
                Qry &= ", fcal.distance, (select max(x.TOTAL_COST) from " & ResponseData
                Qry &= " x where x.feeder_id = S_YM.LP_FDR_ID) as Cost, (select max(y.TOTAL_COST_HVDS) from " & ResponseData
                Qry &= " y where y.feeder_id = S_YM.LP_FDR_ID) as HVDSCost FROM S_YM JOIN SUBS3 p_ss ON S_YM.SUBS_SUBSTATION_ID = p_ss.SUBS_SUBSTATION_ID LEFT JOIN tbLnTrnpEol tp ON S_YM.LP_FDR_ID = tp.bus_id left join " & ResponseData
                Qry &= " z on z.element_id = p_ss.SUBS_SUBSTATION_ID and z.is_active = 1 left join " & ResponseData
                Qry = Qry & " fcal on fcal.feeder_id = S_YM.LP_FDR_ID and fcal.is_active = 1"
                Qry = Qry & " where p_ss.subs_substation_id is not null"
                Qry = Qry & " and (S_YM.LP_FDR_ID is not null)"
                ' The code is compared with "=" at the level chosen by p_OptionType. For any other
                ' option type, no level filter is added.
                If p_OptionType = "BNFTLNFTDTR" Then
                    Qry &= " and p_ss.SUBS_CIRCLE_ID = " & BuildCodeParameters(p_Code, CodeParameters)
                ElseIf p_OptionType = "LNTRF" Then
                    Qry &= " and p_ss.SUBS_DIVISION_ID = " & BuildCodeParameters(p_Code, CodeParameters)
                ElseIf p_OptionType = "LTPOLE" Then
                    Qry &= " and p_ss.SUBS_SUBSTATION_ID = " & BuildCodeParameters(p_Code, CodeParameters)
                End If
            End If
            Dim Result As New DataTable
            m_Str = String.Empty
            ' Uses the same user and password that were checked above. The adapter opens and
            ' closes its own connection during Fill.
            Dim ConStr As String = String.Format("Provider=OraOLEDB.Oracle;Data Source={0};User Id={1};Password={2};", p_DataString, p_UserId, p_UserPass)
            Dim CodeAdapter As New OleDbDataAdapter(Qry, ConStr)
            ' OleDb binds parameters by position, not by name, so the list must stay in marker
            ' order.
            CodeAdapter.SelectCommand.Parameters.AddRange(CodeParameters.ToArray())
            Dim Adapter As Object = CodeAdapter
            ' Fill is called late-bound through an Object reference and adds the query's columns
            ' to Result.
            Adapter.Fill(Result)
            If Trim(m_Str) <> "" Then
                If Mid(m_Str, 1, 5) = "ERROR" Then
                    ErrorMessage2 = "Error : " & Mid(m_Str, 6)
                    Return Result
                End If
            End If
            Return Result
        Catch ex As Exception
            ' The full exception text, stack trace included, is kept for the caller, and an empty
            ' table is returned in place of partial results.
            ErrorMessage2 = "Fill_Span_Zoom : " & ex.ToString
            Return New DataTable
        End Try
    End Function

    ''' <summary>
    ''' Appends one VarChar parameter per comma-separated code to Parameters and returns the markers
    ''' joined by commas. For example, "'C1', 'C2'" adds p0="C1" and p1="C2" and returns "?,?".
    ''' </summary>
    Private Function BuildCodeParameters(ByVal p_Code As String, ByVal Parameters As List(Of OleDbParameter)) As String
        Dim Marks As New List(Of String)
        ' Split does not honour quotes, so a comma inside a quoted code still splits it into two
        ' values.
        For Each Part As String In Split(p_Code, ",")
            Dim Value As String = Trim(Part)
            ' Strips one pair of surrounding single quotes and turns doubled quotes back into
            ' single ones, so "'A''B'" becomes A'B. Unquoted values and a lone "'" are kept as
            ' they are after trimming.
            If Len(Value) >= 2 AndAlso Value.StartsWith("'") AndAlso Value.EndsWith("'") Then
                Value = Mid(Value, 2, Len(Value) - 2).Replace("''", "'")
            End If
            ' Names are numbered from the current list size, so a list that already holds
            ' parameters continues from p1, p2 and so on.
            Dim Param As New OleDbParameter("p" & Parameters.Count, OleDbType.VarChar)
            Param.Value = Value
            Parameters.Add(Param)
            Marks.Add("?")
        Next
        ' The returned markers match the parameters just added, one "?" for each code.
        Return String.Join(",", Marks.ToArray())
    End Function

End Class
