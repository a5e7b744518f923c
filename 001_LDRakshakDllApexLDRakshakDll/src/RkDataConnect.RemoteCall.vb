' Runs a remote data call by loading an external assembly at run time and driving an object from
' it entirely through reflection. A single instance is created and then called in a fixed order:
' an opening call, two property resets, then calls that pass the method name and call type, the
' query and result table, a call with no arguments, and finally the database name with a
' source/database string. Each call must return a value that converts to True, otherwise the chain
' stops. Success or failure comes back as a Boolean, and the error text comes back through the
' ByRef errorMessage.
Imports System.Data.SqlClient
Imports LDRakshakDll.Apex.LDRakshak.Dll.Commons
Partial Public Class RkDataConnect


    ''' <summary>
    ''' Returns True only if every reflected call in the chain succeeds. Any False result or
    ''' exception sets errorMessage and returns False.
    ''' </summary>
    Private Function TryExecuteRemoteCall(strInputSourceName As String, strInputDatabaseName As String, objMethod As String, calltype As Integer, strQuery As String, strQueryResultTable As String, ByRef errorMessage As String, ByVal assemblyPath As String) As Boolean

        Dim intDBCallType As Integer
        Dim strMethodName, DBAccessMethod, QueryResultTable As String
        Dim ReturnValue, dataConnectObject As Object
        Dim myAssembly As Reflection.Assembly
        Dim myType As Type
        Dim myMethodInfo As Reflection.MethodInfo
        Dim objParams() As [Object]

        ' These are set before the Try so the Catch block can always include them in its message,
        ' even when the failure happens early.
        strMethodName = String.Empty

        DBAccessMethod = String.Empty
        QueryResultTable = String.Empty

        Try

            'get the method type.
            strMethodName = objMethod
            intDBCallType = calltype
            DBAccessMethod = strQuery
            QueryResultTable = strQueryResultTable

            ' A ClickHouse call type is passed to the remote object as the MSSQL call type. Every
            ' other value is passed through unchanged.
            If intDBCallType = CallTypeQueryClickHouse Then
                intDBCallType = CallTypeQueryMSSQL
            End If


            ' The folder path is joined directly to the DLL name, so assemblyPath needs to end
            ' with a separator.
            Dim _realAssemblyPath = assemblyPath & DataConnectDllName
            myAssembly = Reflection.Assembly.LoadFrom(_realAssemblyPath)

            ' The class is created by name from the loaded assembly. All later calls act on this
            ' same instance.
            dataConnectObject = myAssembly.CreateInstance(DataConnectClassName)
            myType = dataConnectObject.[GetType]()
            myMethodInfo = myType.GetMethod(ExecAbstractMethodClass)

            objParams = New [Object](0) {}
            objParams(0) = MSSqlName
            ReturnValue = myMethodInfo.Invoke(dataConnectObject, objParams)

            ' Each failure check builds the message from a property read off the same instance,
            ' followed by a newline.
            If CBool(ReturnValue) = False Then
                errorMessage = String.Format("", Environment.NewLine, myType.GetProperty("").GetValue(dataConnectObject, Nothing))
                Return False
            End If

            ' These two properties are reset to 0 after the opening call succeeds and before the
            ' main calls run.
            myType.GetProperty("").SetValue(dataConnectObject, 0, Nothing)
            myType.GetProperty("").SetValue(dataConnectObject, 0, Nothing)

            myMethodInfo = Nothing
            myMethodInfo = myType.GetMethod("")

            objParams = New [Object](1) {}
            objParams(0) = strMethodName
            objParams(1) = intDBCallType
            ReturnValue = myMethodInfo.Invoke(dataConnectObject, objParams)

            If CBool(ReturnValue) = False Then
                errorMessage = String.Format("", Environment.NewLine, myType.GetProperty("").GetValue(dataConnectObject, Nothing))
                Return False
            End If

            myMethodInfo = Nothing
            myMethodInfo = myType.GetMethod("")

            objParams = New [Object](1) {}
            objParams(0) = DBAccessMethod
            objParams(1) = QueryResultTable
            ReturnValue = myMethodInfo.Invoke(dataConnectObject, objParams)

            If CBool(ReturnValue) = False Then
                errorMessage = String.Format("", Environment.NewLine, myType.GetProperty("").GetValue(dataConnectObject, Nothing))
                Return False
            End If

            myMethodInfo = Nothing
            myMethodInfo = myType.GetMethod("")

            ' This call passes an empty argument array, so the method it targets must take no
            ' parameters.
            ReturnValue = myMethodInfo.Invoke(dataConnectObject, New [Object]() {})

            If CBool(ReturnValue) = False Then
                errorMessage = String.Format("", Environment.NewLine, myType.GetProperty("").GetValue(dataConnectObject, Nothing))
                Return False
            End If

            myMethodInfo = Nothing
            myMethodInfo = myType.GetMethod("")

            objParams = New [Object](1) {}
            objParams(0) = strInputDatabaseName
            objParams(1) = String.Format("", strInputSourceName, strInputDatabaseName)
            ReturnValue = myMethodInfo.Invoke(dataConnectObject, objParams)

            If CBool(ReturnValue) = False Then
                errorMessage = String.Format("", Environment.NewLine, myType.GetProperty("").GetValue(dataConnectObject, Nothing))
                Return False
            End If

            'return the result
            Return True
        Catch ex As Exception

            ' The message combines the exception text with the method name, query, result table,
            ' call type and Erl, each on its own line.
            errorMessage = ex.Message & Environment.NewLine & strMethodName & Environment.NewLine & DBAccessMethod & Environment.NewLine & QueryResultTable & Environment.NewLine & CStr(intDBCallType) & Environment.NewLine & CStr(Erl())
            Return False

        End Try

    End Function


End Class
