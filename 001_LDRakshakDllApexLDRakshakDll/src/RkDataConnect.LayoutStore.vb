' Saves or retires a user's report layout in the LD_RAKSHAK_REPORT_LAYOUT table. When p_Delete is
' set, it marks the user's named layout inactive and returns. Otherwise it reads the layout file
' into bytes and uses RunSelectQuery to look for a row with the same report, login and layout
' name. It then uses UpdateRecords to retire that row and, for a default save, to clear the user's
' other defaults. Last, it inserts the bytes over its own OLE DB connection, built from the same
' login, password and data source, and deletes the file.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Data.Odbc

Partial Public Class RkDataConnect
#Region "Layout Store"
    Public Function RKDLL_LD_SaveLayOut(ByVal p_UserName As String, ByVal p_Password As String, ByVal p_DataString As String, ByVal p_ReportId As Integer, ByVal p_XMLFileName As String, ByVal p_LayoutName As String, ByVal p_FilePath As String, ByVal p_IsDefault As Boolean, ByVal p_Delete As Boolean, ByRef p_ErrorMessage As String) As Boolean
        Dim l_SQLStr As String
        Dim l_ErrorStr As String
        Dim l_dtMaxLayout As DataTable = New DataTable
        Dim l_UpdateErrorStr As String
        Dim l_ConnStr As String
        Dim l_Conn As Object
        Dim l_Cmd As Object


        ' Deletion is soft: the row keeps its data with ACTIVE_STATUS set to 0, and no file is
        ' read or removed in this branch.
        If p_Delete = True Then
            l_SQLStr = ""
            l_SQLStr = l_SQLStr & "UPDATE LD_RAKSHAK_REPORT_LAYOUT SET ACTIVE_STATUS=0 "
            l_SQLStr = l_SQLStr & "WHERE REPORT_ID=" & p_ReportId
            ' Doubling quotes turns O'Brien into O''Brien inside the SQL literal.
            l_SQLStr = l_SQLStr & " and LOGIN_NAME='" & Replace(Trim(p_UserName), "'", "''")
            l_SQLStr = l_SQLStr & "' and LAYOUT_NAME='" & Replace(Trim(Trim(p_LayoutName)), "'", "''") & "'"

            l_UpdateErrorStr = UpdateRecords(l_SQLStr, True, p_UserName, p_Password, p_DataString, Nothing)

            p_ErrorMessage = String.Empty
            Return True
        Else

            ' The path is plain concatenation, so p_FilePath must already end with a separator:
            ' "C:\Temp\" and "a.xml" give "C:\Temp\a.xml".
            Dim l_Stream As New System.IO.FileStream(p_FilePath & p_XMLFileName, FileMode.Open, FileAccess.Read)

            ' A VB array bound is the upper index, so a 500-byte file gives l_Buffer(499), which
            ' is 500 elements; an empty file gives l_Buffer(-1), an empty array.
            Dim l_Buffer(CInt(l_Stream.Length - 1)) As Byte
            l_Stream.Read(l_Buffer, 0, l_Stream.Length)
            l_Stream.Close()
            l_SQLStr = ""
            l_SQLStr = l_SQLStr & "SELECT * FROM LD_RAKSHAK_REPORT_LAYOUT "
            l_SQLStr = l_SQLStr & "WHERE REPORT_ID=" & p_ReportId
            l_SQLStr = l_SQLStr & " and LOGIN_NAME='" & Replace(Trim(p_UserName), "'", "''")
            l_SQLStr = l_SQLStr & "' and LAYOUT_NAME='" & Replace(Trim(Trim(p_LayoutName)), "'", "''") & "'"
            l_ErrorStr = String.Empty
            l_dtMaxLayout = RunSelectQuery(l_SQLStr, p_UserName, p_Password, p_DataString, l_ErrorStr)

            ' Any error text from the lookup stops the save before any update or insert runs, and
            ' the file stays on disk.
            If Mid(l_ErrorStr, 1, 1) <> "" Then
                Return False
            Else
                ' A same-name layout is deactivated, not overwritten, so the insert below
                ' becomes the active copy. Default flags on the user's other layouts are
                ' cleared whenever the new layout is saved as default.
                If l_dtMaxLayout.Rows.Count > 0 Then
                    l_SQLStr = ""
                    l_SQLStr = l_SQLStr & "UPDATE LD_RAKSHAK_REPORT_LAYOUT SET ACTIVE_STATUS=0 "
                    l_SQLStr = l_SQLStr & "WHERE REPORT_ID=" & p_ReportId
                    l_SQLStr = l_SQLStr & " and LOGIN_NAME='" & Replace(Trim(p_UserName), "'", "''")
                    l_SQLStr = l_SQLStr & "' and LAYOUT_NAME='" & Replace(Trim(Trim(p_LayoutName)), "'", "''") & "'"
                    l_UpdateErrorStr = UpdateRecords(l_SQLStr, True, p_UserName, p_Password, p_DataString, Nothing)
                End If
                ' This clears IS_DEFAULT on every layout name for this report and login, so the
                ' insert below is left as the only default.
                If p_IsDefault = True Then
                    l_SQLStr = ""
                    l_SQLStr = l_SQLStr & "UPDATE LD_RAKSHAK_REPORT_LAYOUT SET IS_DEFAULT=0 "
                    l_SQLStr = l_SQLStr & "WHERE REPORT_ID=" & p_ReportId
                    l_SQLStr = l_SQLStr & " and LOGIN_NAME='" & Replace(Trim(p_UserName), "'", "''") & "'"
                    l_UpdateErrorStr = UpdateRecords(l_SQLStr, True, p_UserName, p_Password, p_DataString, Nothing)
                End If
                l_SQLStr = ""
                l_SQLStr = l_SQLStr & "INSERT INTO LD_RAKSHAK_REPORT_LAYOUT "
                l_SQLStr = l_SQLStr & "(REPORT_ID,LOGIN_NAME,LAYOUT_NAME,LAYOUT_DATA,ACTIVE_STATUS,IS_DEFAULT) "
                ' OLE DB binds ? markers by position and ignores parameter names, so the Add calls
                ' below must follow the column list order.
                l_SQLStr = l_SQLStr & "VALUES(?,?,?,?,1,"
                If p_IsDefault = True Then
                    l_SQLStr = l_SQLStr & "1)"
                Else
                    l_SQLStr = l_SQLStr & "0)"
                End If
                l_ConnStr = String.Format("Provider=SQLOLEDB;User ID={0};Password={1};Data Source={2}", p_UserName, p_Password, p_DataString)
                l_Conn = New OleDbConnection(l_ConnStr)
                Try
                    l_Conn.Open()
                    l_Cmd = l_Conn.CreateCommand()
                    l_Cmd.CommandText = l_SQLStr
                    ' Enum.Parse by name yields the OleDbType member, here OleDbType.Integer.
                    l_Cmd.Parameters.Add("@REPORT_ID", [Enum].Parse(GetType(OleDbType), "Integer")).Value = p_ReportId
                    l_Cmd.Parameters.Add("@LOGIN_NAME", [Enum].Parse(GetType(OleDbType), "VarChar")).Value = p_UserName
                    l_Cmd.Parameters.Add("@LAYOUT_NAME", [Enum].Parse(GetType(OleDbType), "VarChar")).Value = Trim(Trim(p_LayoutName))
                    ' The raw file bytes are stored unchanged as VarBinary.
                    l_Cmd.Parameters.Add("@LAYOUT_DATA", [Enum].Parse(GetType(OleDbType), "VarBinary")).Value = l_Buffer
                    l_Cmd.ExecuteNonQuery()
                Finally
                    ' Finally closes the connection even if the insert throws; the exception still
                    ' propagates, so Kill below is skipped and the file remains.
                    l_Conn.Close()
                    l_Conn.Dispose()
                End Try

                ' The file is removed only after the insert has completed.
                Kill(p_FilePath & p_XMLFileName)
                p_ErrorMessage = String.Empty
                Return True
            End If
        End If
    End Function

#End Region

End Class
