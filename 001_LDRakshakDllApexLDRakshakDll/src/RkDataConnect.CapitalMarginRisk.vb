' Saves one batch of capital margin risk rows from a DataTable to an Oracle database through a
' package stored procedure, reporting failure as a False return plus a message rather than an
' exception. It checks the batch size, opens a connection, runs a preparatory package call, and
' then sends every row in a single array-bound call. Each column becomes one array parameter, and
' all arrays follow the table's row order, so element i of every array describes the same row. The
' command and connection are held as Object and called late-bound, so members such as BindByName
' and ArrayBindCount are resolved only at run time.
Partial Public Class RkDataConnect

    ''' <summary>
    '''     Method For Saving Capital Margin Risk Data
    ''' </summary>
    ''' <param name="p_UserName"></param>
    ''' <param name="p_Password"></param>
    ''' <param name="p_DataString"></param>
    ''' <param name="p_DataTable"></param>
    ''' <param name="p_ErrorMessage"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveCapitalMarginRisk(ByVal p_UserName As String, ByVal p_Password As String, ByVal p_DataString As String,
                                          ByVal p_DataTable As DataTable,
                                          ByRef p_ErrorMessage As String) As Boolean
        Dim v_ProcedureName As String
        Dim v_RowsAffected As Integer
        ' Declared as Object so the provider's command and connection members bind late. They stay
        ' Nothing until assigned, which the Finally block depends on.
        Dim v_cmd As Object
        Dim v_Connection As Object
        Try
            ' A batch over the limit returns False with the reason in p_ErrorMessage. An empty
            ' table passes this check.
            If p_DataTable.Rows.Count > Constants._Macro_MaxRiskDPLimit_1200 Then
                p_ErrorMessage = "Error while saving capital margin risk : more than " & Constants._Macro_MaxRiskDPLimit_1200 & " rows in one batch"
                Return False
            End If

            v_ProcedureName = String.Empty
            ' The connection string is built from the three text arguments, with p_DataString used
            ' as the data source.
            v_Connection = CreateOracleConnection(String.Format("Data Source={0};User Id={1};Password={2};", p_DataString, p_UserName, p_Password))

            v_Connection.Open()

            'Name of the package procedure that inserts the risk rows
            v_ProcedureName = "CAPP_OPRT_CAPITALMARGIN_RISK"
            ' The three appends produce the package-qualified name
            ' CAPP_OPRT_CAPITALMARGIN_RISK.INSERTRWANDSET_CPRSK.
            v_ProcedureName = v_ProcedureName & "."
            v_ProcedureName = v_ProcedureName & "INSERTRWANDSET"
            v_ProcedureName = v_ProcedureName & "_CPRSK"

            'Creating command object for execution of package
            v_cmd = v_Connection.CreateCommand()

            ' An anonymous PL/SQL block calls the package's oprg_capitalmargin_risk_sr with no
            ' arguments. It runs on the same connection before the insert and does so whatever the
            ' row count.
            v_cmd.CommandText = "BEGIN CAPP_OPRT_CAPITALMARGIN_RISK.oprg_capitalmargin_risk_sr; END;"
            v_cmd.CommandType = CommandType.Text
            v_cmd.ExecuteNonQuery()

            ' The same command object is reused, so its text and type must be switched from the
            ' anonymous block to the stored procedure before parameters are added.
            v_cmd.CommandText = v_ProcedureName
            v_cmd.CommandType = CommandType.StoredProcedure
            ' Parameters match the procedure's arguments by name rather than by the order of the
            ' Add calls.
            v_cmd.BindByName = True
            ' With array binding, every parameter value must be an array of exactly this length,
            ' and the procedure runs once per element in one round trip. For example, 3 rows give
            ' 3-element arrays and three executions.
            v_cmd.ArrayBindCount = p_DataTable.Rows.Count

            'Each parameter carries one column of the data table as an array
            v_cmd.Parameters.Add("p_risk_date", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Date"), p_DataTable.AsEnumerable().Select(AddressOf GetDateField02).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_hierarchy", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Varchar2"), p_DataTable.AsEnumerable().Select(AddressOf GetStringField05).ToArray(), ParameterDirection.Input)
            ' Amount parameters 01 to 22 take their values from GetDecimalField38 to
            ' GetDecimalField59 in step: 01 from 38, 02 from 39, and so on up to 22 from 59.
            v_cmd.Parameters.Add("p_amount_01", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField38).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_02", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField39).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_03", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField40).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_04", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField41).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_05", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField42).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_06", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField43).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_07", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField44).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_08", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField45).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_09", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField46).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_10", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField47).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_11", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField48).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_12", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField49).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_13", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField50).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_14", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField51).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_15", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField52).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_16", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField53).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_17", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField54).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_18", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField55).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_19", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField56).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_20", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField57).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_21", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField58).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_22", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf GetDecimalField59).ToArray(), ParameterDirection.Input)
            ' Amount parameters 23 to 27 switch to ReadDecimalColumn1 to ReadDecimalColumn5, in
            ' the same order.
            v_cmd.Parameters.Add("p_amount_23", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf ReadDecimalColumn1).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_24", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf ReadDecimalColumn2).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_25", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf ReadDecimalColumn3).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_26", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf ReadDecimalColumn4).ToArray(), ParameterDirection.Input)
            v_cmd.Parameters.Add("p_amount_27", [Enum].Parse(CType(OracleDbTypeEnum, Type), "Decimal"), p_DataTable.AsEnumerable().Select(AddressOf ReadDecimalColumn5).ToArray(), ParameterDirection.Input)

            ' The late-bound result is converted with CInt and only written to debug output, so it
            ' does not change the return value.
            v_RowsAffected = CInt(v_cmd.ExecuteNonQuery())
            Debug.WriteLine(CStr(v_RowsAffected))

            v_Connection.Close()

            ' On success the message is cleared, so callers can test either the return value or an
            ' empty message.
            p_ErrorMessage = String.Empty
            Return True
        Catch ex As Exception
            ' Any failure after the size check, including open, the preparatory block, binding or
            ' the insert, is reported here with the provider's message appended.
            p_ErrorMessage = "Error while saving capital margin risk : " & ex.Message
            Return False
        Finally
            ' The Nothing checks cover failures that happen before either object is created. For
            ' example, if creating the connection throws, v_cmd is still Nothing.
            If v_cmd IsNot Nothing Then v_cmd.Dispose()
            If v_Connection IsNot Nothing Then v_Connection.Dispose()
        End Try
    End Function
End Class
