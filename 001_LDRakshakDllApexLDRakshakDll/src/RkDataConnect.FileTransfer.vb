' Sends a local file to a remote server: it returns success without sending anything when no
' address is given, hands the job to TryExecuteRemoteCall when the HTTP flag is set, and otherwise
' uploads the file over FTP with the supplied credentials.
Partial Public Class RkDataConnect

    Private Function DownloadFtpFile(uploadingPayLoadFileNPath As String, remoteFileName As String, ftpIPAddress As String,
                                ftpPortNumber As Integer, ftpUserName As String,
                                ftpPassword As String, useHTTPForFileUploadDelivery As Boolean, ByRef errDesc As String, _
                                ByVal appType As String) As Boolean

        Dim ftpFileUploadURI As String = String.Empty
        Dim ftpUserId As String = String.Empty
        Dim ftpPass As String = String.Empty

        ' A null or empty address returns True before the file is read.
        If (String.IsNullOrEmpty(ftpIPAddress)) Then
            Return True
        End If

        If (useHTTPForFileUploadDelivery) Then
            Return TryExecuteRemoteCall(uploadingPayLoadFileNPath, remoteFileName, ftpIPAddress, ftpPortNumber, _
                                        ftpUserName, ftpPassword, errDesc, appType)
        End If
        ftpFileUploadURI = ftpIPAddress
        ftpUserId = ftpUserName
        ftpPass = ftpPassword

        ' The path is the folder, a backslash and the file name, so C:\out and a.dat give
        ' C:\out\a.dat. The read sits outside the Try, so a missing file throws to the caller
        ' instead of filling errDesc.
        Dim fileContents() As Byte _
            = System.IO.File.ReadAllBytes(String.Format("{0}\{1}", uploadingPayLoadFileNPath, remoteFileName))
        Try
            ftpFileUploadURI = ComposeFTPUploadFilePath(ftpFileUploadURI, remoteFileName)
            Dim uploadRequest As System.Net.FtpWebRequest = _
                CType(System.Net.WebRequest.Create(ftpFileUploadURI), Net.FtpWebRequest)
            uploadRequest.Credentials = New Net.NetworkCredential(ftpUserId, ftpPass)
            uploadRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile
            ' Must equal the byte count written below.
            uploadRequest.ContentLength = fileContents.Length

            Using requestStream As System.IO.Stream = uploadRequest.GetRequestStream
                requestStream.Write(fileContents, 0, fileContents.Length)
            End Using
            ' Getting the response completes the upload, and a failed transfer throws here into
            ' the Catch.
            Using uploadResponse As System.Net.FtpWebResponse = CType(uploadRequest.GetResponse(), System.Net.FtpWebResponse)
            End Using
            DownloadFtpFile = True

        Catch e As Exception
            ' On failure, errDesc holds the exception message, the composed URI and the user name
            ' on separate lines, followed by Err.Description.
            errDesc = e.Message & Environment.NewLine & ftpFileUploadURI & Environment.NewLine & ftpUserId & _
                      Environment.NewLine & Err.Description
            DownloadFtpFile = False
        End Try

    End Function

End Class
