Partial Public NotInheritable Class ClsMangementDashbord
    Inherits SpanCalculate
#Region " Public Varibles declaration "

#End Region

End Class
