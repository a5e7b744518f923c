' Saves a batch of capital MTM risk rows to Oracle in one round trip by array binding.
' SaveCapitalMTMRisk opens a connection from the caller's data source and credentials and runs
' Sp_MTMRisk_Capital_Prn_Bulk with no parameters. It then binds sixteen columns, each as a whole
' array, to SP_MTMRISK_CAPITAL_INSERT and executes it once. The connection and command are held as
' Object, and parameter types come from Enum.Parse on the type GetOracleDbType returns, so every
' provider member is resolved at run time. Outcomes are reported through the Boolean result and
' p_ErrorMessage, since the whole body runs inside one Try.
Imports System.Runtime.InteropServices

Partial Public Class RkDataConnect

#Region "Save Capital MTM Risk Data"
    ''' <summary>
    ''' Returns True with p_ErrorMessage emptied when both procedure calls complete, otherwise False
    ''' with the exception text after a fixed prefix. A Nothing p_DataTable also yields False,
    ''' because reading its row count throws inside the Try.
    ''' </summary>
    Public Function SaveCapitalMTMRisk(ByVal p_UserName As String, ByVal p_Password As String, _
                               ByVal p_DataString As String, ByVal p_DataTable As DataTable, _
                               ByRef p_ErrorMessage As String) As Boolean
        ' Declared before the Try so the Catch block can tell whether a connection was created and
        ' dispose it.
        Dim objConnection As Object = Nothing
        Try

            ' Batches over 4000 rows return False before any connection is opened, with
            ' the reason in p_ErrorMessage.
            If p_DataTable.Rows.Count > 4000 Then
                p_ErrorMessage = "Error while Saving in Capital MTM Risk more than 4000 rows in one batch"
                Return False
            End If

            Dim ProcedureName As String = String.Empty
            ' The connection string is built positionally, so data source X, user U and password P
            ' give "Data Source=X;User Id=U;Password=P;".
            objConnection = GetOracleConnection(String.Format("Data Source={0};User Id={1};Password={2};", _
                                                              p_DataString, p_UserName, p_Password))

            objConnection.Open()

            ProcedureName = "SP_MTMRISK_CAPITAL_INSERT"

            Dim objCommand As Object
            objCommand = objConnection.CreateCommand()

            ' The bulk procedure runs first, on the same connection and command, before any
            ' parameters are bound; its rows affected count is not kept.
            objCommand.CommandText = "Sp_MTMRisk_Capital_Prn_Bulk"
            objCommand.CommandType = CommandType.StoredProcedure
            objCommand.ExecuteNonQuery()

            objCommand.CommandText = ProcedureName
            objCommand.CommandType = CommandType.StoredProcedure
            ' With BindByName the provider matches parameters by name, not by the order they are
            ' added.
            objCommand.BindByName = True
            ' Every parameter value is an array of this many elements, so the single
            ' ExecuteNonQuery below runs the insert once per row. All arrays are projected from
            ' the same table in row order, so element i of each parameter belongs to row i.
            objCommand.ArrayBindCount = p_DataTable.Rows.Count

            ' Each type is looked up by name in the enum GetOracleDbType returns, and each array
            ' comes from a per-row extractor; TrdDate is the only Date array.
            objCommand.Parameters.Add("@TrdDate", [Enum].Parse(CType(GetOracleDbType(), Type), "Date"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Date)(AddressOf GetDateField01)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@CmCode", [Enum].Parse(CType(GetOracleDbType(), Type), "Varchar2"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, String)(AddressOf GetStringField01)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@PrnType", [Enum].Parse(CType(GetOracleDbType(), Type), "Varchar2"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, String)(AddressOf GetStringField02)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@PrnNo", [Enum].Parse(CType(GetOracleDbType(), Type), "Varchar2"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, String)(AddressOf GetStringField03)).ToArray(), _
                ParameterDirection.Input)

            ' PrnDate is bound as Varchar2, so its extractor yields text, unlike TrdDate.
            objCommand.Parameters.Add("@PrnDate", [Enum].Parse(CType(GetOracleDbType(), Type), "Varchar2"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, String)(AddressOf GetStringField04)).ToArray(), _
                ParameterDirection.Input)

            ' The remaining eleven parameters are Decimal arrays taken by GetDecimalField27
            ' through GetDecimalField37 in order.
            objCommand.Parameters.Add("@PrnQty", [Enum].Parse(CType(GetOracleDbType(), Type), "Decimal"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField27)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@CreditAmt", [Enum].Parse(CType(GetOracleDbType(), Type), "Decimal"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField28)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@DebitAmt", [Enum].Parse(CType(GetOracleDbType(), Type), "Decimal"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField29)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@TradingLimit", [Enum].Parse(CType(GetOracleDbType(), Type), "Decimal"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField30)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@OpenPosition", [Enum].Parse(CType(GetOracleDbType(), Type), "Decimal"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField31)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@MtMDiff", [Enum].Parse(CType(GetOracleDbType(), Type), "Decimal"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField32)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@BrkValue", [Enum].Parse(CType(GetOracleDbType(), Type), "Decimal"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField33)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@Amount1", [Enum].Parse(CType(GetOracleDbType(), Type), "Decimal"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField34)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@Amount2", [Enum].Parse(CType(GetOracleDbType(), Type), "Decimal"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField35)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@Amount3", [Enum].Parse(CType(GetOracleDbType(), Type), "Decimal"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField36)).ToArray(), _
                ParameterDirection.Input)

            objCommand.Parameters.Add("@Amount4", [Enum].Parse(CType(GetOracleDbType(), Type), "Decimal"), _
                p_DataTable.AsEnumerable().Select(New Func(Of DataRow, Decimal)(AddressOf GetDecimalField37)).ToArray(), _
                ParameterDirection.Input)

            Dim Ret As Integer

            ' Ret holds the rows affected count the provider reports and is only written to the
            ' console.
            Ret = objCommand.ExecuteNonQuery()
            Console.WriteLine(CStr(Ret))

            objConnection.Close()

            ' Emptied only on this path, so an empty message goes with a True result.
            p_ErrorMessage = String.Empty

            Return True

        Catch ex As Exception

            ' The prefix matches the 4000-row message, so callers see the same leading text for
            ' every failure.
            p_ErrorMessage = "Error while Saving in Capital MTM Risk " & ex.Message

            If objConnection IsNot Nothing Then
                Try
                    ' Dispose has its own Try so an error while cleaning up cannot replace the
                    ' original message or stop the False return.
                    objConnection.Dispose()
                Catch
                End Try
            End If

            Return False

        End Try
    End Function
#End Region
End Class
