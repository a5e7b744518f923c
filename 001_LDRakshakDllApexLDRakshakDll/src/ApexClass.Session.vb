Partial Public MustInherit Class ApexClass
    Inherits RkDataConnect

    ''' <summary>The application name that starts the licence key text (Encrypt and Decrypt).</summary>
    Private ReadOnly Property AppName As String
        Get
            Return My.Application.Info.AssemblyName
        End Get
    End Property

End Class
