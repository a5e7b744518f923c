' Runs one SQL statement or procedure through a connection built from the caller's credentials and
' returns a transaction response string instead of rows. The connection XML is built, parsed into
' a document and wrapped as a connection object. That object then performs two execute calls, a
' transform of the return value and a disconnect, in that order. Any exception is logged and
' turned into a failure response.
#Region "Imports"

Imports System.Xml
Imports Microsoft.VisualBasic

#End Region

Partial Public Class RkDataConnect

#Region "Execute Procedure - LD - Without Result Set"

    ''' <summary>
    ''' Calling a procedure.  With Parame list.
    ''' </summary>
    ''' <param name="p_SQL">Procedure with out any parameters.</param>
    ''' <param name="p_Type">0 = XML, 1 = Delimited Array.</param>
    ''' <param name="p_UserName">UserName</param>
    ''' <param name="p_Password">Password</param>
    ''' <param name="p_DataString">DataString</param>
    ''' <param name="p_ParamList">Instance of ArrayList</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RKDll_LD_Execute(ByVal p_SQL As String, _
                                     ByVal p_Type As Integer, _
                                     ByVal p_UserName As String, _
                                     ByVal p_Password As String, _
                                     ByVal p_DataString As String, _
                                     Optional ByVal p_ParamList As ArrayList = Nothing _
                                    ) As String
        Try


            Dim vResult As String = String.Empty


            ' Credentials and the data string are merged into the connection XML first, because
            ' every later step reads the document built from it.
            Dim vConnect As String = RkFunct_DB_Credentials(RKConstants.RKGetFieldDataExceptionConnectionXML, p_DataString, p_UserName, p_Password)

            Dim vConnectDom = LD_xDoc(vConnect)

            Dim lConn = LD_xlDoc(vConnectDom)

            lConn.LD_Execute_Exception(Nothing, RKConstants.RKConnectionDBProviderTag, RKConstants.RkConnection2Text, RKConstants.RkSPExists)


            lConn.LD_Execute_Exception(Nothing, RKConstants.RKConnectionDBExecuteTag, RKConstants.RkConnectionSQLText, p_SQL, RKConstants.RkSpXml)


            ' The record count read from the execute tag is wrapped together with the pass flag.
            vResult = RkConstants.RKCreateTransactionResponse(lConn.LD_Transform_Exception(Nothing, RKConstants.RKConnectionDBExecuteTag, RKConstants.RkConnectionReturnValue, RKConstants.RkSPRecordCount), RKConstants.RKPass)

            lConn.LD_Disconnect(Nothing, RKConstants.RKConnectionKeepConnectTag, False)

            Return vResult


        Catch ex As Exception
            RKFunct_DL_ErrorLog(ex)
            ' The message and stack trace go into the failure response, so errors reach the caller
            ' as a returned string rather than being rethrown.
            Return RKConstants.RKCreateTransactionResponse(ex.Message, RKConstants.RKFail, ex.StackTrace)
        Finally

        End Try

    End Function

#End Region

End Class
