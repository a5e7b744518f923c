Imports System.Runtime.CompilerServices

''' <summary>
''' The data calls of the market-limit job. FillDatatable runs the query like the other jobs'
''' executors and reports "OK" on success, the text its caller checks for; on failure the
''' message is the reason.
''' </summary>
Friend NotInheritable Class LDRakshakServer
    Private Sub New()
    End Sub

    Friend Shared Function FillDatatable(ByVal Owner As ApexClass, ByVal Query As String, ByVal LoginId As String, ByVal Password As String, ByVal DataString As String, ByRef ErrorMessage As String) As DataTable
        Dim table As DataTable = ApexClass.ExecuteDataTable(Query, LoginId, Password, DataString, ErrorMessage)
        If ErrorMessage = String.Empty Then ErrorMessage = "OK"
        Return table
    End Function

    ''' <summary>The message the job's import step left (its ErrorMessage).</summary>
    Friend Shared Function GetLastErrorMessage(ByVal Owner As ApexClass) As String
        Return Owner.ErrorMessage
    End Function
End Class

''' <summary>Text the jobs splice into SQL between single quotes.</summary>
Friend Module SqlText
    ''' <summary>The text with each single quote doubled, so it stays one SQL string literal.</summary>
    <Extension()>
    Friend Function PreventSQLInjection(ByVal Value As String) As String
        If Value Is Nothing Then Return String.Empty
        Return Value.Replace("'", "''")
    End Function
End Module

''' <summary>Text helpers of the pure-debit job.</summary>
Friend Module TextExtensions
    ''' <summary>The part at Index (0-based) of the text split at Separator.</summary>
    <Extension()>
    Friend Function xSplit(ByVal Text As String, ByVal Separator As String, ByVal Index As Integer) As String
        Return Text.Split(New String() {Separator}, StringSplitOptions.None)(Index)
    End Function

    ''' <summary>The text read as a Boolean ("True", "False", or a number).</summary>
    <Extension()>
    Friend Function ToBoolean(ByVal Text As String) As Boolean
        Return CBool(Text)
    End Function

    ''' <summary>The exception's message for the job's error text.</summary>
    <Extension()>
    Friend Function xMessage(ByVal ex As Exception, ByVal Owner As ApexClass) As String
        Return ex.Message
    End Function
End Module
