Imports System.Net

''' <summary>
''' The jobs that read from a web service post their XML request to the service address with the
''' caller's login and password and read the reply as a DataSet. They return its first table (an
''' empty one when the reply has none) and put "" (success) or the failure text in the caller's
''' message variable.
''' </summary>
Friend Module ServiceCalls

    Friend Function PostXmlForTable(ByVal Request As String, ByVal LoginId As String, ByVal Password As String, ByVal ServiceUrl As String, ByRef ErrorMessage As String) As DataTable
        Dim table As New DataTable
        Try
            Dim reply As String
            Using client As New WebClient()
                client.Credentials = New NetworkCredential(LoginId, Password)
                client.Headers(HttpRequestHeader.ContentType) = "text/xml; charset=utf-8"
                reply = client.UploadString(ServiceUrl, Request)
            End Using
            Dim data As New DataSet
            data.ReadXml(New IO.StringReader(reply))
            If data.Tables.Count > 0 Then table = data.Tables(0)
            ErrorMessage = String.Empty
        Catch ex As Exception
            ErrorMessage = "Error: " & ex.Message
        End Try
        Return table
    End Function

    ''' <summary>The limit-history request of ClsOmneSysLimitHistory.</summary>
    Friend Function GetOmniSysDetails(ByVal Owner As ApexClass, ByVal Request As String, ByVal LoginId As String, ByVal Password As String, ByVal ServiceUrl As String, ByRef ErrorMessage As String) As DataTable
        Return PostXmlForTable(Request, LoginId, Password, ServiceUrl, ErrorMessage)
    End Function

End Module

''' <summary>The SMS-log service of clsSMSDetails.</summary>
Friend NotInheritable Class clsApexMiddleware
    Private Sub New()
    End Sub

    ''' <summary>The service address for the data string's service field; the list of services is not in the source.</summary>
    Friend Shared Function GetURLString(ByVal ServiceKey As String) As String
        Throw New NotSupportedException("clsApexMiddleware.GetURLString: the list of middleware service addresses is not part of the source.")
    End Function

    ''' <summary>Its caller reads a message starting with "Erro" as failure, so success is reported with the library's "Normal Processing!".</summary>
    Friend Shared Function LoadData(ByVal Owner As ApexClass, ByVal Request As String, ByVal LoginId As String, ByVal Password As String, ByVal ServiceUrl As String, ByRef ErrorMessage As String) As DataTable
        Dim table As DataTable = PostXmlForTable(Request, LoginId, Password, ServiceUrl, ErrorMessage)
        If ErrorMessage = String.Empty Then ErrorMessage = "Normal Processing!"
        Return table
    End Function
End Class

''' <summary>The scrip-volume service of ScripVolume.</summary>
Friend NotInheritable Class XMLFunction
    Private Sub New()
    End Sub

    Friend Shared Function GetData(ByVal Owner As ApexClass, ByVal Request As String, ByVal LoginId As String, ByVal Password As String, ByVal ServiceUrl As String, ByRef ErrorMessage As String) As DataTable
        Return PostXmlForTable(Request, LoginId, Password, ServiceUrl, ErrorMessage)
    End Function
End Class
