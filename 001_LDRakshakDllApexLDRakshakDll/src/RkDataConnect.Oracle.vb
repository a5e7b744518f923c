Imports System.Data.OleDb

Partial Public Class RkDataConnect

#Region "Connections the save and layout functions use"

    ''' <summary>
    ''' An Oracle connection for the given connection string, made through AP_Oracle (which loads
    ''' Oracle.DataAccess by name). The connection is not opened here.
    ''' </summary>
    Private Shared Function GetOracleConnection(ByVal ConnectionString As String) As Object
        Return AP_Oracle.OraConnection(ConnectionString)
    End Function

    Private Shared Function CreateOracleConnection(ByVal ConnectionString As String) As Object
        Return AP_Oracle.OraConnection(ConnectionString)
    End Function

    ''' <summary>
    ''' The connection SaveMarginShortfallCapital works on. Its login is checked when the caller
    ''' opens it.
    ''' </summary>
    Private Shared Function AuthenticateUserCapital(ByVal ConnectionString As String) As Object
        Return AP_Oracle.OraConnection(ConnectionString)
    End Function

    ''' <summary>The OracleDbType enum type, for Enum.Parse of the parameter types by name.</summary>
    Private Shared Function GetOracleDbType() As Object
        Return AP_Oracle.OraDbType()
    End Function

    Private Shared Function GetDbTypeEnum() As Object
        Return AP_Oracle.OraDbType()
    End Function

    Private Shared ReadOnly Property OracleDbTypeEnum As Object
        Get
            Return AP_Oracle.OraDbType()
        End Get
    End Property

    ''' <summary>
    ''' Runs an update on the layout store over the same OleDb (SQLOLEDB) connection that
    ''' RKDLL_LD_SaveLayOut uses for its insert, and returns the error text ("" on success).
    ''' With p_Throw set, a failure is thrown to the caller instead.
    ''' </summary>
    Private Function UpdateRecords(ByVal p_SQL As String, ByVal p_Throw As Boolean, ByVal p_UserName As String, ByVal p_Password As String, ByVal p_DataString As String, ByVal p_Parameters As ArrayList) As String
        Try
            Using l_Conn As New OleDbConnection(String.Format("Provider=SQLOLEDB;User ID={0};Password={1};Data Source={2}", p_UserName, p_Password, p_DataString))
                l_Conn.Open()
                Using l_Cmd As OleDbCommand = l_Conn.CreateCommand()
                    l_Cmd.CommandText = p_SQL
                    If p_Parameters IsNot Nothing Then
                        For Each l_Value As Object In p_Parameters
                            l_Cmd.Parameters.AddWithValue("?", l_Value)
                        Next
                    End If
                    l_Cmd.ExecuteNonQuery()
                End Using
            End Using
            Return String.Empty
        Catch ex As Exception
            If p_Throw Then Throw
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Reads a query over the layout store's OleDb connection. On failure it returns an empty
    ''' table and puts the reason in p_ErrorMessage.
    ''' </summary>
    Private Function RunSelectQuery(ByVal p_SQL As String, ByVal p_UserName As String, ByVal p_Password As String, ByVal p_DataString As String, ByRef p_ErrorMessage As String) As DataTable
        Dim l_Table As New DataTable
        Try
            Using l_Adapter As New OleDbDataAdapter(p_SQL, String.Format("Provider=SQLOLEDB;User ID={0};Password={1};Data Source={2}", p_UserName, p_Password, p_DataString))
                l_Adapter.Fill(l_Table)
            End Using
            p_ErrorMessage = String.Empty
        Catch ex As Exception
            p_ErrorMessage = ex.Message
        End Try
        Return l_Table
    End Function

    ''' <summary>
    ''' The FTP address of the uploaded file: the host (with ftp:// put in front when it has no
    ''' scheme) and the remote file name.
    ''' </summary>
    Private Shared Function ComposeFTPUploadFilePath(ByVal ftpAddress As String, ByVal remoteFileName As String) As String
        Dim address As String = ftpAddress.TrimEnd("/"c)
        If address.IndexOf("://", StringComparison.Ordinal) < 0 Then address = "ftp://" & address
        Return address & "/" & remoteFileName.TrimStart("/"c)
    End Function

    ''' <summary>RKDLL_LD_LocalConnect type 0: the procedure runs through RKDll_LD_ExecProcedure.</summary>
    Private Shared Function RKDLL_SQL_LocalConnect(ByVal owner As RkDataConnect, ByVal p_SPName As String, ByVal p_Parameter As ArrayList, ByVal p_UserName As String, ByVal p_Password As String, ByVal p_DataString As String, ByVal p_CalledFrom As Long, ByVal p_SourceFile As String, ByVal p_DestinationPath As String, ByVal p_ChDllPath As String) As Object
        Return owner.RKDll_LD_ExecProcedure(p_SPName, p_Parameter, p_UserName, p_Password, p_DataString, p_CalledFrom, p_SourceFile, p_DestinationPath, p_ChDllPath)
    End Function

    ''' <summary>
    ''' RKDLL_LD_LocalConnect type 1: runs the stored procedure on Oracle and returns True, or
    ''' False with the reason in p_ErrorMessage.
    ''' </summary>
    Private Shared Function RKDLL_ORA_LocalConnect(ByVal owner As RkDataConnect, ByVal p_SPName As String, ByVal p_UserName As String, ByVal p_Password As String, ByVal p_DataString As String, ByRef p_ErrorMessage As String) As Object
        Dim l_Conn As Object = Nothing
        Try
            l_Conn = GetOracleConnection(String.Format("Data Source={0};User Id={1};Password={2};", p_DataString, p_UserName, p_Password))
            l_Conn.Open()
            Dim l_Cmd As Object = l_Conn.CreateCommand()
            l_Cmd.CommandText = p_SPName
            l_Cmd.CommandType = CommandType.StoredProcedure
            l_Cmd.ExecuteNonQuery()
            l_Conn.Close()
            p_ErrorMessage = String.Empty
            Return True
        Catch ex As Exception
            p_ErrorMessage = ex.Message
            If l_Conn IsNot Nothing Then l_Conn.Close()
            Return False
        End Try
    End Function

#End Region

End Class
