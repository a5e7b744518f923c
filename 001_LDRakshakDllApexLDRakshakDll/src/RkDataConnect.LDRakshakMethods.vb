' Loads a caller-supplied data string by decrypting it with the user's credentials and passing it
' to GetEnvObjects, then reads or changes tables of the returned environment. RKDll_LD_DataSet
' builds a DataSet of empty tables named from a record list, and RKDLL_LD_ChangePassword writes a
' new password into the environment. Both catch failures and report them as text built around
' Err.Number. RKDLL_LD_LocalConnect picks one of two local-connect routines by connect type.
Partial Public Class RkDataConnect

#Region "LDRakshak specific Methods"

    ''' <summary>
    ''' Returns only the table layout, with no rows. Each record is split on coRkGS: the first field
    ''' names the table, and field n adds a column named from row n of the decrypted rows. For
    ''' example, "A&lt;GS&gt;x&lt;GS&gt;y" gives table A with columns from rows 1 and 2.
    ''' </summary>
    Public Function RKDll_LD_DataSet(ByVal p_UserName As String, ByVal p_Password As String, ByVal p_DataString As String, _
                                     ByVal p_Records As System.Collections.ArrayList, ByRef p_ErrorMessage As String) As DataSet
        Dim l_Decrypted As String
        Dim l_CEnv As Object
        Dim l_i As Long
        Dim l_fldNo As Long
        Dim l_tmpDs As New DataSet
        Dim l_DataRow As Object
        Dim l_Fields() As String
        Try
            l_Decrypted = decrypt(coLic1060401, p_DataString, p_UserName, p_Password)
            l_CEnv = GetEnvObjects(l_Decrypted)
            ' Row 0 is never used as a column name, because l_fldNo starts at 1.
            l_DataRow = l_CEnv.Tables(coTable1095544).Select(Nothing, Nothing, DataViewRowState.OriginalRows)
            l_tmpDs = New DataSet
            For l_i = 0 To p_Records.Count - 1 Step 1
                l_Fields = Split(p_Records.Item(l_i), coRkGS, , CompareMethod.Binary)
                ' A duplicate table name throws and ends in the Catch block.
                l_tmpDs.Tables.Add(CStr(l_Fields(0)))
                For l_fldNo = 1 To l_Fields.Length - 1 Step 1
                    l_tmpDs.Tables.Item(CStr(l_Fields(0))).Columns.Add(CStr(l_DataRow(l_fldNo)))
                Next
            Next
            p_ErrorMessage = coEmpty
            l_CEnv.Tables(coTable1098123).Constraints.Clear()
            Return l_tmpDs
        Catch ex As Exception
            ' Err.Number of the caught exception replaces coRkArg1 in the message text.
            p_ErrorMessage = Replace(coLic1255228, coRkArg1, Err.Number, , , CompareMethod.Binary)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' The old password decrypts the data string, so a wrong one fails before any write.
    ''' </summary>
    Public Function RKDLL_LD_ChangePassword(ByVal UserId As String, ByVal OldPassword As String, ByVal NewPassword As String, ByVal DataString As String) As String
        Dim l_Decrypted As String, l_CEnv As Object
        Try
            l_Decrypted = decrypt(coLic1060401, DataString, UserId, OldPassword)
            l_CEnv = GetEnvObjects(l_Decrypted)
            ' If this table has no rows, Rows(0) throws and the error text is returned.
            l_CEnv.Tables(coTable1256176).Rows(0).Item(0) = NewPassword
            Return coEmpty
        Catch ex As Exception
            Return Replace(coLic684, coRkArg1, Err.Number, , , CompareMethod.Binary)
        End Try
    End Function

#End Region
    Public Function RKDLL_LD_LocalConnect(ByVal p_SPName As String, ByVal p_Parameter As System.Collections.ArrayList, ByVal p_UserName As String, _
                                   ByVal p_Password As String, ByVal p_DataString As String, ByVal p_CalledFrom As Long, ByVal p_ConnectType As Integer, _
                                   ByRef p_ErrorMessage As String) As Object
        ' Any other connect type returns Nothing and leaves p_ErrorMessage unchanged.
        Select Case p_ConnectType
            Case 0
                RKDLL_LD_LocalConnect = RKDLL_SQL_LocalConnect(Me, p_SPName, p_Parameter, p_UserName, p_Password, p_DataString, p_CalledFrom, "", "", "")
                p_ErrorMessage = CStr(RKDLL_LD_LocalConnect)
            Case 1
                RKDLL_LD_LocalConnect = RKDLL_ORA_LocalConnect(Me, p_SPName, p_UserName, p_Password, p_DataString, p_ErrorMessage)
            Case Else
                RKDLL_LD_LocalConnect = Nothing
        End Select
    End Function
End Class
