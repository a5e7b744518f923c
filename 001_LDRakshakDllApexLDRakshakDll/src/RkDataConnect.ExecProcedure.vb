' Runs a named stored procedure inside a transaction on a SQL Server connection built from the
' caller's data source and credentials, after first staging any input files. When source files are
' given, a settings query decides between FTP downloads through DownloadFtpFile and plain local
' copies. Each parameter arrives as a delimited string that is split into a name, a kind and a
' value, and the positions of output parameters are recorded so their values can be read back
' after execution. The p_CalledFrom mode then decides whether to commit or roll back and how
' output values are joined into the returned string.
Imports System.Data.SqlClient

Partial Public Class RkDataConnect

#Region "Execute Procedure through with proper connection String"
    ''' <summary>
    ''' Returns output values, a status value or an error text as a string; once the transaction has
    ''' started, failures are reported through the return value rather than thrown.
    ''' </summary>
    Public Function RKDll_LD_ExecProcedure( _
            ByVal p_SPName As String, ByVal p_Parameter As ArrayList, _
            ByVal p_UserName As String, ByVal p_Password As String, _
            ByVal p_DataString As String, ByVal p_CalledFrom As Long, _
            Optional ByVal p_SourceFile As String = "", Optional ByVal p_DestinationPath As String = "", _
            Optional ByVal p_ChDllPath As String = "") As String

        Dim PassiveMode As Boolean
        Dim ErrLineNo As Integer
        Dim OutIndex() As Integer
        Dim ConString As String
        ' The connection string is formatted from the data source, user name and password
        ' arguments.
        ConString = String.Format("", p_DataString, p_UserName, p_Password)
        Dim Conn As Object = New SqlConnection(ConString)
        Conn.Open()
        Dim Cmd As Object = Conn.CreateCommand
        Dim Trans As Object
        Dim StrSQL, ErrorMsg, FtpPassword, FtpHost, FtpUser As String
        Dim FtpPort As Integer
        Dim Dt As DataTable
        Dim Adapter As Object
        Dim FileEntry As String
        Dim FileNo As Integer
        Dim ParamInfo() As String
        Dim ParamNo As Long
        Dim OutValues As String
        Dim OutNo As Integer
        Dim IsClosed As Boolean
        Dim OutList As String

        Try
        ' File staging happens only when p_SourceFile has non-blank text after trimming, so an
        ' empty or all-space argument goes straight to the procedure call.
        If String.IsNullOrEmpty(Trim(p_SourceFile)) = False Then
            FtpHost = String.Empty
            FtpUser = String.Empty
            FtpPassword = String.Empty
            ErrorMsg = String.Empty
            StrSQL = ""
            Dt = New DataTable
            ' Only the first row of the settings query is read; when it returns no rows the code
            ' falls through to the local copy loop further down.
            Adapter = New SqlDataAdapter(StrSQL, CType(Conn, SqlConnection))
            Adapter.Fill(Dt)

            If Dt.Rows.Count > 0 Then
                FtpHost = Trim(CStr(Dt.Rows(0)("")))
                FtpPort = CInt(Dt.Rows(0)(""))
                FtpUser = Trim(CStr(Dt.Rows(0)("")))
                FtpPassword = Trim(CStr(Dt.Rows(0)("")))

                ' A column of the first settings row switches on passive mode and triggers a
                ' second query whose first row, if any, replaces the FTP host.
                If Dt.Rows(0)("") = "" Then
                    PassiveMode = True
                    StrSQL = ""
                    Dt.Dispose()
                    Dt = Nothing
                    Dt = New DataTable
                    Adapter = New SqlDataAdapter(StrSQL, CType(Conn, SqlConnection))
                    Adapter.Fill(Dt)
                    If Dt.Rows.Count > 0 Then FtpHost = CStr(Dt.Rows(0)(""))

                    'Download every source file
                    For Each FileEntry In p_SourceFile.Split(","c)
                        ' Each comma-separated entry is cut at the first occurrence of a
                        ' separator, giving the two leading arguments; the first download that
                        ' fails closes the connection and returns ErrorMsg as it stands after that
                        ' call.
                        If DownloadFtpFile(FileEntry.Substring(0, FileEntry.IndexOf("")), _
                                           FileEntry.Substring(FileEntry.IndexOf("") + 1), _
                                           FtpHost, FtpPort, FtpUser, FtpPassword, PassiveMode, _
                                           ErrorMsg, p_ChDllPath) = False Then
                            Conn.Close()
                            Return "" & ErrorMsg
                        End If
                    Next
                Else
                    ' PassiveMode is still False here, and a blank host means no FTP server is
                    ' configured, so the files are copied locally instead.
                    If String.IsNullOrEmpty(FtpHost) Then
                        For FileNo = 0 To p_SourceFile.Split(","c).Length - 1
                            ' Sources and destinations are paired by position and existing files
                            ' are overwritten; for "a,b" and "x,y", a goes to x and b to y, and a
                            ' shorter destination list makes GetValue throw.
                            IO.File.Copy(CStr(p_SourceFile.Split(","c).GetValue(FileNo)), _
                                         CStr(p_DestinationPath.Split(","c).GetValue(FileNo)), True)
                        Next
                    Else
                        For Each FileEntry In p_SourceFile.Split(","c)
                            If DownloadFtpFile(FileEntry.Substring(0, FileEntry.IndexOf("")), _
                                               FileEntry.Substring(FileEntry.IndexOf("") + 1), _
                                               FtpHost, FtpPort, FtpUser, FtpPassword, PassiveMode, _
                                               ErrorMsg, p_ChDllPath) = False Then
                                Conn.Close()
                                Return "" & ErrorMsg
                            End If
                        Next
                    End If
                End If
            Else
                For FileNo = 0 To p_SourceFile.Split(","c).Length - 1
                    IO.File.Copy(CStr(p_SourceFile.Split(","c).GetValue(FileNo)), _
                                 CStr(p_DestinationPath.Split(","c).GetValue(FileNo)), True)
                Next
            End If
        End If
        Catch
            ' Any staging failure closes the connection and rethrows, so no transaction is ever
            ' started for it.
            Conn.Close()
            Throw
        End Try

        ' Files staged above are not covered by this transaction, so a later rollback leaves them
        ' in place.
        Trans = Conn.BeginTransaction

        Try
            Cmd.Connection = Conn
            Cmd.Transaction = Trans
            Cmd.CommandText = p_SPName
            Cmd.CommandType = CommandType.StoredProcedure

            For ParamNo = 0 To p_Parameter.Count - 1
                ' Index 0 holds the parameter name, index 1 its kind and index 2 its value, so
                ' every non-output entry needs at least three parts.
                ParamInfo = Split(CStr(p_Parameter(CInt(ParamNo))), "", -1, CompareMethod.Binary)

                If ParamInfo(1) = "" Then
                    If OutIndex Is Nothing Then
                        ' ReDim Preserve to the old length adds exactly one slot, because VB
                        ' bounds are inclusive; after two outputs the length is 2, and ReDim (2)
                        ' makes it 3.
                        ReDim Preserve OutIndex(0)
                    Else
                        ReDim Preserve OutIndex(OutIndex.Length)
                    End If
                    ' The stored position matches the parameter's index in Cmd.Parameters because
                    ' parameters are added in the same order as the list.
                    OutIndex(OutIndex.Length - 1) = CInt(ParamNo)

                    ' Output parameters get a size of 4000 so the procedure can return text of up
                    ' to that length.
                    Cmd.Parameters.Add(ParamInfo(0), [Enum].Parse(GetType(SqlDbType), ""), 4000).Direction = ParameterDirection.Output
                ElseIf UCase(ParamInfo(1)) = "" Then
                    Cmd.Parameters.Add(ParamInfo(0), [Enum].Parse(GetType(SqlDbType), "")).Value = ParamInfo(2)
                ElseIf UCase(ParamInfo(1)) = "" Then
                    Cmd.Parameters.Add(ParamInfo(0), [Enum].Parse(GetType(SqlDbType), "")).Value = ParamInfo(2)
                Else
                    Cmd.Parameters.Add(ParamInfo(0), [Enum].Parse(GetType(SqlDbType), "")).Value = ParamInfo(2)
                End If
            Next

            Cmd.ExecuteNonQuery()

            ' Mode 1 commits and concatenates every output value with no separator.
            If p_CalledFrom = 1 Then
                If OutIndex Is Nothing Then
                    Trans.Commit()
                    Return ""
                End If

                OutValues = String.Empty
                Trans.Commit()
                For OutNo = 0 To OutIndex.Length - 1
                    OutValues = OutValues & CStr(Cmd.Parameters.Item(OutIndex(OutNo)).Value)
                Next
                Return OutValues
            End If

            ' In mode 2 the first character of each output value decides between commit and
            ' rollback; an empty value makes Substring throw and lands in the Catch.
            If p_CalledFrom = 2 Then
                If OutIndex Is Nothing Then
                    Trans.Commit()
                    Return ""
                End If

                If OutIndex.Length = 1 Then
                    If CStr(Cmd.Parameters.Item(OutIndex(0)).Value).Substring(0, 1) = "" _
                        Or CStr(Cmd.Parameters.Item(OutIndex(0)).Value).Substring(0, 1) = "" _
                        Or CStr(Cmd.Parameters.Item(OutIndex(0)).Value).Substring(0, 1) = "" _
                        Or CStr(Cmd.Parameters.Item(OutIndex(0)).Value).Substring(0, 1) = "" Then
                        Trans.Commit()
                        Return CStr(Cmd.Parameters.Item(OutIndex(0)).Value)
                    End If

                    If CStr(Cmd.Parameters.Item(OutIndex(0)).Value).Substring(0, 1) = "" Then
                        If (CStr(Cmd.Parameters.Item(OutIndex(0)).Value).Substring(0, 1) = "") = True Then
                            Trans.Commit()
                            Return CStr(Cmd.Parameters.Item(OutIndex(0)).Value)
                        End If
                        Trans.Rollback()
                        Return CStr(Cmd.Parameters.Item(OutIndex(0)).Value)
                    End If

                    ' Any other leading character rolls back, but the value is still returned to
                    ' the caller.
                    Trans.Rollback()
                    Return CStr(Cmd.Parameters.Item(OutIndex(0)).Value)
                End If

                ' With several outputs, IsClosed makes the first output examined settle the
                ' transaction; later outputs are only appended, whatever their leading character.
                OutList = String.Empty
                IsClosed = False
                For OutNo = 0 To OutIndex.Length - 1
                    If CStr(Cmd.Parameters.Item(OutIndex(OutNo)).Value).Substring(0, 1) = "" _
                        Or CStr(Cmd.Parameters.Item(OutIndex(OutNo)).Value).Substring(0, 1) = "" _
                        Or CStr(Cmd.Parameters.Item(OutIndex(OutNo)).Value).Substring(0, 1) = "" _
                        Or CStr(Cmd.Parameters.Item(OutIndex(OutNo)).Value).Substring(0, 1) = "" Then
                        If IsClosed = False Then
                            Trans.Commit()
                            IsClosed = True
                        End If
                        OutList = OutList & CStr(Cmd.Parameters.Item(OutIndex(OutNo)).Value)
                    ElseIf CStr(Cmd.Parameters.Item(OutIndex(OutNo)).Value).Substring(0, 1) = "" Then
                        If (CStr(Cmd.Parameters.Item(OutIndex(OutNo)).Value).Substring(0, 1) = "") = True Then
                            If IsClosed = False Then
                                Trans.Commit()
                                IsClosed = True
                            End If
                            OutList = OutList & CStr(Cmd.Parameters.Item(OutIndex(OutNo)).Value)
                        Else
                            If IsClosed = False Then
                                Trans.Rollback()
                                IsClosed = True
                            End If
                            OutList = OutList & CStr(Cmd.Parameters.Item(OutIndex(OutNo)).Value)
                        End If
                    Else
                        If IsClosed = False Then
                            IsClosed = True
                            Trans.Rollback()
                        End If
                        ' Only this branch trims the value and appends a trailing separator.
                        OutList = OutList & Trim(CStr(Cmd.Parameters.Item(OutIndex(OutNo)).Value)) & ""
                    End If
                Next

                ' Drops the final character of the list, and skips this when nothing was appended.
                If Len(OutList) > 0 Then OutList = OutList.Substring(0, Len(OutList) - 1)
                Return OutList
            End If

            ' Mode 3 reads the parameter at index 0 rather than OutIndex, and compares its first
            ' character case-insensitively.
            If p_CalledFrom = 3 Then
                If UCase(CStr(Cmd.Parameters.Item(0).Value).Substring(0, 1)) = "" Then
                    Trans.Commit()
                    Return CStr(Cmd.Parameters.Item(0).Value)
                End If
                Trans.Rollback()
                Return CStr(Cmd.Parameters.Item(0).Value)
            End If

            ' Any other mode returns without committing, and the Finally block then closes the
            ' connection.
            Return ""

        Catch Ex As Exception
            ' After a commit or rollback the transaction's Connection is Nothing, so this check
            ' stops a second rollback.
            If Trans.Connection IsNot Nothing Then Trans.Rollback()
            Return String.Format("", Ex.Message, "", Err.Number, ErrLineNo)

        Finally
            ' Closing happens here for every return inside the transaction block, including those
            ' in the Catch.
            If Conn.State <> ConnectionState.Closed Then
                Conn.Close()
            End If
        End Try

    End Function

#End Region

End Class
