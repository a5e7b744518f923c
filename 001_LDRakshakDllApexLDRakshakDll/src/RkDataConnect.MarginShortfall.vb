' Saves a Margin Shortfall DataTable to the database in one command execution, using array binding
' so the whole table goes in one round trip. The user is authenticated first, and the connection
' object that comes back is opened, used to build the command, and closed again. Each row is
' turned into a value for every parameter by a per-column reader method, so all parameter arrays
' line up with the table's rows. Results go back through a Boolean return value and the ByRef
' error message.
Partial Public Class RkDataConnect

    ''' <summary>
    ''' Posts the Margin Shortfall data to the database in one batched command.
    ''' </summary>
    ''' <param name="p_UserName">Username attempting to post this data.</param>
    ''' <param name="p_Password">Username's Password needed for Authentication</param>
    ''' <param name="p_DataString">Data source used for the connection.</param>
    ''' <param name="p_DataTable">Margin Shortfall DataTable.</param>
    ''' <param name="p_ErrorMessage">Error message populated by function if any.</param>
    ''' <returns>True if operation successful else False.</returns>
    Public Function SaveMarginShortfallCapital(ByVal p_UserName As String, ByVal p_Password As String, ByVal p_DataString As String, ByVal p_DataTable As DataTable, ByRef p_ErrorMessage As String) As Boolean
        ' Declared outside the Try so the Catch block can still reach it and close the connection.
        ' It stays Nothing if authentication throws, which is why the Catch checks it before
        ' calling Close.
        Dim l_Connection As Object = Nothing
        Try
            Dim l_CommandText As String = String.Empty
            Dim l_Stage As Integer = 50199

            'Authorize the user.
            l_Connection = AuthenticateUserCapital(String.Format("", p_DataString, p_UserName, p_Password))
            ' The statement text is built up by appending fragments to one string. It is then
            ' executed once for the whole table, so it must be written for array-bound input
            ' parameters rather than for a single row.
            l_CommandText = ""
            l_CommandText = l_CommandText + ""
            l_CommandText = l_CommandText + ""
            l_CommandText = l_CommandText + ""
            l_CommandText = l_CommandText + ""
            l_CommandText = l_CommandText + ""
            l_CommandText = l_CommandText + ""
            l_CommandText = l_CommandText + ""
            l_CommandText = l_CommandText + ""
            l_CommandText = l_CommandText + ""
            l_CommandText = l_CommandText + ""

            ' The connection is opened only after authentication and text building have succeeded,
            ' so a failure in those steps never leaves an open connection behind.
            l_Connection.Open()
            ' The connection and command are typed as Object, so these members are late bound and
            ' resolved at run time. A missing member or a wrong value type shows up as an
            ' exception caught below, not as a compile error.
            Dim l_Command As Object = l_Connection.CreateCommand()
            l_Command.CommandText = l_CommandText
            ' Binding by name matches each parameter to its placeholder by name rather than by
            ' position. Array binding makes the single execution run once per array element.
            l_Command.CommandType = CommandType.Text
            l_Command.BindByName = True
            ' Every parameter array below must hold exactly this many elements. For example, a
            ' table of 3 rows gives ArrayBindCount 3, and element 0 of every array comes from row
            ' 0, element 1 from row 1, and so on.
            l_Command.ArrayBindCount = p_DataTable.Rows.Count

            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Date)(AddressOf ReadDateTimeField)).ToArray(), ParameterDirection.Input)
            ' Each parameter's database type is taken by parsing a member name against the enum
            ' type returned by GetDbTypeEnum, so it is chosen at run time. Its value is an array
            ' built by running one reader method over every row in table order. This keeps each
            ' array the same length as the row count and in step with the other arrays.
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, String)(AddressOf ReadStringField)).ToArray(), ParameterDirection.Input)
            ' The decimal readers each give one Decimal per row. A reader that throws on a row
            ' stops the whole save before anything is executed.
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf ReadDecimalFieldOne)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf ReadDecimalFieldTwo)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf ReadDecimalFieldThree)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf ReadDecimalFieldFour)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf ReadDecimalFieldFive)).ToArray(), ParameterDirection.Input)
            ' The remaining decimal columns follow the same pattern. Adding, removing or
            ' reordering a column means changing both the reader method and the statement text,
            ' and the parameter count must still match the statement's placeholders.
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField01)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField02)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField03)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField04)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField05)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField06)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField07)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField08)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField09)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField10)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField11)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField12)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField13)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField14)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField15)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField16)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField17)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField18)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField19)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField20)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField21)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField22)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField23)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField24)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField25)).ToArray(), ParameterDirection.Input)
            l_Command.Parameters.Add("", [Enum].Parse(CType(GetDbTypeEnum(), Type), ""), p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField26)).ToArray(), ParameterDirection.Input)

            'Insert the rows into the table.
            Dim l_Count As Integer = l_Command.ExecuteNonQuery()
            ' The value returned by ExecuteNonQuery is only written to the console. It is not
            ' checked, so a run that affects no rows still counts as a success.
            Console.WriteLine(CStr(l_Count))
            ' Close is called directly here, not in a Finally block, so the success path and the
            ' Catch block each close the connection themselves.
            l_Connection.Close()

        Catch ex As Exception
            ' ex.ToString() puts the exception type, message and stack trace into the returned
            ' message, wrapped in angle brackets after the fixed prefix.
            p_ErrorMessage = "Failed to save Margin Shortfall <" & ex.ToString() & ">"
            ' The connection is closed only if authentication returned one. This covers failures
            ' both before and after it was opened.
            If l_Connection IsNot Nothing Then l_Connection.Close()
            Return False
        End Try

        ' The ByRef message is cleared on success, so a caller reusing a variable from an earlier
        ' failed call does not see an old error.
        p_ErrorMessage = ""
        Return True
    End Function

End Class
