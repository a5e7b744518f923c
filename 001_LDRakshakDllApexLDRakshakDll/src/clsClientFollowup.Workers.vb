Partial Public NotInheritable Class clsClientFollowup
    Inherits ApexClass

    ''' <summary>What the follow-up jobs return when they fail: no table; the reason is in their message fields.</summary>
    Private ReadOnly Property UccConitaints As DataTable
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Runs a square-off query. Its message is "code~text~message": code 0 on success and 1 on
    ''' failure, the text the caller set in ClientFollowupSquqreOffErrorMessage before the call,
    ''' and the failure text.
    ''' </summary>
    Private Function GetData(ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Dim failure As String = String.Empty
        Dim table As DataTable = ExecuteDataTable(Query, LoginId, Password, DataString, failure)
        ErrorMessage = String.Join("~", If(failure = String.Empty, "0", "1"), ClientFollowupSquqreOffErrorMessage, failure)
        Return table
    End Function

    ' ClientFollowup runs the margin procedure through MTFClientDtl and reads its output with
    ' RunFollowup into _resultTable and _errorText; the procedure's output and its reading are
    ' not in the source.

    Private Sub RunFollowup(ByVal Output As String)
        Throw LogicNotInSource("clsClientFollowup.RunFollowup")
    End Sub

    ''' <summary>The failure text for a code, message, module and time; its layout is not in the source.</summary>
    Private Shared Function PrepareFailString(ByVal Code As String, ByVal Message As String, ByVal ModuleCode As String, ByVal Time As Date) As String
        Throw LogicNotInSource("clsClientFollowup.PrepareFailString")
    End Function

End Class

''' <summary>The margin procedure of the follow-up job.</summary>
Friend NotInheritable Class MTFClientDtl
    Private Sub New()
    End Sub

    Friend Shared Function MarginProcessAll(ByVal StoredProcedure As String, ByVal IgnoreFO As Boolean, ByVal IncludeTodaysCr As Boolean, ByVal IgnoreHairCut As Boolean, ByVal OnlyTraded As Boolean, ByVal OutShortPenalty As Decimal) As String
        Throw ApexClass.LogicNotInSource("MTFClientDtl.MarginProcessAll")
    End Function
End Class
