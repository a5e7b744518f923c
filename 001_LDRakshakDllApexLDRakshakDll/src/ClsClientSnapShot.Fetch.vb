Partial Public NotInheritable Class ClsClientSnapShot
    Inherits SpanCalculate

    Private Sub RunGuarded(ByVal errMsg As String)

        Try


            WriteToUL(errMsg)


        Catch ex As Exception
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Builds a query from _clientName, _snapshotTime and AccessToken, then fills ClientTable
    ''' through the adapter that GetDataAdapter returns for that query and QueryTail. Any failure is
    ''' caught and its message is stored in FirstError rather than thrown, so ClientTable keeps
    ''' whatever rows it had before the failure.
    ''' </summary>
    Private Sub FetchClientSnapshot()

        Dim strQuery As String = String.Empty

        Try
            Dim objAdapter As Object
            strQuery = ""

            strQuery = strQuery + ""
            strQuery = strQuery + ""
            strQuery = strQuery + ""
            strQuery = strQuery + ""
            strQuery = strQuery + ""
            strQuery = strQuery + ""
            strQuery = strQuery + String.Format("", _clientName)
            strQuery = strQuery + String.Format("", _snapshotTime)
            strQuery = strQuery + ""
            strQuery = strQuery + AccessToken.Replace("", "")
            ' Trim makes an address of only spaces count as absent, so no server part is appended
            ' for it.
            If Trim(ServerAddress) <> "" Then
                strQuery = strQuery + ""
                strQuery = strQuery + ""
                strQuery = strQuery + ServerAddress
                strQuery = strQuery + ""
            End If
            strQuery = strQuery + ""

            objAdapter = GetDataAdapter(strQuery, QueryTail)
            ' objAdapter is declared As Object, so Fill is bound at run time.
            objAdapter.Fill(ClientTable)

        Catch ex As Exception
            FirstError = "" + ex.Message
        Finally

        End Try


    End Sub

    ''' <summary>
    ''' SnapshotTable comes from a new Support.SnapshotProvider given Version and the client,
    ''' product, type and status fields. Mode is set only when SpanKey is empty.
    ''' </summary>
    Private Sub LoadSnapshotTable()

        Dim objSnapshotProvider As Support.SnapshotProvider = New Support.SnapshotProvider
        objSnapshotProvider.Version = Version
        If SpanKey = "" Then
            objSnapshotProvider.Mode = ""
        End If
        SnapshotTable = objSnapshotProvider.GetSnapshot(ClientCode, ClientName, ClientGroup, _snapshotTime, ProductCode, _clientName, SpanKey, ClientType, StatusCode)
        ' When the test on the first character of ResultMessage passes, the text from the second
        ' character on becomes CachedKey. The provider's table is then replaced by a new DataTable
        ' with no rows.
        If Mid(objSnapshotProvider.ResultMessage, 1, 1) <> "" Then
            CachedKey = Mid(objSnapshotProvider.ResultMessage, 2)
            SnapshotTable = New DataTable
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as FetchClientSnapshot but fills SummaryTable and stores any error
    ''' message in SecondError. It also appends _snapshotTime before _clientName.
    ''' </summary>
    Private Sub FetchSummaryData()

        Dim strQuery As String = String.Empty

        Try
            Dim objAdapter As Object
            strQuery = ""

            strQuery = strQuery + ""
            strQuery = strQuery + ""
            strQuery = strQuery + ""
            strQuery = strQuery + ""
            strQuery = strQuery + String.Format("", _snapshotTime)
            strQuery = strQuery + String.Format("", _clientName)
            ' The ClientId part is added only when ClientId is not blank after trimming.
            If Trim(ClientId) <> "" Then
                strQuery = strQuery + ClientId.Replace("", "")
            End If
            strQuery = strQuery + AccessToken.Replace("", "")
            If Trim(ServerAddress) <> "" Then
                strQuery = strQuery + ""
                strQuery = strQuery + ""
                strQuery = strQuery + ServerAddress
                strQuery = strQuery + ""
            End If

            objAdapter = GetDataAdapter(strQuery, QueryTail)
            objAdapter.Fill(SummaryTable)

        Catch ex As Exception
            SecondError = "" + ex.Message
        Finally

        End Try


    End Sub

End Class
