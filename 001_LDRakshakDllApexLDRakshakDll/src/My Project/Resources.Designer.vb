' The project's resources as the code reads them (My.Resources.Name). The lookups go through the
' project's own resource manager (Support.LocalizedStrings); the resource file itself is not part of
' the source, so a lookup fails there.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Friend ReadOnly Property [BCECExclusion]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("BCECExclusion", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [GetOutstandingNRMLSQLStockgroup]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("GetOutstandingNRMLSQLStockgroup", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [GetOutstandingNRMlSQLNewStockGroup]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("GetOutstandingNRMlSQLNewStockGroup", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [GetOutstandingSQLIndexgroup]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("GetOutstandingSQLIndexgroup", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [GetOutstandingSQLNewIndexGroup]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("GetOutstandingSQLNewIndexGroup", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [GetOutstandingSQLNewStockGroup]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("GetOutstandingSQLNewStockGroup", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [GetOutstandingSQLStockgroup]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("GetOutstandingSQLStockgroup", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [GetOutstandingSQLStockgroup2]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("GetOutstandingSQLStockgroup2", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [HO]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("HO", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [OutstandingSQL]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("OutstandingSQL", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [OutstandingSQLNewIndexGroup2]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("OutstandingSQLNewIndexGroup2", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [Put]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("Put", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [SchemeBonds]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("SchemeBonds", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [ScripwiseSpanCalculate]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("ScripwiseSpanCalculate", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [ScripwiseSpanExchange]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("ScripwiseSpanExchange", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [ScripwiseSpanFom]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("ScripwiseSpanFom", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [SecWiseCriteria]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("SecWiseCriteria", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [StockCriteria]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("StockCriteria", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

        Friend ReadOnly Property [Call]() As String
            Get
                Return Global.Support.LocalizedStrings.ResourceManager.GetString("Call", Global.Support.LocalizedStrings.Culture)
            End Get
        End Property

    End Module
End Namespace
