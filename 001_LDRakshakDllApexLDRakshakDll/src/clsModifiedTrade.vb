''' <summary>
''' Fetches modified trade records for one login. Failures never throw; they return an empty table
''' and set ModifiedTradeErrorMessage.
''' </summary>
Public NotInheritable Class clsModifiedTrade
    Inherits ApexClass
#Region "Variables Declaration"
    ''' <summary>
    ''' Every failure path returns an empty table, the same as a day with no records, so callers
    ''' must read this message to tell them apart.
    ''' </summary>
    Public ModifiedTradeErrorMessage As String = String.Empty
    Dim msLoginID As String = String.Empty
    Dim msPassword As String = String.Empty
    Dim msMasterBSECode As String = String.Empty
    Dim mxd_TransactionDate As DateTime
    Dim msOutPutDirectoryName As String = String.Empty
    Dim mdtBSEModifiedTrade As DataTable = New DataTable
#End Region

    Function ModifiedTrade(ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByVal TransactionDate As DateTime, ByVal Exchange As String, ByVal LocalOutPutDirectory As String, ByVal CalledFrom As String, ByVal BranchCode As String, ByVal ComputerName As String) As DataTable
        Dim sColumn As String = String.Empty
        Try
            msLoginID = LoginId
            msPassword = Password
            Dim strArr1() As String = DataString.Split(Chr(Asc("~")))
            ' Asc("~") is 126, so DataString must split into at least 127 parts. Otherwise the
            ' index throws and the catch below returns an empty table.
            Me.msMasterBSECode = Decrypt(strArr1(Asc("~")))
            Me.mxd_TransactionDate = TransactionDate
            msOutPutDirectoryName = LocalOutPutDirectory
            ' The login is checked before any request is built, so a failed login never calls the
            ' data service.
            If Not TryImportRecords(msLoginID, msPassword, DataString, msOutPutDirectoryName, CalledFrom, BranchCode, ComputerName) Then
                ModifiedTradeErrorMessage = DBConMsg
                Return New DataTable
            End If
            ' The request is built by appending fields in a fixed order, so reordering these lines
            ' changes the request sent.
            sColumn = ""
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Action_Flag_H)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Auth_Status_H)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Tran_Id_H)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Tran_Id_Type_H)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.IDTAG)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.IDREF)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Id_Ref_Type)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Dp_Id)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Dpc_Id)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Client_Id)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Nse_Mem_Id)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Clientbo_Id)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Secb_Id)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Ref_Id)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Dis_Qty)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Con_Fir_Ref1)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Scheme_Id)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Pmt_Mode)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Pmt_Bankcode)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Pmt_Drawnon)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Pmt_Date)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Pmt_Refno)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Tran_Id_D)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Cm_Id_Branch)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Sys_Id)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Prg_Dt)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Prg_Id)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Oth_1)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Oth_2)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Oth_3)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Oth_4)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Oth_5)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Oth_6)
            sColumn = String.Concat(sColumn, MasterBseModifiedTradeColunm.Filler)
            sColumn = String.Concat(sColumn, "")
            sColumn = String.Concat(sColumn, "")
            sColumn = String.Concat(sColumn, "")
            sColumn = String.Concat(sColumn, "")
            sColumn = String.Concat(sColumn, "", String.Format("{0:" & Util.GetDateFormatString & "}", mxd_TransactionDate), "")
            sColumn = String.Concat(sColumn, ServerAddress)
            ' Client id and exchange are appended only when non-blank; blank values leave their
            ' part out entirely.
            If Trim(ClientId) <> "" Then sColumn = String.Concat(sColumn, Replace(ClientId, "", ""))
            If Trim(Exchange) <> "" Then sColumn = String.Concat(sColumn, "", Trim(Exchange), "")
            sColumn = String.Concat(sColumn, Replace(AccessToken, "", ""))
            Dim sFileName As String = String.Empty

            Me.mdtBSEModifiedTrade = ModifiedTradeData(Me, sColumn, msLoginID, msPassword, Me.msMasterBSECode, sFileName)
            ' A non-empty sFileName after the call marks a failure. Its text from the second
            ' character on becomes the message.
            If Mid(sFileName, 1, 1) <> "" Then
                ModifiedTradeErrorMessage = String.Concat("", Mid(sFileName, 2))
                Return New DataTable
            End If

            ' The message is an instance field, so it is cleared on success to drop text left by
            ' an earlier failed call.
            ModifiedTradeErrorMessage = ""
            Return Me.mdtBSEModifiedTrade
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace(ex, True)
            ' The last frame of an exception's trace is this method, so the line points at the
            ' statement here. It is 0 when no symbol file is present.
            Dim iLineNo As Integer = st.GetFrame(st.FrameCount - 1).GetFileLineNumber()
            ModifiedTradeErrorMessage = "" & ex.Message & "" & System.Reflection.MethodBase.GetCurrentMethod().Name & "" & CStr(iLineNo)
            Return New DataTable
        End Try
    End Function
End Class
