''' <summary>String helpers the jobs share.</summary>
Friend NotInheritable Class clsUtil
    Private Sub New()
    End Sub

    ''' <summary>The text with the value appended.</summary>
    Friend Shared Function AppendString(ByVal Text As String, ByVal Value As String) As String
        Return Text & Value
    End Function
End Class
