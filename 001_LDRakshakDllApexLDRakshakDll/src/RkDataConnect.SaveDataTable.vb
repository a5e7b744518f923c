' Saves the rows of a DataTable through a single call to an Oracle stored procedure, binding every
' listed column as an array so that all rows go to the server in one array-bound execution inside
' one transaction. The connection, transaction and command are handled late bound as Object, and
' the parameter type enum is resolved at run time by name. The outcome is reported twice: as the
' Boolean return value and as ErrorMessage, which is set to "Success" or to "Error : " followed by
' the exception message.
Partial Public Class RkDataConnect


#Region "Save Data Table"

    ''' <summary>
    ''' Saves the Data Table in the Database through the given stored procedure
    ''' </summary>
    ''' <param name="UserName">The user name.</param>
    ''' <param name="Password">The password.</param>
    ''' <param name="DataString">The data string.</param>
    ''' <param name="Table">The Table to be saved</param>
    ''' <param name="SQL">Stored procedure name</param>
    ''' <param name="ErrorMessage">The error message.</param>
    ''' <param name="ParaName">Parameters to be passed to the SP depending on the UI. Ex. EmployeeName</param>
    ''' <returns>Gets Error Message if there is failure</returns>
    Public Function RKDLL_LD_SaveDataTable(ByVal UserName As String, ByVal Password As String, ByVal DataString As String, ByVal SQL As String, ByVal Table As DataTable, ByRef ErrorMessage As String, ByVal ParamArray ParaName As String()) As Boolean
        ' Starts as Nothing so the outer Catch can tell whether a connection was created and needs
        ' closing.
        Dim TmpCon As Object = Nothing
        Try
            ' Batches above 400 rows are refused before any connection is opened, with the reason
            ' in ErrorMessage.
            If Table.Rows.Count > 400 Then
                ErrorMessage = "Error : more than 400 rows in one batch"
                Return False
            Else
                ' The three arguments are placed into the connection string exactly as given.
                TmpCon = GetOracleConnection(String.Format("Data Source={0};User Id={1};Password={2};", DataString, UserName, Password))
                TmpCon.Open()
                Dim TmpTrans As Object = TmpCon.BeginTransaction
                Dim TmpCmd As Object = TmpCon.CreateCommand
                TmpCmd.CommandText = SQL
                TmpCmd.CommandType = CommandType.StoredProcedure
                TmpCmd.Transaction = TmpTrans
                ' Parameters are matched to the procedure by the names in ParaName, not by the
                ' order they are added.
                TmpCmd.BindByName = True
                ' With ArrayBindCount set to the row count, each bound array holds one value per
                ' row; for example, 3 rows give 3-element arrays and one server round trip.
                TmpCmd.ArrayBindCount = Table.Rows.Count
                Dim i As Integer = 0
                Dim Value As String = String.Empty
                ' Names pair with columns by position: the i-th name binds the i-th column. More
                ' names than columns throws, and the outer Catch handles it.
                For Each PN As String In ParaName
                    ' A column whose type is not listed gets no parameter, but i still advances,
                    ' so the columns after it stay aligned with their names.
                    Select Case Table.Columns(i).DataType.Name 'check the datatype and bind the column values as an array
                        Case "Boolean"
                            ' Boolean columns are bound under the Int32 type.
                            TmpCmd.Parameters.Add(PN, [Enum].Parse(CType(GetOracleDbType(), Type), "Int32"), (From dr As DataRow In Table Select dr.Field(Of Boolean)(i)).ToArray, ParameterDirection.Input)
                        Case "Int16"
                            TmpCmd.Parameters.Add(PN, [Enum].Parse(CType(GetOracleDbType(), Type), "Int16"), (From dr As DataRow In Table Select dr.Field(Of Short)(i)).ToArray, ParameterDirection.Input)
                        Case "Int32"
                            TmpCmd.Parameters.Add(PN, [Enum].Parse(CType(GetOracleDbType(), Type), "Int32"), (From dr As DataRow In Table Select dr.Field(Of Int32)(i)).ToArray, ParameterDirection.Input)
                        Case "Int64"
                            TmpCmd.Parameters.Add(PN, [Enum].Parse(CType(GetOracleDbType(), Type), "Int64"), (From dr As DataRow In Table Select dr.Field(Of Int64)(i)).ToArray, ParameterDirection.Input)
                        Case "Single"
                            TmpCmd.Parameters.Add(PN, [Enum].Parse(CType(GetOracleDbType(), Type), "Single"), (From dr As DataRow In Table Select dr.Field(Of Single)(i)).ToArray, ParameterDirection.Input)
                        Case "DateTime"
                            TmpCmd.Parameters.Add(PN, [Enum].Parse(CType(GetOracleDbType(), Type), "Date"), (From dr As DataRow In Table Select dr.Field(Of DateTime)(i)).ToArray, ParameterDirection.Input)
                        Case "String"
                            ' Values are trimmed; a null cell makes ToString throw, so the outer
                            ' Catch reports it.
                            TmpCmd.Parameters.Add(PN, [Enum].Parse(CType(GetOracleDbType(), Type), "Varchar2"), (From dr As DataRow In Table Select dr.Field(Of String)(i).ToString.Trim).ToArray, ParameterDirection.Input)
                        Case "Byte[]"
                            TmpCmd.Parameters.Add(PN, [Enum].Parse(CType(GetOracleDbType(), Type), "Blob"), (From dr As DataRow In Table Select dr.Field(Of Byte())(i)).ToArray, ParameterDirection.Input)
                        Case "Decimal"
                            ' Decimal and Double use the .NET type name itself as the enum member
                            ' name.
                            TmpCmd.Parameters.Add(PN, [Enum].Parse(CType(GetOracleDbType(), Type), Table.Columns(i).DataType.Name), (From dr As DataRow In Table Select dr.Field(Of Decimal)(i)).ToArray, ParameterDirection.Input)
                        Case "Double"
                            TmpCmd.Parameters.Add(PN, [Enum].Parse(CType(GetOracleDbType(), Type), Table.Columns(i).DataType.Name), (From dr As DataRow In Table Select dr.Field(Of Double)(i)).ToArray, ParameterDirection.Input)
                    End Select
                    i = i + 1
                Next

                Try
                    ' One execution processes every row of the array binding; the count is only
                    ' written to the console.
                    Dim RowsAffected As Integer = CInt(TmpCmd.ExecuteNonQuery())
                    TmpTrans.Commit()
                    Console.WriteLine(CStr(RowsAffected))
                Catch ex As Exception
                    ' Rolling back before closing means a failed batch leaves none of its rows
                    ' saved.
                    TmpTrans.Rollback()
                    TmpCon.Close()
                    ErrorMessage = "Error : " & ex.Message
                    Return False
                End Try
                TmpCon.Close()
                ErrorMessage = "Success"
                Return True

            End If
        Catch ex As Exception
            ' Covers failures while opening, binding or parsing types, before any commit.
            If TmpCon IsNot Nothing Then TmpCon.Close()
            ErrorMessage = "Error : " & ex.Message
            Return False
        End Try
    End Function
#End Region

End Class
