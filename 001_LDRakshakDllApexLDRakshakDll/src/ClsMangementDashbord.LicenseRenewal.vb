' Loads the approved license and renewal rows for one customer, environment and application into a
' DataTable and keeps it in one of the class's per-category tables. PopulateTables splits a
' '>'-delimited argument into fields picked out by index members and builds a UNION ALL query
' whose two halves share the same filters. It binds those fields as SQL parameters and fills the
' table through a SqlDataAdapter. The category field then decides which class-level table receives
' the result. Errors after the split go to LastError instead of being thrown.
Imports System.Data.SqlClient

Partial Public NotInheritable Class ClsMangementDashbord
    Inherits SpanCalculate

    ''' <summary>
    ''' Each index member, such as CustomerId or EnvironmentType, selects one field of AID; for
    ''' example 'a&gt;b&gt;c' splits into three fields. The split runs before the Try, so a Nothing
    ''' AID throws to the caller, while too few fields raise IndexOutOfRangeException inside the Try
    ''' and land in LastError.
    ''' </summary>
    Private Sub PopulateTables(ByVal AID As String)

        Dim OID() As String = AID.Split(">"c)
        Dim Renewal_Query_Dashbord As String
        Dim dt_ As DataTable = New DataTable()
        Dim cmd As Object
        Dim ProductType As String

        Try
            ' Cleared first so that a blank LastError after the call means this run succeeded.
            LastError = ""
            Renewal_Query_Dashbord = ""

            ' First half covers the original license purchase; the three constant parameters are
            ' echoed as columns so every row carries the caller's identifiers.
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & "SELECT * FROM (SELECT @OpsId as 'OpsId'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",@AppId as 'ApplicationId'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",Customers.Id as 'CustomerId'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",@RefId as 'RefId'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",licenses.K5 as 'PurchaseDate'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",licenses.K3 as 'ValidityType'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",licenses.K4 as 'ValidityPeriod'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",customers.K2 as 'Name_Customer'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",customers.K5 as 'ContactPerson_Customer'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",customers.K1 as 'Email_Customer'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",customers.K4 as 'Mobile_Customer'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",customers.K3 as 'Organization'"
            ' A K2 of 'Yes' shows as 'Unlimited'; the renewal half below has no such case and
            ' always returns K1.
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",(case when licenses.k2='Yes' then 'Unlimited' else licenses.K1 end ) as 'LicenseQuantity'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",Licenses.EnvironmentId as 'EnvironmentId'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " FROM Customers"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " INNER JOIN Licenses ON Customers.Id=Licenses.CustomerID"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " WHERE"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " Licenses.Status='Approved'"
            ' The shared fragments get their @Table and @Alias placeholders swapped for this
            ' half's table, so one filter text serves both halves; being appended right after the
            ' status test, each must be empty or start with its own connective.
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & Replace(AccessToken, "@Table", "Licenses")
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & Replace(ClientId, "@Alias", "licenses")
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ServerAddress
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " AND Licenses.ApplicationId=@ApplicationId"

            ' With a blank environment-type field the license type stays unfiltered;
            ' @TypeOfLicense is still bound below but then goes unused.
            If Trim(OID(EnvironmentType)) <> "" Then
                Renewal_Query_Dashbord = Renewal_Query_Dashbord & " AND licenses.TypeOfLicense=@TypeOfLicense"
            End If

            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " AND Customers.Status='Approved'"
            ' UNION ALL keeps every row, so a license with two approved renewals yields three
            ' rows; both halves must list the same columns in the same order.
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " UNION ALL "
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & "SELECT @OpsId as 'OpsId'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",@AppId as 'ApplicationId'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",Customers.Id as 'CustomerId'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",@RefId as 'RefId'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",renewals.K5 as 'PurchaseDate'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",renewals.K3 as 'ValidityType'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",renewals.K4 as 'ValidityPeriod'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",customers.K2 as 'Name_Customer',customers.K5 as 'ContactPerson_Customer',customers.K1 as 'Email_Customer',customers.K4 as 'Mobile_Customer',customers.K3 as 'Organization'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ",renewals.K1 as 'LicenseQuantity',Licenses.EnvironmentId as 'EnvironmentId'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " FROM Customers"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " INNER JOIN Licenses ON Customers.Id=Licenses.CustomerID"
            ' Renewals join through Token, so a renewal with no matching license never appears.
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " INNER JOIN Renewals ON Renewals.Token=Licenses.Token"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " WHERE"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " Renewals.Status='Approved'"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & Replace(AccessToken, "@Table", "Renewals")
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & Replace(ClientId, "@Alias", "renewals")
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ServerAddress
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " AND Licenses.ApplicationId=@ApplicationId"

            ' Must stay identical to the condition in the first half, or the two halves filter
            ' differently.
            If Trim(OID(EnvironmentType)) <> "" Then Renewal_Query_Dashbord = Renewal_Query_Dashbord & " AND licenses.TypeOfLicense=@TypeOfLicense"

            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " AND Customers.Status='Approved'"
            ' The outer filter narrows the combined rows to the requested customer, environment
            ' and application, and sorts purchases and renewals together by PurchaseDate.
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & ") AS Dashbord"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " WHERE"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " Dashbord.CustomerId IS NOT NULL"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " AND Dashbord.EnvironmentId IS NOT NULL"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " AND Dashbord.ApplicationId IS NOT NULL"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " AND Dashbord.CustomerId=@CustomerId"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " AND Dashbord.EnvironmentId=@EnvironmentId"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " AND Dashbord.ApplicationId=@AppId"
            Renewal_Query_Dashbord = Renewal_Query_Dashbord & " ORDER BY Dashbord.PurchaseDate"

            ' QueryText holds the connection string here, pointing at the local default instance
            ' with class-level credentials.
            QueryText = String.Format("Data Source=.;Initial Catalog={0};User ID={1};Password={2}", DatabaseName, UserName, CloseMarker)

            ' cmd is typed Object, so these calls are late-bound and need Option Strict Off.
            cmd = New SqlDataAdapter(Renewal_Query_Dashbord, QueryText)
            cmd.SelectCommand.Parameters.AddWithValue("@OpsId", OID(mangOpsId))
            cmd.SelectCommand.Parameters.AddWithValue("@AppId", OID(AppId))
            cmd.SelectCommand.Parameters.AddWithValue("@RefId", OID(RenewalId))
            cmd.SelectCommand.Parameters.AddWithValue("@ApplicationId", OID(ApplicationId))
            cmd.SelectCommand.Parameters.AddWithValue("@TypeOfLicense", Trim(OID(EnvironmentType)))
            cmd.SelectCommand.Parameters.AddWithValue("@CustomerId", OID(CustomerId))
            cmd.SelectCommand.Parameters.AddWithValue("@EnvironmentId", OID(EnvironmentId))
            cmd.Fill(dt_)

            ' The field is compared after trimming; a value outside this list discards the result
            ' and leaves every table unchanged.
            ProductType = Trim(OID(producttype))

            If ProductType = "Active" Then
                ActiveTable = dt_
            ElseIf ProductType = "Demo" Then
                DataTable058 = dt_
            ElseIf ProductType = "Closed" Then
                ClosedTable = dt_
            ElseIf ProductType = "Archived" Then
                ArchivedTable = dt_
            ElseIf ProductType = "StandAlone" Then
                DataTable061 = dt_
            ElseIf ProductType = "Approved" Then
                ApprovedTable = dt_
            ElseIf ProductType = "Enterprise" Then
                DataTable063 = dt_
            ElseIf ProductType = "MSP" Then
                DataTable064 = dt_
            ElseIf ProductType = "MSP_Lab" Then
                DataTable065 = dt_
            ElseIf ProductType = "ServiceDesk" Then
                DataTable066 = dt_
            ElseIf ProductType = "" Then
                DataTable010 = dt_
            End If

        Catch ex As Exception
            ' On error no table is reassigned, so each keeps its value from earlier calls.
            LastError = "Error in Renewal_Diff Query  =>" & ex.ToString()
        End Try
    End Sub

End Class
