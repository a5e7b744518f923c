''' <summary>The column layout of the branch SPAN comparison table.</summary>
Friend NotInheritable Class UserDefineFunctions
    Private Sub New()
    End Sub

    ''' <summary>Its columns (their names are emptied in the source) are not in the source.</summary>
    Friend Shared Function TableStructure() As DataTable
        Throw ApexClass.LogicNotInSource("UserDefineFunctions.TableStructure")
    End Function
End Class
