' STAND-IN. The code hides its own strings, numbers and calls behind helper classes that are not
' part of the source (the snapshot provider). Each class here only has the members its call sites use, and every
' member throws NotSupportedException: the hidden table is not part of the source. Nothing is
' decoded and no text stands in its place.

Namespace Global.Support

    Friend Class SnapshotProvider
        Public Sub New()
            Throw HiddenTable.NotInSource("SnapshotProvider.New")
        End Sub

        Public Property Version As Object
            Get
                Throw HiddenTable.NotInSource("SnapshotProvider.Version")
            End Get
            Set(value As Object)
                Throw HiddenTable.NotInSource("SnapshotProvider.Version")
            End Set
        End Property

        Public Property Mode As Object
            Get
                Throw HiddenTable.NotInSource("SnapshotProvider.Mode")
            End Get
            Set(value As Object)
                Throw HiddenTable.NotInSource("SnapshotProvider.Mode")
            End Set
        End Property

        Public ReadOnly Property ResultMessage As String
            Get
                Throw HiddenTable.NotInSource("SnapshotProvider.ResultMessage")
            End Get
        End Property

        Public Function GetSnapshot(ParamArray args As Object()) As DataTable
            Throw HiddenTable.NotInSource("SnapshotProvider.GetSnapshot")
        End Function
    End Class

End Namespace
