' STAND-IN. The code hides its own strings, numbers and calls behind helper classes that are not
' part of the source (the number table). Each class here only has the members its call sites use, and every
' member throws NotSupportedException: the hidden table is not part of the source. Nothing is
' decoded and no text stands in its place.

Namespace Global.Support

    Friend NotInheritable Class IntConstants
        Private Sub New()
        End Sub

        Public Shared Function [GetValue](ParamArray args As Object()) As Integer
            Throw HiddenTable.NotInSource("IntConstants.GetValue")
        End Function

        Public Shared Function [Value](ParamArray args As Object()) As Integer
            Throw HiddenTable.NotInSource("IntConstants.Value")
        End Function

        Public Shared Function [c2beea8683b7506330609188e68d03f42](ParamArray args As Object()) As Integer
            Throw HiddenTable.NotInSource("IntConstants.c2beea8683b7506330609188e68d03f42")
        End Function

        Public Shared Function [GetInt32](ParamArray args As Object()) As Integer
            Throw HiddenTable.NotInSource("IntConstants.GetInt32")
        End Function

        Public Shared Function [Get](ParamArray args As Object()) As Integer
            Throw HiddenTable.NotInSource("IntConstants.Get")
        End Function

        Public Shared Function [cff07279652652d0d29133059fd56ee48](ParamArray args As Object()) As Integer
            Throw HiddenTable.NotInSource("IntConstants.cff07279652652d0d29133059fd56ee48")
        End Function

        Public Shared Function [GetDouble](ParamArray args As Object()) As Double
            Throw HiddenTable.NotInSource("IntConstants.GetDouble")
        End Function
    End Class

End Namespace
