''' <summary>
''' The library's log. AccessLog.Write records how much a job exported for a web-service caller;
''' the lines go to the trace listeners under the job's name.
''' </summary>
Friend NotInheritable Class LDLog
    Friend Shared ReadOnly AccessLog As New LDLog()

    Private Sub New()
    End Sub

    Friend Sub Write(ByVal Message As String, ByVal Category As String)
        Trace.WriteLine(Message, Category)
    End Sub
End Class
