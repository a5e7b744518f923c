''' <summary>
''' Creates Oracle data-access objects through reflection, so the Oracle.DataAccess assembly is
''' found at run time rather than referenced when compiling. Each public factory calls
''' GetAssemblyODPNet, looks up a type by its full name, and then either creates an instance or
''' returns the Type itself. Results are returned as late-bound Object, so callers work with their
''' members dynamically. No state is kept, so the assembly is located again on each call.
''' </summary>
Public Class AP_Oracle
    ''' <summary>
    ''' Tries three places in order: load by assembly name, then the DLL in a Data folder under the
    ''' application base directory, then the DLL in the base directory itself. If all three fail it
    ''' returns Nothing, and the callers' ass.GetType call then raises a NullReferenceException.
    ''' </summary>
    Private Shared Function GetAssemblyODPNet() As Reflection.Assembly
        Try
            Return Reflection.Assembly.Load("Oracle.DataAccess")
        Catch ex1 As Exception
            Try
                Dim sPath As String = String.Empty
                sPath = AppDomain.CurrentDomain.BaseDirectory & "\Data\Oracle.DataAccess.dll"
                Dim ass As Reflection.Assembly = Reflection.Assembly.LoadFrom(sPath)
                Return ass
            Catch ex2 As Exception
                Try
                    Dim sPath2 As String = String.Empty
                    sPath2 = AppDomain.CurrentDomain.BaseDirectory & "\Oracle.DataAccess.dll"
                    Dim ass2 As Reflection.Assembly = Reflection.Assembly.LoadFrom(sPath2)
                    Return ass2
                Catch ex3 As Exception
                    Return Nothing
                End Try
            End Try
        End Try
    End Function

    Public Shared Function OraConnection(ConnectionString As String)
        Dim ass As Reflection.Assembly = GetAssemblyODPNet()
        Dim typeName As String = "Oracle.DataAccess.Client.OracleConnection"
        ' Passing True makes GetType throw when the type is absent instead of returning Nothing.
        Dim ob As Object = Activator.CreateInstance(ass.GetType(typeName, True))

        ' The property is set by late binding, which needs Option Strict Off.
        ob.ConnectionString = ConnectionString
        Return ob
    End Function

    Public Shared Function OraCommand()
        Dim ass As Reflection.Assembly = GetAssemblyODPNet()
        Dim ob As Object = Activator.CreateInstance(ass.GetType("Oracle.DataAccess.Client.OracleCommand", True))
        Return ob
    End Function

    Public Shared Function OraBulkCopy(ConnectionString As String)
        Dim ass As Reflection.Assembly = GetAssemblyODPNet()
        Dim typeName As String = "Oracle.DataAccess.Client.OracleBulkCopy"
        ' No throwOnError flag is passed here, so a missing type gives Nothing and CreateInstance
        ' then throws ArgumentNullException.
        Dim t As Type = ass.GetType(typeName)
        Dim p As Object() = New Object() {ConnectionString}
        Dim ob As Object = Activator.CreateInstance(t, p)
        Return ob
    End Function

    Public Shared Function OraDbType()
        Dim ass As Reflection.Assembly = GetAssemblyODPNet()
        ' Returns the enum's Type object, not an instance or a value.
        Return ass.GetType("Oracle.DataAccess.Client.OracleDbType")
    End Function

    Public Shared Function OraParameter()
        Dim ass As Reflection.Assembly = GetAssemblyODPNet()
        Dim ob As Object = Activator.CreateInstance(ass.GetType("Oracle.DataAccess.Client.OracleParameter", True))
        Return ob
    End Function

    Public Shared Function OraDataAdapter(SqlText As String, ConnectionString As String)
        Dim ass As Reflection.Assembly = GetAssemblyODPNet()
        Dim t As Type = ass.GetType("Oracle.DataAccess.Client.OracleDataAdapter", True)
        Dim p As Object() = New Object() {SqlText, ConnectionString}
        ' Binds to the constructor overload taking the select text and the connection string.
        Dim ob As Object = Activator.CreateInstance(t, p)
        Return ob
    End Function
End Class
