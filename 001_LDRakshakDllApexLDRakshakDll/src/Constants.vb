''' <summary>
''' The library's own constants that its code reads as Constants.Name.
''' </summary>
Friend NotInheritable Class Constants
    Private Sub New()
    End Sub

    ''' <summary>The most rows SaveCapitalMarginRisk sends in one call.</summary>
    Public Const _Macro_MaxRiskDPLimit_1200 As Integer = 1200

    Public Const CrLf1Tab As String = vbCrLf & vbTab
    Public Const CrLf2Tab As String = vbCrLf & vbTab & vbTab
    Public Const NothingString As String = ""
End Class
