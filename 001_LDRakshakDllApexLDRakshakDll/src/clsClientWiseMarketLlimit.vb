Imports System.Data.OleDb

''' <summary>
''' Sealed helper that turns one trading day's position data, read through the
''' fnClientWiseMarketLlimit SQL function, into a single DataTable. It passes itself (Me) to the
''' shared server helper for both the optional import step and the query, so that helper can tie
''' errors and results to this instance.
''' </summary>
Public NotInheritable Class clsClientWiseMarketLlimit
    Inherits LDRakshakDll.Apex.LDRakshak.Dll.ApexClass
    ''' <summary>
    ''' Credentials and settings below are overwritten at the start of every ClientWiseMarketLlimit
    ''' call, so one instance keeps only the values of its latest call.
    ''' </summary>
    Dim LocalUserId As String
    Dim LocalPassword As String
    Dim strLoginId As String
    Dim oTransactionDate As Date
    ''' <summary>
    ''' Set through Me because the method parameter of the same name hides this field.
    ''' </summary>
    Dim LocalOutPutDirectory As String = String.Empty

    ''' <summary>
    ''' Holds "OK" after a successful call, otherwise the error text; callers should read it
    ''' whenever the method returns Nothing.
    ''' </summary>
    Public ClientWiseMarketLlimitErrorMessage As String = String.Empty

    ''' <summary>
    ''' Retun Client Wise Market Limit Detail 
    ''' </summary>
    ''' <param name="LoginId"></param>
    ''' <param name="Password"></param>
    ''' <param name="DataString"></param>
    ''' <param name="TransactionDate"></param>
    ''' <param name="LocalOutPutDirectory"></param>
    ''' <param name="Exchange"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ClientWiseMarketLlimit(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As Date, ByVal Exchange As String, ByVal LocalOutPutDirectory As String, CalledFrom As String,
                                           BranchCode As String, ComputerName As String, IsNearMonthScripOnly As Boolean) As DataTable
        ' Every failure path returns Nothing and leaves its reason in
        ' ClientWiseMarketLlimitErrorMessage instead of throwing.
        Try
            ' The decrypted LoginId, not the raw value, is what TryImportRecords and FillDatatable
            ' receive; the password is kept as passed.
            LocalUserId = LDRakshakDll.Apex.LDRakshak.Dll.LDRakshakBase.ClsSecurity.Decrypt(LoginId, LDRakshakDll.Apex.LDRakshak.Dll.LDRakshakBase.ENC_KEY, "")
            LocalPassword = Password
            ' DataString must hold at least two Chr(20)-separated fields; the second loses its
            ' first character before decryption, so "a" & Chr(20) & "Xabc" passes "abc". With
            ' fewer fields the indexer throws and the Catch block returns Nothing.
            strLoginId = LDRakshakDll.Apex.LDRakshak.Dll.LDRakshakBase.ClsSecurity.Decrypt(Mid(DataString.Split(Chr(20))(1), 2))
            oTransactionDate = TransactionDate
            Me.LocalOutPutDirectory = LocalOutPutDirectory
            Dim strSql As String = String.Empty

            Dim DtClientWiseMarketLlimit As Data.DataTable = New DataTable
            ' Records are imported only when CalledFrom equals this method's own name; AndAlso
            ' skips TryImportRecords for any other caller, and a failed import stops the query.
            If CalledFrom = New StackTrace().GetFrame(0).GetMethod().Name AndAlso TryImportRecords(LocalUserId, LocalPassword, DataString, LocalOutPutDirectory, CalledFrom, BranchCode, ComputerName) = False Then
                ClientWiseMarketLlimitErrorMessage = LDRakshakServer.GetLastErrorMessage(Me)
                Return Nothing
            End If

            Dim ResponseDataTable As DataTable

            ' Long futures: when net_qty >= 0, bu_use_qty is the smaller of buy_qty and
            ' |sell_qty|, e.g. buy 10, sell -4, net 6 gives 4 and bu_qty 10 - 4 = 6. When net_qty
            ' < 0, bu_use_qty is |net_qty| and bu_qty is |net_qty| capped at clo_qty, e.g. net -8,
            ' clo 5 gives 8 - 3 = 5.
            strSql = strSql & "Select (Case When net_qty >= 0 Then (Case When Isnull(buy_qty,0) > ABS(sell_qty) Then Abs(sell_qty) else buy_qty End)  Else Abs(net_qty) End) bu_use_qty, "
            strSql = strSql & "(Case 	When net_qty >= 0 Then	 Case When Isnull(buy_qty,0) >  ABS(sell_qty) Then buy_qty - ABS(sell_qty)  Else 0 End  Else ABS(net_qty) - (Case When ABS(net_qty) > clo_qty Then ABS(net_qty) - clo_qty else 0 End) End)  bu_qty, "
            strSql = strSql & "cl_symbol scrip_code,bu_order_id order_id,bu_inst_name sc_code,bu_expirydate ex_date, "
            strSql = strSql & "bu_optiontype ot,bu_strikeprice sr_price,bu_disc_qty disc_qty, "
            strSql = strSql & "IsNull(bu_disc_qty,0) * bu_price total_amount,bu_entry_dt as trade_dt,cl_close rate "
            ' Every branch reads the same function with the same BranchCode and CalledFrom, each
            ' passed through PreventSQLInjection before being quoted into the text.
            strSql = strSql & "From fnClientWiseMarketLlimit('" & BranchCode.PreventSQLInjection() & "','" & CalledFrom.PreventSQLInjection() & "')"
            ' Only entries dated on TransactionDate count, bounded by its yyyyMMdd form with 0:00
            ' and 23:59; every later branch repeats this window.
            strSql = strSql & "where  net_qty <> 0 AND bu_datatype = 'Long' AND bu_inst_name in ('FUTIDX','FUTSTK','FUTCUR','FUTIRC', 'FUTBLN', 'FUTIRT') And bu_entry_dt between '" & oTransactionDate.ToString("yyyyMMdd") & " 0:00' And '" & oTransactionDate.ToString("yyyyMMdd") & " 23:59' "
            ' With IsNearMonthScripOnly the contract must expire on the transaction date itself;
            ' otherwise its expiry must not be earlier than the server's current getdate().
            If IsNearMonthScripOnly = True Then
                strSql = strSql & "and bu_expirydate = '" & oTransactionDate.ToString("yyyyMMdd") & "' "
            Else
                strSql = strSql & "and bu_expirydate >= getdate() "
            End If
            ' UNION, not UNION ALL, so a row produced identically by two branches appears once in
            ' the result.
            strSql = strSql & "union "
            ' Short futures mirror the long branch: net_qty < 0 with sell 10, buy 3 gives
            ' bu_use_qty 3 and bu_qty 7. In the Else branch the inner test net_qty < 0 can't hold,
            ' so bu_qty is simply ABS(net_qty).
            strSql = strSql & "Select (Case 	When net_qty < 0 Then	Case When Isnull(sell_qty,0) >  Abs(buy_qty) Then ABS(buy_qty) Else Sell_qty End  Else ABS(net_qty) End) bu_use_qty, "
            strSql = strSql & "(Case 	When  net_qty < 0 Then   Case When Isnull(sell_qty,0) >  Abs(buy_qty) Then Sell_qty - ABS(buy_qty) 	 Else 0 End	Else ABS(net_qty) - (Case When net_qty < 0 AND ABS(net_qty) > clo_qty Then ABS(net_qty) - clo_qty else 0 End)  End)   bu_qty, "
            strSql = strSql & "cl_symbol scrip_code,bu_order_id order_id,bu_inst_name sc_code,bu_expirydate ex_date, "
            strSql = strSql & "bu_optiontype ot,bu_strikeprice sr_price,bu_disc_qty disc_qty, "
            strSql = strSql & "IsNull(bu_disc_qty,0) * bu_price total_amount,bu_entry_dt as trade_dt,cl_close rate "
            strSql = strSql & "From fnClientWiseMarketLlimit('" & BranchCode.PreventSQLInjection() & "','" & CalledFrom.PreventSQLInjection() & "')"
            strSql = strSql & "where  net_qty <> 0 AND bu_datatype = 'Short' AND bu_inst_name in ('FUTIDX','FUTSTK','FUTCUR','FUTIRC', 'FUTBLN', 'FUTIRT') And  bu_entry_dt between '" & oTransactionDate.ToString("yyyyMMdd") & " 0:00' And '" & oTransactionDate.ToString("yyyyMMdd") & " 23:59' "
            If IsNearMonthScripOnly = True Then
                strSql = strSql & "and bu_expirydate = '" & oTransactionDate.ToString("yyyyMMdd") & "' "
            Else
                strSql = strSql & "and bu_expirydate >= getdate()"
            End If
            strSql = strSql & "union "

            ' Option rows treat a null bu_datatype as Short and require a non-empty order id;
            ' bu_use_qty is made positive for Short rows.
            strSql = strSql & "Select "
            strSql = strSql & "(CASE WHEN bu_datatype = 'Short' THEN ABS(bu_qty) ELSE bu_qty END) bu_use_qty,"
            ' Because the WHERE clause keeps only OPTIDX and OPTSTK, this CASE always yields
            ' bu_qty unchanged here.
            strSql = strSql & "(Case When  cl_inst_name in ('FUTSTK','FUTIDX','OPTIDX','OPTSTK') Then bu_qty Else Abs(bu_qty) End)  bu_qty,"

            strSql = strSql & "cl_symbol scrip_code,bu_order_id order_id,bu_inst_name sc_code,cl_expirydate ex_date,"
            strSql = strSql & "bu_optiontype ot,bu_strikeprice sr_price,bu_disc_qty disc_qty,"
            strSql = strSql & "IsNull(bu_disc_qty,0) * bu_price total_amount,bu_entry_dt as trade_dt,cl_close rate"
            strSql = strSql & " from fnClientWiseMarketLlimit('" & BranchCode.PreventSQLInjection() & "','" & CalledFrom.PreventSQLInjection() & "') where cl_inst_name in ('OPTIDX','OPTSTK') And IsNull(bu_datatype, 'Short') = 'Short' And IsNull(bu_order_id,'') <> '' AND bu_entry_dt between '" & oTransactionDate.ToString("yyyyMMdd") & " 0:00' And '" & oTransactionDate.ToString("yyyyMMdd") & " 23:59'"
            If IsNearMonthScripOnly = True Then
                strSql = strSql & "and cl_expirydate = '" & oTransactionDate.ToString("yyyyMMdd") & "' "
            Else
                strSql = strSql & "and cl_expirydate >= getdate()"
            End If
            strSql = strSql & " union "
            strSql = strSql & "Select "

            ' Same as the option branch above but for Long rows, with a null bu_datatype treated
            ' as Long.
            strSql = strSql & "(CASE WHEN bu_datatype = 'Long' THEN ABS(bu_qty) ELSE bu_qty END) bu_use_qty,"
            strSql = strSql & "(Case When  cl_inst_name in ('FUTSTK','FUTIDX','OPTIDX','OPTSTK') Then bu_qty Else Abs(bu_qty) End)  bu_qty,"
            strSql = strSql & "cl_symbol scrip_code,bu_order_id order_id,bu_inst_name sc_code,cl_expirydate ex_date,"
            strSql = strSql & "bu_optiontype ot,bu_strikeprice sr_price,bu_disc_qty disc_qty,"
            strSql = strSql & "IsNull(bu_disc_qty,0) * bu_price total_amount,bu_entry_dt as trade_dt,cl_close rate"
            strSql = strSql & " from fnClientWiseMarketLlimit('" & BranchCode.PreventSQLInjection() & "','" & CalledFrom.PreventSQLInjection() & "') where cl_inst_name in ('OPTIDX','OPTSTK') And IsNull(bu_datatype, 'Long') = 'Long' And IsNull(bu_order_id,'') <> '' AND bu_entry_dt between '" & oTransactionDate.ToString("yyyyMMdd") & " 0:00' And '" & oTransactionDate.ToString("yyyyMMdd") & " 23:59'"
            If IsNearMonthScripOnly = True Then
                strSql = strSql & "and cl_expirydate = '" & oTransactionDate.ToString("yyyyMMdd") & "' "
            Else
                strSql = strSql & "and cl_expirydate >= getdate()"
            End If
            strSql = strSql & " union "
            strSql = strSql & "Select "

            ' All index and stock futures and options of the day, with no datatype or order-id
            ' filter; rows identical to those of earlier branches are merged by the UNION.
            strSql = strSql & "(CASE WHEN bu_datatype = 'Long' THEN ABS(bu_qty) ELSE bu_qty END) bu_use_qty,"
            strSql = strSql & "(Case When  cl_inst_name in ('FUTSTK','FUTIDX','OPTIDX','OPTSTK') Then bu_qty Else Abs(bu_qty) End)  bu_qty,"

            strSql = strSql & "cl_symbol scrip_code,bu_order_id order_id,bu_inst_name sc_code,cl_expirydate ex_date,"
            strSql = strSql & "bu_optiontype ot,bu_strikeprice sr_price,bu_disc_qty disc_qty,"
            strSql = strSql & "IsNull(bu_disc_qty,0) * bu_price total_amount,bu_entry_dt as trade_dt,cl_close rate"
            strSql = strSql & " from fnClientWiseMarketLlimit('" & BranchCode.PreventSQLInjection() & "','" & CalledFrom.PreventSQLInjection() & "') where cl_inst_name in ('FUTSTK','FUTIDX','OPTIDX','OPTSTK') AND bu_entry_dt between '" & oTransactionDate.ToString("yyyyMMdd") & " 0:00' And '" & oTransactionDate.ToString("yyyyMMdd") & " 23:59'"
            If IsNearMonthScripOnly = True Then
                strSql = strSql & "and cl_expirydate = '" & oTransactionDate.ToString("yyyyMMdd") & "' "
            Else
                strSql = strSql & "and cl_expirydate >= getdate()"
            End If

            strSql = strSql & "union "
            strSql = strSql & "Select "

            ' Rows whose bu_settelment is not '0' while cl_settelment is '0'; bu_qty is negated
            ' here, so a quantity of 5 appears as -5.
            strSql = strSql & "(CASE WHEN bu_datatype = 'Short' THEN ABS(bu_qty) ELSE bu_qty END) bu_use_qty,"
            strSql = strSql & "(Case When cl_inst_name in ('FUTSTK','FUTIDX','OPTIDX','OPTSTK') Then bu_qty  Else Abs(bu_qty) End) * -1 bu_qty,"

            strSql = strSql & "cl_symbol scrip_code,bu_order_id order_id,bu_inst_name sc_code,cl_expirydate ex_date,"
            strSql = strSql & "bu_optiontype ot,bu_strikeprice sr_price,bu_disc_qty disc_qty,"
            strSql = strSql & "IsNull(bu_disc_qty,0) * bu_price total_amount,bu_entry_dt as trade_dt,cl_close rate"
            strSql = strSql & " from fnClientWiseMarketLlimit('" & BranchCode.PreventSQLInjection() & "','" & CalledFrom.PreventSQLInjection() & "') where cl_inst_name in ('FUTSTK','FUTIDX','OPTIDX','OPTSTK') And bu_settelment <> '0' And cl_settelment = '0' AND bu_entry_dt between '" & oTransactionDate.ToString("yyyyMMdd") & " 0:00' And '" & oTransactionDate.ToString("yyyyMMdd") & " 23:59'"
            If IsNearMonthScripOnly = True Then
                strSql = strSql & "and cl_expirydate = '" & oTransactionDate.ToString("yyyyMMdd") & "' "
            Else
                ' Unlike the other branches, the non-near-month case here excludes only that
                ' literal expiry instead of comparing with getdate().
                strSql = strSql & "and cl_expirydate <> '29991231'"
            End If

            strSql = strSql & ""

            Dim ErrorMessage As String = String.Empty
            ' FillDatatable runs the combined query under the decrypted user id, the password and
            ' the login id from DataString, and is expected to report its status through
            ' ErrorMessage.
            ResponseDataTable = LDRakshakServer.FillDatatable(Me, strSql, LocalUserId, LocalPassword, strLoginId, ErrorMessage)
            ' Success is recognised only by a leading "OK"; an empty ErrorMessage also fails this
            ' test and returns Nothing.
            If Mid(ErrorMessage, 1, 2) <> "OK" Then
                ClientWiseMarketLlimitErrorMessage = ErrorMessage
                Return Nothing
            End If

            ClientWiseMarketLlimitErrorMessage = "OK"
            Return ResponseDataTable
        Catch ex As Exception
            Dim StTrace As StackTrace = New StackTrace(ex, True)
            ' The last frame of the exception's trace is the one in this method, so the reported
            ' line is where the failing call was made here; it is 0 when no line information is
            ' available.
            Dim StLine As Integer = StTrace.GetFrame(StTrace.FrameCount - 1).GetFileLineNumber()
            ' Placeholders are used out of order, so the text reads source, line number, a
            ' carriage return, then the message from Err.Description.
            ClientWiseMarketLlimitErrorMessage = String.Format("Error Source {0} Line No : {3} : {1}          Error Message: {2}", ex.Source, vbCr, Err.Description, StLine)
            Return Nothing
        End Try
    End Function


End Class
