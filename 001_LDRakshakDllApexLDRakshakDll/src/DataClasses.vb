''' <summary>
''' Executors that some jobs call through a class name. Each runs the query like the shared
''' executors in ApexClass.Data.vb and reports success with the text its caller checks for.
''' </summary>
Friend NotInheritable Class SqlConnectionClass
    Private Sub New()
    End Sub

    ''' <summary>ConnectionString is GetConnectionString's result; the login and password are added to it.</summary>
    Friend Shared Function FillDataTable(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal ConnectionString As String, ByRef ErrorMessage As String) As DataTable
        Dim table As New DataTable
        Try
            Using adapter As New SqlClient.SqlDataAdapter(Query, String.Format("{0};User ID={1};Password={2}", ConnectionString, LoginId, Password))
                adapter.Fill(table)
            End Using
            ErrorMessage = String.Empty
        Catch ex As Exception
            ErrorMessage = ex.Message
        End Try
        Return table
    End Function
End Class

Friend NotInheritable Class AccessBhavcopyDetails
    Private Sub New()
    End Sub

    ''' <summary>Success is "Normal Processing!", the text TranObligationScripClientWiseZoom checks for.</summary>
    Friend Shared Function GetTranObligationScripClientWiseZoom(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Dim table As DataTable = ApexClass.ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
        If ErrorMessage = String.Empty Then ErrorMessage = "Normal Processing!"
        Return table
    End Function
End Class

Friend NotInheritable Class Parent
    Private Sub New()
    End Sub

    ''' <summary>What the job's CSV holds and where it goes is not in the source.</summary>
    Friend Shared Sub SaveInCSV(ByVal Owner As ApexClass)
        Throw New NotSupportedException("Parent.SaveInCSV: the job's CSV output is not part of the source.")
    End Sub
End Class

Namespace SQLDatabase

    Friend NotInheritable Class clsSquareOffLog
        Private Sub New()
        End Sub

        ''' <summary>The square-off statements are Oracle SQL: they run over AP_Oracle's connection on the BO entity's database.</summary>
        Friend Shared Function GetSquareOffLogData(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
            Return ApexClass.CompanyDBCON(Query, LoginId, Password, DataString, ErrorMessage)
        End Function
    End Class

End Namespace
