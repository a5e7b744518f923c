' Turns one ']'-delimited record into a comma-separated assignment list, runs it through a
' SqlDataAdapter and stores the resulting table in one of the class's DataTable fields, chosen by
' the record's leading code. Positional parts supply integer values, flag-gated parameters and
' that routing code. The shared members AccessToken, ClientId, ServerAddress, DatabaseName,
' UserName and CloseMarker supply the inserted fragments and the connection string. TextField29
' decides both whether one extra assignment is added and which family of fields receives the
' result. Errors are reported through TextField06 rather than thrown, and Option Strict Off lets
' the Fill call be late bound.
Option Strict Off
Imports System.Data.SqlClient

Partial Public NotInheritable Class ClsMangementDashbord
    Inherits SpanCalculate

    ''' <summary>
    ''' PrevAudit must hold at least 35 ']'-separated parts, because index 34 is read; a shorter
    ''' string raises IndexOutOfRangeException, which the Catch turns into a TextField06 message
    ''' with no table field assigned.
    ''' </summary>
    Private Sub BuildAndSendReport(ByVal PrevAudit As String)
        Dim f As String = PrevAudit
        ' Example: "R03]12]5]2]..." gives arrA(0)="R03" and the integer values 12, 5 and 2 at
        ' indexes 1 to 3; a leading ']' makes arrA(0) empty, which selects the Case "" branches
        ' below.
        Dim arrA() As String = f.Split(New Char() {"]"c})
        Dim sql As String
        Dim dt As DataTable
        Dim values As Object
        dt = New DataTable
        Try

            ' Cleared first, so after the call an empty TextField06 means success and a non-empty
            ' one holds the error text set in the Catch.
            TextField06 = ""
            sql = ""
            ' Convert.ToInt32 throws FormatException on non-numeric text, which sends control to
            ' the Catch before any query runs.
            sql = sql & String.Format("v_apexaudit_id={0},", Convert.ToInt32(arrA(1)))
            sql = sql & String.Format("v_newcons={0},", Convert.ToInt32(arrA(2)))
            sql = sql & "v_newworktype='',"
            sql = sql & String.Format("v_newband={0},", Convert.ToInt32(arrA(3)))
            sql = sql & "v_newactivitycategory='',"
            sql = sql & "v_newactivity='',"
            sql = sql & "v_newstationtype='',"
            sql = sql & "v_newstationName='',"
            sql = sql & "v_newstationid='',"
            sql = sql & "v_newfromstation='',"
            sql = sql & "v_newfromlocationtype='',"
            sql = sql & "v_newfromlocationid='',"
            sql = sql & "v_newtostation='',"
            sql = sql & "v_newtolocationtype='',"
            sql = sql & "v_newtolocationid='',"
            sql = sql & "v_newspancode='',"
            ' The shared fragments have their #KEY# and #ID# placeholders replaced with audit
            ' names here; the same fragments get job names further down.
            sql = sql & AccessToken.Replace("#KEY#", "v_audit_key,")
            sql = sql & ClientId.Replace("#ID#", "v_audit_client,")
            sql = sql & ServerAddress
            sql = sql & "v_newstatus=@v_newstatus,"

            ' The flag at index 30 adds this assignment, and the same test adds its parameter
            ' below, so both checks must change together or the text and the parameter set
            ' disagree.
            If (arrA(30).ToString = "1") Then
                sql = sql & "v_newServiceDeliveryId=@v_newServiceDeliveryId,"
            End If

            sql = sql & "v_newpatrollingtype='',"
            sql = sql & "v_newservicecategory='',"
            sql = sql & "v_newplanneddate='',"
            sql = sql & "v_newRoutineType='',"
            sql = sql & "v_newunplannedtypeid='',"
            sql = sql & "v_newbreakdowntypeid='',"
            sql = sql & "v_newemergencytestingtype='',"
            sql = sql & "v_newfpversionNo='',"
            sql = sql & "v_newdata_ftuid='',"
            sql = sql & "v_newjobno='',"
            sql = sql & "v_newworkallocation='',"
            sql = sql & "v_newjobanalyzed='',"
            sql = sql & "v_newempcode='',"
            sql = sql & "v_newdeploymentid='',"
            sql = sql & "v_newpercentagejobactivity='',"

            ' This is the same TextField29 test as the routing after Fill: when it is empty, this
            ' assignment is added and the result goes to DataTable128 to 137 or DataTable007.
            If String.IsNullOrEmpty(TextField29) Then
                sql = sql & "v_newSourceSubstation='',"
            End If

            sql = sql & AccessToken.Replace("#KEY#", "v_job_key,")
            sql = sql & ClientId.Replace("#ID#", "v_job_client,")
            sql = sql & ServerAddress
            sql = sql & "v_newfrequencytypeid=@v_newfrequencytypeid,"

            ' The flag at index 27 gates both this assignment and the parameter taken from index
            ' 28.
            If (arrA(27).ToString = "1") Then
                sql = sql & "v_newspecialtypeid=@v_newspecialtypeid,"
            End If

            sql = sql & "v_newpercentage='',"
            sql = sql & "v_newfixedamount='',"
            sql = sql & "v_newphoto1='',"
            sql = sql & "v_newphoto2='',"
            sql = sql & "v_newphoto3='',"
            sql = sql & "v_newremarks='',"
            ' Indexes 32 to 34 must parse as integers; they are the highest positions read.
            sql = sql & String.Format("v_value1={0},", Convert.ToInt32(arrA(32)))
            sql = sql & String.Format("v_value2={0},", Convert.ToInt32(arrA(33)))
            sql = sql & String.Format("v_value3={0},", Convert.ToInt32(arrA(34)))
            sql = sql & "v_vc_comments=''"

            ' The adapter opens and closes its own connection from this string during Fill.
            QueryText = String.Format("Database={0};User Id={1};{2}", DatabaseName, UserName, CloseMarker)

            Dim adapter As New SqlDataAdapter(sql, QueryText)
            ' Status and frequency come from indexes 29 and 26 as parameters rather than inline
            ' text.
            adapter.SelectCommand.Parameters.AddWithValue("@v_newstatus", arrA(29))
            If (arrA(30).ToString = "1") Then
                adapter.SelectCommand.Parameters.AddWithValue("@v_newServiceDeliveryId", arrA(31).ToString)
            End If
            adapter.SelectCommand.Parameters.AddWithValue("@v_newfrequencytypeid", arrA(26))
            If (arrA(27).ToString = "1") Then
                adapter.SelectCommand.Parameters.AddWithValue("@v_newspecialtypeid", arrA(28).ToString)
            End If
            ' Fill is called through an Object, so it binds at run time, which compiles only with
            ' Option Strict Off.
            values = adapter
            values.Fill(dt)

            If String.IsNullOrEmpty(TextField29) Then
                ' If the code matches no case, nothing is assigned and the filled table is
                ' discarded.
                Select Case arrA(0).ToString
                    Case "R01"
                        DataTable128 = dt
                    Case "R02"
                        DataTable129 = dt
                    Case "R03"
                        DataTable130 = dt
                    Case "R04"
                        DataTable131 = dt
                    Case "R05"
                        DataTable132 = dt
                    Case "R06"
                        DataTable133 = dt
                    Case "R07"
                        DataTable134 = dt
                    Case "R08"
                        DataTable135 = dt
                    Case "R09"
                        DataTable136 = dt
                    Case "R10"
                        DataTable137 = dt
                    Case ""
                        DataTable007 = dt
                End Select
            Else
                ' When TextField29 is set, R01 to R06 go to DataTable108 to 113, R07 goes to
                ' DataTable117, and R08 to R10 go to DataTable114 to 116.
                Select Case arrA(0).ToString
                    Case "R01"
                        DataTable108 = dt
                    Case "R02"
                        DataTable109 = dt
                    Case "R03"
                        DataTable110 = dt
                    Case "R04"
                        DataTable111 = dt
                    Case "R05"
                        DataTable112 = dt
                    Case "R06"
                        DataTable113 = dt
                    Case "R07"
                        DataTable117 = dt
                    Case "R08"
                        DataTable114 = dt
                    Case "R09"
                        DataTable115 = dt
                    Case "R10"
                        DataTable116 = dt
                    Case ""
                        DataTable005 = dt
                End Select
            End If

        Catch ex As Exception
            ' Parsing, indexing and query failures all end here; a table field is assigned only
            ' after Fill has succeeded.
            TextField06 = "ISFNewValueforAudit:" & ex.Message
        End Try
    End Sub
End Class
