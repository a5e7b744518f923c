' STAND-IN. The code hides its own strings, numbers and calls behind helper classes that are not
' part of the source (the array and table holders). Each class here only has the members its call sites use, and every
' member throws NotSupportedException: the hidden table is not part of the source. Nothing is
' decoded and no text stands in its place.

Namespace Global.Support

    Friend NotInheritable Class CharArrays
        Private Sub New()
        End Sub

        Public Shared Function [Create](ParamArray args As Object()) As Char()
            Throw HiddenTable.NotInSource("CharArrays.Create")
        End Function
    End Class

    Friend NotInheritable Class DataTableHolder
        Private Sub New()
        End Sub

        Public Shared Function [Table](ParamArray args As Object()) As DataTable
            Throw HiddenTable.NotInSource("DataTableHolder.Table")
        End Function
    End Class

    Friend NotInheritable Class DataColumnArrayHolder
        Private Sub New()
        End Sub

        Public Shared Function [Columns](ParamArray args As Object()) As DataColumn()
            Throw HiddenTable.NotInSource("DataColumnArrayHolder.Columns")
        End Function
    End Class

    Friend NotInheritable Class StringArrays
        Private Sub New()
        End Sub

        Public Shared Function [Create](ParamArray args As Object()) As String()
            Throw HiddenTable.NotInSource("StringArrays.Create")
        End Function
    End Class

    Friend NotInheritable Class ObjectArrayFactory
        Private Sub New()
        End Sub

        Public Shared Function [Create](ParamArray args As Object()) As Object()
            Throw HiddenTable.NotInSource("ObjectArrayFactory.Create")
        End Function
    End Class

    Friend NotInheritable Class FlagsSlot
        Private Sub New()
        End Sub

        Public Shared Function [CachedFlags](ParamArray args As Object()) As Object
            Throw HiddenTable.NotInSource("FlagsSlot.CachedFlags")
        End Function
    End Class

    Friend NotInheritable Class AspenSpan
        Private Sub New()
        End Sub

        Public Shared Function [GetCurrentDate](ParamArray args As Object()) As Date
            Throw HiddenTable.NotInSource("AspenSpan.GetCurrentDate")
        End Function
    End Class

    Friend NotInheritable Class StringArrayLength
        Private Sub New()
        End Sub

        Public Shared Function [GetLength](ParamArray args As Object()) As Integer
            Throw HiddenTable.NotInSource("StringArrayLength.GetLength")
        End Function
    End Class

End Namespace
