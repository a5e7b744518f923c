Imports System.Data.SqlClient

Partial Public MustInherit Class SpanCalculate
    Inherits ApexClass

    ''' <summary>True skips the previous-SPAN load and clears its message; no caller sets it.</summary>
    Friend clientWisePreviousSpanError As Boolean

    ''' <summary>
    ''' spanKey is split on "P" into seven fields in this order: client id, state code, company id,
    ''' voltage class, region, equipment list and mode. For example, "12PMHP3PHVPWestP7,8P1" gives
    ''' client "12", state "MH", company "3", class "HV", region "West", equipment "7,8" and mode
    ''' "1". A "P" inside any field shifts every later field. A key with fewer than seven pieces
    ''' throws here, outside any Try, so the exception reaches the caller. A successful run never
    ''' touches PreviousSpanErrorMessage, so it keeps any earlier value.
    ''' </summary>
    Friend Sub CalculatePreviousSpan(ByVal spanKey As String)
        Dim aSpanMode, connectionString, aCompanyId, aRegion, aEquipmentIds, aClientID, aStateCode, sqlQuery, aVoltageClass As String
        Dim spanTable As DataTable = New DataTable
        sqlQuery = String.Empty
        Dim connection As Object
        Dim statusMessage, equipList, equipClause As String
        Dim equipIndex As Integer
        Dim equipList2, equipClause2 As String
        Dim equipIndex2 As Integer
        Dim equipList3, equipClause3 As String
        Dim equipIndex3, rowIndex As Integer

        aClientID = spanKey.Split(New Char() {"P"c})(0) 'clientid
        aStateCode = spanKey.Split(New Char() {"P"c})(1) 'Statecode
        aCompanyId = spanKey.Split(New Char() {"P"c})(2) 'companyid
        aVoltageClass = spanKey.Split(New Char() {"P"c})(3) 'VoltageClass
        aRegion = spanKey.Split(New Char() {"P"c})(4) 'Region
        aEquipmentIds = spanKey.Split(New Char() {"P"c})(5) 'Equipment list
        aSpanMode = spanKey.Split(New Char() {"P"c})(6) 'Mode

        ' When the flag is set, no connection is opened and ClientWisePreviousSpan is left as it
        ' was.
        If clientWisePreviousSpanError Then
            PreviousSpanErrorMessage = ""
        Else
            connectionString = String.Empty
            connectionString = "" & aCompanyId & "" & aClientID & "" & aStateCode & ""
            ' The connection is late-bound as Object. It is opened before the Try, so a failure to
            ' open reaches the caller and no Finally runs. Once inside the Try, the Finally closes
            ' it on every path, including the early Return after the status check.
            connection = New SqlConnection(connectionString)
            connection.ConnectionString = connectionString
            connection.Open()
            Try
                ' The mode field picks one of two query shapes. The second shape repeats its
                ' filter block twice.
                If aSpanMode = "" Then
                    sqlQuery = ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & "" & aVoltageClass & ""
                    sqlQuery = sqlQuery & ""
                    If Trim(aRegion) <> "" Then sqlQuery = sqlQuery & "" & Trim(aRegion) & ""
                    sqlQuery = sqlQuery & Replace(ServerAddress, "", "")
                    ' ClientId is the object's own member, not the client id taken from spanKey.
                    ' The filter is added only when its trimmed value is non-blank.
                    If Trim(ClientId) <> "" Then sqlQuery = sqlQuery & Replace(ClientId, "", "")
                    If Trim(aEquipmentIds) <> "" Then
                        aEquipmentIds = "" & aEquipmentIds & ""
                        ' Above 1000 comma-separated ids, the list is emitted in chunks, flushed
                        ' at every index that is a multiple of 1000. With 2500 ids, the flush at
                        ' index 1000 emits ids 1 to 999 and restarts with id 1000. The flush at
                        ' 2000 emits ids 1000 to 1999 and restarts with id 2000. The flush after
                        ' the loop emits ids 2000 to 2500. Mid drops the last character of each
                        ' chunk before it is appended.
                        If aEquipmentIds.Split(New Char() {","c}).Length > 1000 Then
                            equipClause = ""
                            equipList = String.Empty
                            For equipIndex = 1 To aEquipmentIds.Split(New Char() {","c}).Length
                                If equipIndex Mod 1000 = 0 Then
                                    equipList = Mid(equipList, 1, Len(equipList) - 1) & ""
                                    sqlQuery = sqlQuery & equipClause & equipList
                                    equipClause = ""
                                    equipList = aEquipmentIds.Split(New Char() {","c})(equipIndex - 1) & ""
                                Else
                                    equipList = equipList & aEquipmentIds.Split(New Char() {","c})(equipIndex - 1) & ""
                                End If
                            Next
                            equipList = Mid(equipList, 1, Len(equipList) - 1) & ""
                            sqlQuery = sqlQuery & equipClause & equipList
                        Else
                            sqlQuery = sqlQuery & "" & aEquipmentIds & ""
                        End If
                    End If
                    sqlQuery = sqlQuery & ""
                Else
                    sqlQuery = ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & "" & aVoltageClass & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & Replace(ServerAddress, "", "")
                    If Trim(ClientId) <> "" Then sqlQuery = sqlQuery & Replace(ClientId, "", "")
                    ' In this shape, the region filter comes after the server address and client
                    ' filters, whereas the first shape adds it before them.
                    If Trim(aRegion) <> "" Then sqlQuery = sqlQuery & "" & Trim(aRegion) & ""
                    If Trim(aEquipmentIds) <> "" Then
                        aEquipmentIds = "" & aEquipmentIds & ""
                        If aEquipmentIds.Split(New Char() {","c}).Length > 1000 Then
                            equipClause2 = ""
                            equipList2 = String.Empty
                            For equipIndex2 = 1 To aEquipmentIds.Split(New Char() {","c}).Length
                                If equipIndex2 Mod 1000 = 0 Then
                                    equipList2 = Mid(equipList2, 1, Len(equipList2) - 1) & ""
                                    sqlQuery = sqlQuery & equipClause2 & equipList2
                                    equipClause2 = ""
                                    equipList2 = aEquipmentIds.Split(New Char() {","c})(equipIndex2 - 1) & ""
                                Else
                                    equipList2 = equipList2 & aEquipmentIds.Split(New Char() {","c})(equipIndex2 - 1) & ""
                                End If
                            Next
                            equipList2 = Mid(equipList2, 1, Len(equipList2) - 1) & ""
                            sqlQuery = sqlQuery & equipClause2 & equipList2
                        Else
                            sqlQuery = sqlQuery & "" & aEquipmentIds & ""
                        End If
                    End If
                    ' This second half repeats the voltage class, server address, client, region
                    ' and equipment filters of the first half, so a change to one filter must be
                    ' made in both halves and in the first shape.
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & "" & aVoltageClass & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & ""
                    sqlQuery = sqlQuery & Replace(ServerAddress, "", "")
                    If Trim(ClientId) <> "" Then sqlQuery = sqlQuery & Replace(ClientId, "", "")
                    If Trim(aRegion) <> "" Then sqlQuery = sqlQuery & "" & Trim(aRegion) & ""
                    If Trim(aEquipmentIds) <> "" Then
                        aEquipmentIds = "" & aEquipmentIds & ""
                        If aEquipmentIds.Split(New Char() {","c}).Length > 1000 Then
                            equipClause3 = ""
                            equipList3 = String.Empty
                            For equipIndex3 = 1 To aEquipmentIds.Split(New Char() {","c}).Length
                                If equipIndex3 Mod 1000 = 0 Then
                                    equipList3 = Mid(equipList3, 1, Len(equipList3) - 1) & ""
                                    sqlQuery = sqlQuery & equipClause3 & equipList3
                                    equipClause3 = ""
                                    equipList3 = aEquipmentIds.Split(New Char() {","c})(equipIndex3 - 1) & ""
                                Else
                                    equipList3 = equipList3 & aEquipmentIds.Split(New Char() {","c})(equipIndex3 - 1) & ""
                                End If
                            Next
                            equipList3 = Mid(equipList3, 1, Len(equipList3) - 1) & ""
                            sqlQuery = sqlQuery & equipClause3 & equipList3
                        Else
                            sqlQuery = sqlQuery & "" & aEquipmentIds & ""
                        End If
                    End If
                    sqlQuery = sqlQuery & ""
                End If

                statusMessage = String.Empty
                ' The built query is run by SpanEquipStatus with the key's client, state and
                ' company. Its status text comes back through statusMessage, which is cleared just
                ' before the call.
                spanTable = SpanEquipStatus(Me, sqlQuery, aClientID, aStateCode, aCompanyId, statusMessage)

                ' The fixed phrase is exactly 33 characters long, so Mid from position 34 keeps
                ' only the text that follows it. On a match, ClientWisePreviousSpan is not
                ' replaced, and the Finally still closes the connection.
                If Mid(statusMessage, 1, 33) = "Pole Top Setup is not available!!" Then
                    PreviousSpanErrorMessage = "Error in Previous Loading: " & Mid(statusMessage, 34)
                    Return
                End If

                ' The table is replaced only after the status check passes. Columns added by name
                ' alone are of type String, so each copied value is stored in its string form.
                ClientWisePreviousSpan = New DataTable
                Dim Column1 As DataColumn = ClientWisePreviousSpan.Columns.Add("Installation_ID")
                Dim Column2 As DataColumn = ClientWisePreviousSpan.Columns.Add("Equipment_ID")
                Dim Column3 As DataColumn = ClientWisePreviousSpan.Columns.Add("Device_Position")
                Dim Column4 As DataColumn = ClientWisePreviousSpan.Columns.Add("Class_Name")
                Dim Column5 As DataColumn = ClientWisePreviousSpan.Columns.Add("Group_ID")
                Dim Column6 As DataColumn = ClientWisePreviousSpan.Columns.Add("Capability_Rating")
                Dim Column7 As DataColumn = ClientWisePreviousSpan.Columns.Add("From_Date")

                'Inserting data rows
                For rowIndex = 0 To spanTable.Rows.Count - 1
                    ' Values are read from spanTable by column name. If any of the seven names is
                    ' absent, the exception goes to the Catch below.
                    ClientWisePreviousSpan.Rows.Add(New Object() {spanTable.Rows(rowIndex)("Installation_ID"), spanTable.Rows(rowIndex)("Equipment_ID"), spanTable.Rows(rowIndex)("Device_Position"), spanTable.Rows(rowIndex)("Class_Name"), spanTable.Rows(rowIndex)("Group_ID"), spanTable.Rows(rowIndex)("Capability_Rating"), spanTable.Rows(rowIndex)("From_Date")})
                Next
            Catch ex As Exception
                ' An exception raised during the row copy leaves ClientWisePreviousSpan holding
                ' the new table with the rows copied so far, because the table was replaced before
                ' the loop began.
                PreviousSpanErrorMessage = "Error in Previous Loading: " & ex.Message
            Finally
                connection.Close()
            End Try
        End If
    End Sub

End Class
