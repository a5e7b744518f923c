' Opens a connection object built from login data and drives it through late-bound calls whose
' member names are read from StringTable at run time. RKDll_LD_Connect formats the connect text,
' creates the object through SharedHolder97, calls two members on it one after the other, and
' records the outcome in ConnectionError. RKDll_LD_DataTable repeats those steps, fills a
' DataTable through an adapter from MantisTrack, and makes sure the second member call also runs
' when filling fails. RKDll_LD_Disconnect keeps no reference to any connection and only returns
' True.
Option Strict Off

Imports Support

Partial Public Class RkDataConnect
#Region "Class Level Members Declaration"

    ''' <summary>
    ''' Holds the outcome of the latest RKDll_LD_Connect call: a fixed resource text on success, or
    ''' the same text returned through p_ErrorMessage on failure. RKDll_LD_DataTable never writes
    ''' it.
    ''' </summary>
    Public ConnectionError As String = String.Empty

#End Region

#Region "Public function(s)"

    ''' <summary>
    ''' This function opens a connection built from the given login data and closes it again.
    ''' </summary>
    ''' <param name="p_UserName">1st parameter string username </param>
    ''' <param name="p_Password">2nd parameter string userpassword </param>
    ''' <param name="p_DataString">3rd parameter string datastring </param>
    ''' <param name="p_ErrorMessage">4th parameter string errormessage </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RKDll_LD_Connect(ByVal p_UserName As String, ByVal p_Password As String, ByVal p_DataString As String, ByRef p_ErrorMessage As String) As Boolean
        Try
            'Pre-Condition : None.
            'Post-Condition : None.

            Dim l_LdConnectClient As String
            Dim l_Db2DataBase As Object

            ' The resource is a format template: p_DataString, p_UserName and p_Password fill
            ' placeholders {0}, {1} and {2} in that order, so the template must keep that order.
            l_LdConnectClient = String.Format(StringTable.GetResourceString(1060401), p_DataString, p_UserName, p_Password)
            ' The object is typed Object, so every later use is late-bound. With Option Strict
            ' Off, the Object results can be compared and concatenated directly.
            l_Db2DataBase = SharedHolder97.Invoke(l_LdConnectClient)

            ' A wrong member name in the string table shows up only as a runtime exception, which
            ' the Catch below turns into an error message.
            CallByName(l_Db2DataBase, StringTable.GetResourceString(1095544), CallType.Method)
            CallByName(l_Db2DataBase, StringTable.GetResourceString(1098123), CallType.Method)
            ConnectionError = StringTable.GetResourceString(679)

            ' On success p_ErrorMessage is left as the caller passed it; only ConnectionError is
            ' updated.
            Return True

        Catch exp As Exception
            'General Exception Handling'START
            If CinderWharf.Call(SharedHolder71.Call(exp)) = StringTable.GetResourceString(1254200) Then
                Dim l_Exception As Object = exp
                p_ErrorMessage = StringTable.GetResourceString(150751)
                ' Each branch reads the same property and compares it with a different constant.
                ' The first match wins and appends its fixed text after the base message from
                ' resource 150751.
                If CallByName(l_Exception, StringTable.GetResourceString(1254281), CallType.Get) = IntConstants.GetValue(60540) Then
                    p_ErrorMessage = p_ErrorMessage & StringTable.GetResourceString(1254294)
                ElseIf CallByName(l_Exception, StringTable.GetResourceString(1254281), CallType.Get) = IntConstants.GetValue(60552) Then
                    p_ErrorMessage = p_ErrorMessage & StringTable.GetResourceString(1254381)
                ElseIf CallByName(l_Exception, StringTable.GetResourceString(1254281), CallType.Get) = IntConstants.GetValue(60564) Or CallByName(l_Exception, StringTable.GetResourceString(1254440), CallType.Get) = IntConstants.GetValue(60576) Then
                    p_ErrorMessage = p_ErrorMessage & StringTable.GetResourceString(1254459)
                ElseIf CallByName(l_Exception, StringTable.GetResourceString(1254281), CallType.Get) = IntConstants.GetValue(60588) Then
                    p_ErrorMessage = p_ErrorMessage & StringTable.GetResourceString(1254562)
                ElseIf CallByName(l_Exception, StringTable.GetResourceString(1254281), CallType.Get) = IntConstants.GetValue(60600) Then
                    p_ErrorMessage = p_ErrorMessage & StringTable.GetResourceString(1254613)
                ElseIf CallByName(l_Exception, StringTable.GetResourceString(1254281), CallType.Get) = IntConstants.GetValue(60612) Then
                    p_ErrorMessage = p_ErrorMessage & StringTable.GetResourceString(1254702)
                ElseIf CallByName(l_Exception, StringTable.GetResourceString(1254281), CallType.Get) = IntConstants.GetValue(60624) Then
                    p_ErrorMessage = p_ErrorMessage & StringTable.GetResourceString(1254763)
                ElseIf CallByName(l_Exception, StringTable.GetResourceString(1254281), CallType.Get) = IntConstants.GetValue(60636) Then
                    p_ErrorMessage = p_ErrorMessage & StringTable.GetResourceString(1254893)
                ElseIf CallByName(l_Exception, StringTable.GetResourceString(1254281), CallType.Get) = IntConstants.GetValue(60648) Then
                    p_ErrorMessage = p_ErrorMessage & StringTable.GetResourceString(1254966)
                ElseIf CallByName(l_Exception, StringTable.GetResourceString(1254281), CallType.Get) = IntConstants.GetValue(60660) Then
                    p_ErrorMessage = p_ErrorMessage & StringTable.GetResourceString(1255067)
                ElseIf CallByName(l_Exception, StringTable.GetResourceString(1254281), CallType.Get) = IntConstants.GetValue(60672) Then
                    p_ErrorMessage = p_ErrorMessage & StringTable.GetResourceString(1255134)
                ElseIf CallByName(l_Exception, StringTable.GetResourceString(1254281), CallType.Get) = IntConstants.GetValue(60684) Then
                    ' This branch and the Else both append the property named by resource 1255213,
                    ' so the matched constant and any unmatched code produce the same text.
                    p_ErrorMessage = p_ErrorMessage & CallByName(l_Exception, StringTable.GetResourceString(1255213), CallType.Get)
                Else
                    p_ErrorMessage = p_ErrorMessage & CallByName(l_Exception, StringTable.GetResourceString(1255213), CallType.Get)
                End If
            Else
                ' The generic message formats three values: text from HatchMeter for the
                ' exception, a fixed resource, and a value from ReelCounter over the result of
                ' Singleton02.
                p_ErrorMessage = String.Format(StringTable.GetResourceString(1255228), HatchMeter.Call(exp), StringTable.GetResourceString(34818), ReelCounter.Call(Singleton02.Invoke()))
            End If
            'General Exception Handling'END

            ConnectionError = p_ErrorMessage

            Return False
        End Try

    End Function

    ''' <summary>
    ''' This function reports the connection as closed.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RKDll_LD_Disconnect() As Boolean

        'Pre-Condition : None.
        'Post-Condition : None.

        Return True

    End Function


    ''' <summary>
    ''' This function provides DataTable of the specified SQL Query .
    ''' </summary>
    ''' <param name="p_SQL"> 1st parameter string SQL </param>
    ''' <param name="p_UserName"> 2nd parameter string using user name for connection </param>
    ''' <param name="p_Password"> 3rd parameter string password for connection </param>
    ''' <param name="p_DataString">4th parameter string database name</param>
    ''' <param name="p_ErrorMessage">5th parameter string</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RKDll_LD_DataTable(ByVal p_SQL As String, ByVal p_UserName As String, ByVal p_Password As String, ByVal p_DataString As String, ByRef p_ErrorMessage As String) As DataTable
        ' Any failure returns Nothing, not an empty table, so callers must check for Nothing
        ' before reading Rows.
        Try

            'Pre-Condition : None.
            'Post-Condition : Data must be avalaible

            Dim l_DataTable As DataTable
            Dim l_LdConnectClient As String
            Dim l_Db2DataBase As Object
            Dim l_DataAdapter As Object

            l_DataTable = New DataTable
            l_LdConnectClient = String.Format(StringTable.GetResourceString(1060401), p_DataString, p_UserName, p_Password)
            l_Db2DataBase = SharedHolder97.Invoke(l_LdConnectClient)
            CallByName(l_Db2DataBase, StringTable.GetResourceString(1095544), CallType.Method)
            ' The inner Try ensures the second member call still runs when creating the adapter or
            ' filling fails. Throw then passes the original exception to the outer Catch, which
            ' builds the message.
            Try
                ' p_SQL is passed to MantisTrack unchanged, together with the connection object.
                l_DataAdapter = MantisTrack.Invoke(p_SQL, l_Db2DataBase)
                l_DataTable = New DataTable
                ' The adapter member is invoked with the table as its argument and fills it in
                ' place, so l_DataTable becomes the result.
                CallByName(l_DataAdapter, StringTable.GetResourceString(488640), CallType.Method, l_DataTable)
            Catch
                CallByName(l_Db2DataBase, StringTable.GetResourceString(1098123), CallType.Method)
                Throw
            End Try

            ' On success p_ErrorMessage holds a resource prefix followed by the row count, for
            ' example the prefix plus "3" for three rows. A query with zero rows still returns a
            ' table.
            p_ErrorMessage = StringTable.GetResourceString(1255311) & l_DataTable.Rows.Count.ToString()
            ' On success the second member call runs here rather than in the inner Catch, so each
            ' path makes it once.
            CallByName(l_Db2DataBase, StringTable.GetResourceString(1098123), CallType.Method)

            Return l_DataTable

        Catch exp As Exception
            'General Exception Handling'START
            p_ErrorMessage = String.Format(StringTable.GetResourceString(1255228), HatchMeter.Call(exp), StringTable.GetResourceString(34818), ReelCounter.Call(Singleton02.Invoke()))

            ' Unlike RKDll_LD_Connect, this handler does not classify the exception and leaves
            ' ConnectionError untouched.
            Return Nothing
        End Try
    End Function

#End Region
End Class
