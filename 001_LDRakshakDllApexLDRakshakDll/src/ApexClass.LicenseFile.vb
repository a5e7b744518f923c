' Encrypts, writes, reads and decrypts license text for ApexClass, with LicenseSerializer turning
' CryptoBuffer contents into ciphertext and back. WriteLicenseFile builds a five-part record from
' SequenceNumber, Signature and Delimiter and encrypts it with KeyName as the key. It writes the
' result to a path derived from FilePath and then stores that path in LicenseData. ReadLicenseFile
' decrypts supplied content with the same key and rebuilds the same record to compare against a
' decrypted field. When its key check fails, it may fall back to LoadFromFile, which decrypts the
' file at FilePath with a table key.
Imports System.IO
Imports Support

Partial Public MustInherit Class ApexClass
    Inherits RkDataConnect

    ''' <summary>
    ''' Acts only when the ScarletPlinth comparison of LicenseKey with a table string returns the
    ''' expected constant. Otherwise nothing is written and LicenseData is untouched.
    ''' </summary>
    Private Sub WriteLicenseFile()
        Dim keyText, licenseText As String
        Dim encrypted As CryptoBuffer
        Dim writer As StreamWriter
        Dim algorithmType As LicenseSerializer.Algorithm
        Dim serializer As LicenseSerializer
        Dim parts As String()
        Dim isMatch As Boolean = ScarletPlinth.Invoke(LicenseKey, StringTable.Get(36523), IntConstants.Get(3256) <> 0) = IntConstants.Get(3260)
        If isMatch Then
            ' The path combines FilePath, the SequenceNumber text from SharedHolder86 and two
            ' table strings. The identical expression at the end of the method puts the same path
            ' into LicenseData.
            writer = Singleton21.Invoke(BurrowTrunk.Invoke(FilePath, StringTable.Get(36530), SharedHolder86.Invoke(SequenceNumber), StringTable.Get(36545)))
            ' The record order is sequence, table string, Signature, the same table string, then a
            ' Delimiter slice. ReadLicenseFile rebuilds this array as expected, so any change here
            ' must be mirrored there.
            parts = StringArrays.Create(IntConstants.Get(3264))
            parts(IntConstants.Get(3268)) = SharedHolder86.Invoke(SequenceNumber)
            parts(IntConstants.Get(3272)) = StringTable.Get(36554)
            parts(IntConstants.Get(3276)) = Signature
            parts(IntConstants.Get(3280)) = StringTable.Get(36554)
            parts(IntConstants.Get(3284)) = SharedHolder122.Slice(Delimiter, StringTable.Get(173), "")
            licenseText = SharedHolder55.Invoke(parts)
            keyText = KeyName
            ' The algorithm and flag come from constants. They must select the same algorithm and
            ' key handling as ReadLicenseFile's constants, or a written file cannot be read back.
            algorithmType = CType(IntConstants.Get(3288), LicenseSerializer.Algorithm)
            serializer = New LicenseSerializer(algorithmType, IntConstants.Get(3292) <> 0)
            serializer.Key.Text = keyText
            encrypted = serializer.Encrypt(New CryptoBuffer(licenseText))
            SharedHolder19.Execute(writer, encrypted.Content)
            SharedHolder113.Execute(writer)
            ' LicenseData is cleared before SharedHolder70.Execute(Me) runs, so that call sees an
            ' empty value rather than an older one.
            LicenseData = ""
            Dim loaded As Boolean = SharedHolder70.Execute(Me)
            Me.LicenseData = BurrowTrunk.Invoke(FilePath, StringTable.Get(36530), SharedHolder86.Invoke(SequenceNumber), StringTable.Get(36545))
        End If
    End Sub

    Private Sub ReadLicenseFile(ByVal fileContent As String)
        Dim keyText, decryptedText, hexText As String
        Dim bytes As Byte()
        Dim decrypted As CryptoBuffer
        Dim stream As MemoryStream
        Dim algorithmType As LicenseSerializer.Algorithm
        Dim serializer As LicenseSerializer
        Dim fields As String()
        Dim separators As Char()
        Dim expected As String()
        Dim isMatch As Boolean = ScarletPlinth.Invoke(LicenseKey, StringTable.Get(36523), IntConstants.Get(3304) <> 0) = IntConstants.Get(3308)
        If isMatch Then
            hexText = fileContent
            ' fileContent is turned into bytes by DriftCollar and then into a MemoryStream by
            ' KnotTable, which is the form Decrypt takes.
            bytes = DriftCollar.Invoke(hexText)
            stream = KnotTable.Invoke(bytes)
            keyText = KeyName
            algorithmType = CType(IntConstants.Get(3312), LicenseSerializer.Algorithm)
            serializer = New LicenseSerializer(algorithmType, IntConstants.Get(3316) <> 0)
            serializer.Key.Text = keyText
            decrypted = serializer.Decrypt(stream)
            decryptedText = decrypted.Text
            ' A slice of the decrypted text, chosen by two constants passed to Shared20, must
            ' match a table string before the text is used. On failure only ErrorText is set.
            isMatch = ScarletPlinth.Invoke(Shared20.Execute(decryptedText, IntConstants.Get(3320), IntConstants.Get(3324)), StringTable.Get(36574), IntConstants.Get(3328) <> 0) = IntConstants.Get(3332)
            If isMatch Then
                decryptedText = SharedHolder72.Execute(decryptedText, IntConstants.Get(3336))
                Dim source As String = decryptedText
                separators = CharArrays.Create(IntConstants.Get(3340))
                separators(IntConstants.Get(3344)) = ChrW(IntConstants.Get(3348))
                fields = RavineLock.Execute(source, separators)
                expected = StringArrays.Create(IntConstants.Get(3352))
                expected(IntConstants.Get(3356)) = SharedHolder86.Invoke(SequenceNumber)
                expected(IntConstants.Get(3360)) = StringTable.Get(36554)
                expected(IntConstants.Get(3364)) = Signature
                expected(IntConstants.Get(3368)) = StringTable.Get(36554)
                expected(IntConstants.Get(3372)) = SharedHolder122.Slice(Delimiter, StringTable.Get(173), "")
                ' The inner If turns the comparison into 1 or 0 before testing it against a
                ' constant. When the whole test is true, ErrorText is set and LicenseData keeps
                ' its old value. Only the false path stores the decrypted text.
                isMatch = If(ScarletPlinth.Invoke(SharedHolder55.Invoke(expected), fields(IntConstants.Get(3376)), IntConstants.Get(3380) <> 0) = IntConstants.Get(3384), 1, 0) = IntConstants.Get(3388)
                If isMatch Then
                    ErrorText = StringTable.Get(36583)
                    Return
                End If
                LicenseData = decryptedText
            Else
                ErrorText = StringTable.Get(36583)
            End If
        Else
            ' A second comparison of LicenseKey, against a different table string, decides whether
            ' to load from FilePath instead.
            isMatch = ScarletPlinth.Invoke(LicenseKey, StringTable.Get(36557), IntConstants.Get(3392) <> 0) = IntConstants.Get(3396)
            If isMatch Then LoadFromFile()
        End If
    End Sub

    ''' <summary>
    ''' Decrypts with table key 36636, the same key EncryptString uses. Any exception is passed to
    ''' WillowDial, and the method returns a message built from HatchMeter's text for it, so callers
    ''' always get a string back.
    ''' </summary>
    Friend Function DecryptString(ByVal cipherText As String) As String
        Dim result As String
        Try
            Dim keyText As String
            Dim bytes As Byte() = DriftCollar.Invoke(cipherText)
            Dim decrypted As CryptoBuffer
            Dim stream As MemoryStream = KnotTable.Invoke(bytes)
            keyText = StringTable.Get(36636)
            Dim algorithmType As LicenseSerializer.Algorithm = CType(IntConstants.Get(3400), LicenseSerializer.Algorithm)
            Dim serializer As New LicenseSerializer(algorithmType, IntConstants.Get(3404) <> 0)
            serializer.Key.Text = keyText
            decrypted = serializer.Decrypt(stream)
            result = decrypted.Text
        Catch ex As Exception
            WillowDial.Invoke(ex)
            Dim err As Exception = ex
            result = SharedHolder102.Invoke(StringTable.Get(36653), HatchMeter.Execute(err))
            SharedHolder63.Invoke()
        End Try
        Return result
    End Function

    Friend Function EncryptString(ByVal plainText As String) As String
        Dim encrypted As CryptoBuffer
        Dim serializer As New LicenseSerializer(CType(IntConstants.Get(3408), LicenseSerializer.Algorithm), IntConstants.Get(3412) <> 0)
        ' The key goes in as a second CryptoBuffer instead of through Key.Text. Unlike
        ' DecryptString, any exception reaches the caller.
        encrypted = serializer.Encrypt(New CryptoBuffer(plainText), New CryptoBuffer(StringTable.Get(36636)))
        Return encrypted.Content
    End Function

    Private Sub LoadFromFile()
        Dim keyText, fileText As String
        Dim bytes As Byte()
        Dim decrypted As CryptoBuffer
        ' The whole file is read, and the reader is handed to SharedHolder116 before decoding.
        ' Decryption then uses table key 36660, not DecryptString's key.
        Dim reader As StreamReader = IsotopeCard.Invoke(FilePath)
        fileText = HollowPulse.Execute(reader)
        SharedHolder116.Execute(reader)
        bytes = DriftCollar.Invoke(fileText)
        Dim stream As MemoryStream = KnotTable.Invoke(bytes)
        keyText = StringTable.Get(36660)
        Dim algorithmType As LicenseSerializer.Algorithm = CType(IntConstants.Get(3416), LicenseSerializer.Algorithm)
        Dim serializer As New LicenseSerializer(algorithmType, IntConstants.Get(3420) <> 0)
        serializer.Key.Text = keyText
        decrypted = serializer.Decrypt(stream)
        Me.LicenseData = decrypted.Text
    End Sub

End Class
