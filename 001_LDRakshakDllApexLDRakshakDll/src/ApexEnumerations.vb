Namespace Global.LDRakshakDll.Apex

    ''' <summary>Enumerations the jobs compare against (only the members they use).</summary>
    Public NotInheritable Class ApexEnumerations
        Private Sub New()
        End Sub

        ''' <summary>The kind of login GetSystemInformation reports.</summary>
        Public Enum EnumLoginType
            ExceptionClient
        End Enum
    End Class

End Namespace

''' <summary>The table a job returns when it fails: none.</summary>
Friend NotInheritable Class Global_Renamed
    Private Sub New()
    End Sub

    Friend Shared ReadOnly Property NullTable As DataTable
        Get
            Return Nothing
        End Get
    End Property
End Class

Friend Module FileNames
    ''' <summary>ClsClientPureRiskNonTrade's output file for a resource name and the worker's message; not in the source.</summary>
    Friend Function GetFileName(ByVal ResourceName As String, ByVal Message As String) As String
        Throw ApexClass.LogicNotInSource("GetFileName")
    End Function
End Module
