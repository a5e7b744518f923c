' STAND-IN. Hidden strings that the code reaches by number or by scrambled constant name rather than
' through the Support helpers: the coLic/coTable constants and their decrypt/GetEnvObjects reader
' (RkDataConnect.LDRakshakMethods), the language lookups (ClientExchangeBill, TransactionRegister) and the constants
' of the Commons module (RkDataConnect.RemoteCall), and the ciphers whose keys are not in the source
' (ClsEncrDecr, LDRakshakBase.ClsSecurity and its ENC_KEY). The tables and keys behind them are not
' part of the source: every member throws NotSupportedException. Nothing is decoded and no text
' stands in their place.

Friend Module HiddenLookups

    Private Function Missing(ByVal member As String) As NotSupportedException
        Return Support.HiddenTable.NotInSource(member)
    End Function

    Friend ReadOnly Property coLic1060401 As String
        Get
            Throw Missing("coLic1060401")
        End Get
    End Property

    Friend ReadOnly Property coLic1255228 As String
        Get
            Throw Missing("coLic1255228")
        End Get
    End Property

    Friend ReadOnly Property coLic684 As String
        Get
            Throw Missing("coLic684")
        End Get
    End Property

    Friend ReadOnly Property coTable1095544 As String
        Get
            Throw Missing("coTable1095544")
        End Get
    End Property

    Friend ReadOnly Property coTable1098123 As String
        Get
            Throw Missing("coTable1098123")
        End Get
    End Property

    Friend ReadOnly Property coTable1256176 As String
        Get
            Throw Missing("coTable1256176")
        End Get
    End Property

    Friend ReadOnly Property coRkGS As String
        Get
            Throw Missing("coRkGS")
        End Get
    End Property

    Friend ReadOnly Property coRkArg1 As String
        Get
            Throw Missing("coRkArg1")
        End Get
    End Property

    Friend ReadOnly Property coEmpty As String
        Get
            Throw Missing("coEmpty")
        End Get
    End Property

    Friend Function decrypt(ByVal ParamArray args As Object()) As String
        Throw Missing("decrypt")
    End Function

    ''' <summary>The same hidden decrypt, called on the text with its key (clsPureDebit).</summary>
    <System.Runtime.CompilerServices.Extension()>
    Friend Function decrypt(ByVal Text As String, ByVal Key As String) As String
        Throw Missing("decrypt")
    End Function

    Friend Function GetEnvObjects(ByVal ParamArray args As Object()) As Object
        Throw Missing("GetEnvObjects")
    End Function

    ''' <summary>The kinds of language lookup; the lookup itself is hidden.</summary>
    Friend Enum LanguageCodeLookup
        Message
        SQLView
        Format
    End Enum

    Friend Function LanguageLookupList(ByVal kind As LanguageCodeLookup, ByVal id As Integer) As String
        Throw Missing("LanguageLookupList")
    End Function

    Friend ReadOnly Property PipeConstant As Object
        Get
            Throw Missing("PipeConstant")
        End Get
    End Property

    Friend Function GetLanguageTypeCharArray(ByVal key As Object) As Char()
        Throw Missing("GetLanguageTypeCharArray")
    End Function

    Friend Function GetErrorStringFromLanguageConstantsClass(ByVal id As Integer) As String
        Throw Missing("GetErrorStringFromLanguageConstantsClass")
    End Function

End Module

Friend NotInheritable Class ClsEncrDecr
    Private Sub New()
    End Sub

    Friend Shared Function DecryptDirect(ByVal ParamArray args As Object()) As String
        Throw Support.HiddenTable.NotInSource("ClsEncrDecr.DecryptDirect")
    End Function
End Class

Namespace LDRakshakBase

    Friend NotInheritable Class ClsSecurity
        Private Sub New()
        End Sub

        Friend Shared Function Decrypt(ByVal ParamArray args As Object()) As String
            Throw Support.HiddenTable.NotInSource("LDRakshakBase.ClsSecurity.Decrypt")
        End Function
    End Class

    Friend Module Keys
        Friend ReadOnly Property ENC_KEY As String
            Get
                Throw Support.HiddenTable.NotInSource("LDRakshakBase.ENC_KEY")
            End Get
        End Property
    End Module

End Namespace

Namespace Commons

    Friend Module Commons

        Friend ReadOnly Property CallTypeQueryClickHouse As Integer
            Get
                Throw Support.HiddenTable.NotInSource("Commons.CallTypeQueryClickHouse")
            End Get
        End Property

        Friend ReadOnly Property CallTypeQueryMSSQL As Integer
            Get
                Throw Support.HiddenTable.NotInSource("Commons.CallTypeQueryMSSQL")
            End Get
        End Property

        Friend ReadOnly Property DataConnectDllName As String
            Get
                Throw Support.HiddenTable.NotInSource("Commons.DataConnectDllName")
            End Get
        End Property

        Friend ReadOnly Property DataConnectClassName As String
            Get
                Throw Support.HiddenTable.NotInSource("Commons.DataConnectClassName")
            End Get
        End Property

        Friend ReadOnly Property ExecAbstractMethodClass As String
            Get
                Throw Support.HiddenTable.NotInSource("Commons.ExecAbstractMethodClass")
            End Get
        End Property

        Friend ReadOnly Property MSSqlName As String
            Get
                Throw Support.HiddenTable.NotInSource("Commons.MSSqlName")
            End Get
        End Property

    End Module

End Namespace
