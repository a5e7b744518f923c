' STAND-IN. The code hides its own strings, numbers and calls behind helper classes that are not
' part of the source (the module helpers ModuleObject and ModuleModifier). Each class here only has the members its call sites use, and every
' member throws NotSupportedException: the hidden table is not part of the source. Nothing is
' decoded and no text stands in its place.

Namespace Global.Support

    Friend NotInheritable Class ModuleObject
        Private Sub New()
        End Sub

        Public Shared Function [ComputeHash](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("ModuleObject.ComputeHash")
        End Function

        Public Shared Function [GetDateForDB](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("ModuleObject.GetDateForDB")
        End Function

        Public Shared Function [FormatField](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("ModuleObject.FormatField")
        End Function
    End Class

    Friend NotInheritable Class ModuleModifier
        Private Sub New()
        End Sub

        Public Shared Function [ConvertToUnsafeString](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("ModuleModifier.ConvertToUnsafeString")
        End Function

        Public Shared Function [FromHex](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("ModuleModifier.FromHex")
        End Function
    End Class

End Namespace
