' Saves a user report profile as a sequence of separate database statements keyed by ReportId. It
' first inserts a row built from the table's structure, holding only the report id. It then
' re-reads that row twice to store the report details and the query through parameterised updates.
' Finally it stores a data source taken from a downloaded script. Success or failure is reported
' through the return value and p_ErrorMessage.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Net.WebRequestMethods
Partial Public Class RkDataConnect

    Function UserReportProfile(ByVal p_UserName As String, ByVal p_Password As String, ByVal p_DataString As String, ByVal p_ReportId As Integer, ByVal p_ReportDetails As Byte(), ByRef p_ErrorMessage As String) As Boolean
        Try
            Dim Columns As String = String.Empty
            Dim Ds As DataSet = GetTableStructureDs("UserReportProfile", p_DataString, p_UserName, p_Password)
            Dim dt As DataTable = Ds.Tables(0)
            ' NewRow gives a detached row, so the Rows.Clear below does not remove it, and every
            ' other column stays at its default value.
            Dim DtRow As DataRow = dt.NewRow
            For i As Integer = 0 To dt.Columns.Count - 1
                Columns = FormColumnInsert(Columns, dt.Columns(i).ColumnName)
            Next

            'Clear all rows from Table.
            Ds.Tables(0).Rows.Clear()

            '------------Report Name 
            Columns = FormColumnInsert(Columns, "ReportId")
            DtRow.Item("ReportId") = p_ReportId
            dt.Rows.Add(DtRow)
            ' dt.Rows(0) is the row just added, since the clear left it as the only row.
            ExecuteSql("Insert Into UserReportProfile (" & Columns & ") Values(" & GetValueString(dt.Rows(0)) & ")", p_Password, p_UserName)

            dt = Ds.Tables(0)
            '------------Report Details
            Ds = ExecuteDataSet("SELECT * From UserReportProfile Where ReportId = " & p_ReportId, p_Password, p_UserName)
            dt = Ds.Tables(0)
            Columns = "ReportDetails"
            DtRow = dt.Rows(0)
            ' The parameter is built from the dataset, so the new value is written into its
            ' fetched row first.
            DtRow.Item("ReportDetails") = p_ReportDetails
            ExecuteSqlParam("Update UserReportProfile Set " & Columns & " = @ReportDetails WHERE ReportId = " & p_ReportId, p_UserName, p_Password, PreProcessSqlParam(Ds, "UserReportProfile", "ReportDetails"))


            '----------------Report Query
            Ds = ExecuteDataSet("SELECT * From UserReportProfile Where ReportId = " & p_ReportId, p_Password, p_UserName)
            dt = Ds.Tables(0)
            Columns = FormColumnInsert("", "ReportQuery")
            DtRow = dt.Rows(0)
            DtRow.Item("ReportQuery") = p_DataString
            ExecuteSqlParam("Update UserReportProfile Set " & Columns & " = @ReportQuery WHERE ReportId = " & p_ReportId, p_UserName, p_Password, PreProcessSqlParam(Ds, "UserReportProfile", "ReportQuery"))


            '---------------Save Export format.
            ExecuteSql("update UserReportProfile set ExportDataSource='" & Replace(ExtractDataSourceOnly(DownloadSqlScript("GetUserReportProfile", p_Password)), "'", "''") & "' where ReportId = " & p_ReportId, p_Password, p_UserName)

            p_ErrorMessage = ""
            Return True
        Catch ex As Exception
            ' An exception at any step lands here; statements that already ran are not undone.
            p_ErrorMessage = "Error Occured while saving the Report Details." & " Error :" & ex.Message
            Return False
        End Try
    End Function
End Class
