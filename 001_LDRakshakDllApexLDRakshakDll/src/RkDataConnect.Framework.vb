Imports System.Xml

Partial Public Class RkDataConnect

    ' RKDll_LD_Execute runs a procedure through an XML connection framework: a connection
    ' document built from a credentials template (RKConstants, hidden), read into a connection
    ' object that executes, transforms and disconnects by tag. The framework's connection object
    ' and its error log are not in the source, so they throw saying so.

    Private Shared Function RkFunct_DB_Credentials(ByVal Template As String, ByVal DataString As String, ByVal UserName As String, ByVal Password As String) As String
        Throw ApexClass.LogicNotInSource("RkDataConnect.RkFunct_DB_Credentials")
    End Function

    ''' <summary>The connection text read as an XML document.</summary>
    Private Shared Function LD_xDoc(ByVal Text As String) As XmlDocument
        Dim document As New XmlDocument
        document.LoadXml(Text)
        Return document
    End Function

    Private Shared Function LD_xlDoc(ByVal Document As XmlDocument) As Object
        Throw ApexClass.LogicNotInSource("RkDataConnect.LD_xlDoc")
    End Function

    Private Shared Sub RKFunct_DL_ErrorLog(ByVal ex As Exception)
        Throw ApexClass.LogicNotInSource("RkDataConnect.RKFunct_DL_ErrorLog")
    End Sub

    ' UserReportProfile's helpers take a login but no data source, and the connection they would
    ' use is not in the source, so those that reach the database throw saying so.

    ''' <summary>The column list with the name appended ("a" then "a,b").</summary>
    Private Shared Function FormColumnInsert(ByVal Columns As String, ByVal Name As String) As String
        If Columns = "" Then Return Name
        Return Columns & "," & Name
    End Function

    Private Shared Function GetTableStructureDs(ByVal TableName As String, ByVal DataString As String, ByVal UserName As String, ByVal Password As String) As DataSet
        Throw ApexClass.LogicNotInSource("RkDataConnect.GetTableStructureDs")
    End Function

    Private Shared Function GetValueString(ByVal Row As DataRow) As String
        Throw ApexClass.LogicNotInSource("RkDataConnect.GetValueString")
    End Function

    Private Shared Sub ExecuteSql(ByVal Sql As String, ByVal Password As String, ByVal UserName As String)
        Throw ApexClass.LogicNotInSource("RkDataConnect.ExecuteSql")
    End Sub

    Private Shared Function ExecuteDataSet(ByVal Sql As String, ByVal Password As String, ByVal UserName As String) As DataSet
        Throw ApexClass.LogicNotInSource("RkDataConnect.ExecuteDataSet")
    End Function

    Private Shared Sub ExecuteSqlParam(ByVal Sql As String, ByVal UserName As String, ByVal Password As String, ByVal Parameters As Object)
        Throw ApexClass.LogicNotInSource("RkDataConnect.ExecuteSqlParam")
    End Sub

    Private Shared Function PreProcessSqlParam(ByVal Data As DataSet, ByVal TableName As String, ByVal ColumnName As String) As Object
        Throw ApexClass.LogicNotInSource("RkDataConnect.PreProcessSqlParam")
    End Function

    Private Shared Function DownloadSqlScript(ByVal ScriptName As String, ByVal Password As String) As String
        Throw ApexClass.LogicNotInSource("RkDataConnect.DownloadSqlScript")
    End Function

    Private Shared Function ExtractDataSourceOnly(ByVal Text As String) As String
        Throw ApexClass.LogicNotInSource("RkDataConnect.ExtractDataSourceOnly")
    End Function

End Class
