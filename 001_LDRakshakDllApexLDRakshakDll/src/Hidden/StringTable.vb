' STAND-IN. The code hides its own strings, numbers and calls behind helper classes that are not
' part of the source (the string table). Each class here only has the members its call sites use, and every
' member throws NotSupportedException: the hidden table is not part of the source. Nothing is
' decoded and no text stands in its place.

Namespace Global.Support

    Friend Module HiddenTable
        ''' <summary>The exception every stand-in throws: the hidden table is not part of the source.</summary>
        Friend Function NotInSource(member As String) As NotSupportedException
            Return New NotSupportedException("The hidden table behind Support." & member & " is not part of the source.")
        End Function
    End Module

    Friend NotInheritable Class StringTable
        Private Sub New()
        End Sub

        Public Shared Function [GetString](ParamArray args As Object()) As String
            Throw HiddenTable.NotInSource("StringTable.GetString")
        End Function

        Public Shared Function [Get](ParamArray args As Object()) As String
            Throw HiddenTable.NotInSource("StringTable.Get")
        End Function

        Public Shared Function [c3c41aec23cbec8c911f71ffa3a241027](ParamArray args As Object()) As String
            Throw HiddenTable.NotInSource("StringTable.c3c41aec23cbec8c911f71ffa3a241027")
        End Function

        Public Shared Function [GetResourceString](ParamArray args As Object()) As String
            Throw HiddenTable.NotInSource("StringTable.GetResourceString")
        End Function
    End Class

End Namespace
