Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Partial Public MustInherit Class ApexClass
    Inherits RkDataConnect

    ''' <summary>
    ''' Builds the licence text: the application name, the data and four digits from the current
    ''' tick count are encrypted with Triple DES, and the result is returned as Base64; any failure
    ''' returns "" instead of throwing.
    ''' </summary>
    Friend Function Encrypt(Data As String, Password As String) As String

        Try

            ' The four tick digits, taken from position 4 of the tick string, vary the plaintext
            ' from call to call; Decrypt strips exactly these four trailing bytes. ASCII encoding
            ' turns any non-ASCII character into "?".
            Dim array As Byte() = System.Text.Encoding.ASCII.GetBytes(AppName & Data & DateTime.Now().Ticks.ToString().Substring(4, 4))

            ' The key is derived, not stored: an MD5 hash of application name, password and
            ' creation date gives 16 bytes, which Triple DES accepts as a two-part key. Decrypt
            ' must build the identical text to get the same key.
            Dim strPassword As String = AppName & Password & CreationTime.ToString("Yyyy-MM-dd")
            Dim md5 As New MD5CryptoServiceProvider()
            Dim strMd5 As Byte() = md5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(strPassword))
            md5.Clear()

            Dim des As New TripleDESCryptoServiceProvider()
            des.Key = strMd5
            des.Mode = CipherMode.CBC
            des.Padding = PaddingMode.PKCS7
            Dim ict As ICryptoTransform = des.CreateEncryptor()
            Dim resp As Byte() = ict.TransformFinalBlock(array, 0, array.Length)

            Return Convert.ToBase64String(resp, 0, resp.Length)

        Catch ex As Exception
            Return String.Empty
        End Try

    End Function


    ''' <summary>
    ''' Reverses Encrypt: Base64 decoding, then Triple DES with the same MD5-derived key. Bad
    ''' Base64, a wrong key or bad padding all end in the Catch and return "".
    ''' </summary>
    Private Function Decrypt(Data As String, Password As String) As String

        Try
            Dim array As Byte() = Convert.FromBase64String(Data)

            Dim strPassword As String = AppName & Password & CreationTime.ToString("Yyyy-MM-dd")
            Dim md5 As New MD5CryptoServiceProvider()
            Dim strMd5 As Byte() = md5.ComputeHash(System.Text.Encoding.ASCII.GetBytes(strPassword))
            md5.Clear()

            Dim des As New TripleDESCryptoServiceProvider()
            des.Key = strMd5
            des.Mode = CipherMode.CBC
            des.Padding = PaddingMode.PKCS7
            Dim ict As ICryptoTransform = des.CreateDecryptor()
            Dim outarray As Byte() = ict.TransformFinalBlock(array, 0, array.Length)
            ' Drops the last four bytes, the tick digits Encrypt appended; a result shorter than
            ' four bytes throws and so returns "".
            Return System.Text.Encoding.ASCII.GetString(outarray, 0, outarray.Length - 4)

        Catch ex As Exception
            Return String.Empty

        End Try

    End Function

#Region "Rijndael Encrytion"

    Partial Friend Class LicenseSerializer
        Private Const SaltText As String = "$52sdsa15"
        Private Const BufferSize As Integer = 2048

        ''' <summary>
        ''' Filled by the Key setter, which also sets its legal byte sizes from the algorithm.
        ''' </summary>
        Private _spareBuffer As CryptoBuffer

        Private _keyBuffer As CryptoBuffer

        Private _ivBuffer As CryptoBuffer

        ''' <summary>
        ''' One algorithm instance serves every call, so a key or IV passed to one overload stays in
        ''' effect for later overloads that take none.
        ''' </summary>
        Private _algorithm As SymmetricAlgorithm

        Private _rawBuffer As Byte()

        Private _initialized As Boolean

        Public Enum Algorithm
            Des
            [RC2]
            [Rijndael]
            TripleDes
        End Enum

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Starts with a freshly generated key. With useDefaultIV the IV comes from SaltText, so it
        ''' is the same on every run; otherwise a random IV is generated, and it must be kept to
        ''' decrypt.
        ''' </summary>
        Public Sub New(Alg As Algorithm, Optional useDefaultIV As Boolean = True)
            Select Case Alg
                Case Algorithm.Des
                    _algorithm = New System.Security.Cryptography.DESCryptoServiceProvider()
                Case Algorithm.[RC2]
                    _algorithm = New System.Security.Cryptography.RC2CryptoServiceProvider()
                Case Algorithm.[Rijndael]
                    _algorithm = New System.Security.Cryptography.RijndaelManaged()
                Case Algorithm.TripleDes
                    _algorithm = New System.Security.Cryptography.TripleDESCryptoServiceProvider()
            End Select

            Me.Key = GenerateKey()
            If useDefaultIV Then
                Me.IV = New CryptoBuffer(SaltText)
            Else
                Me.IV = GenerateIV()
            End If
        End Sub

        Public Property KeySizeBytes() As Integer
            Get
                ' Converts bits to bytes, for example a 192-bit key gives 24.
                Return _algorithm.KeySize \ 8
            End Get
            Set(value As Integer)
                _algorithm.KeySize = value * 8
                _keyBuffer.MaxBytes = value
            End Set
        End Property

        Public Property KeySize() As Integer
            Get
                Return _algorithm.KeySize
            End Get
            Set(value As Integer)
                _algorithm.KeySize = value
                _keyBuffer.Bits = value
            End Set
        End Property

        Public Property Key() As CryptoBuffer
            Get
                Return _keyBuffer
            End Get
            Set(value As CryptoBuffer)
                _keyBuffer = value
                ' Copies the first legal-size range into the buffer in bytes; for Triple DES the
                ' 128 to 192 bit range with 64-bit steps becomes 16 to 24 bytes in steps of 8.
                _keyBuffer.MaxBytes = _algorithm.LegalKeySizes(0).MaxSize \ 8
                _keyBuffer.MinBytes = _algorithm.LegalKeySizes(0).MinSize \ 8
                _keyBuffer.StepBytes = _algorithm.LegalKeySizes(0).SkipSize \ 8
            End Set
        End Property

        Public Property IV() As CryptoBuffer
            Get
                Return _ivBuffer
            End Get
            Set(value As CryptoBuffer)
                _ivBuffer = value
                ' The IV must be exactly one block long: 8 bytes for DES, RC2 and Triple DES, 16
                ' for default Rijndael.
                _ivBuffer.MaxBytes = _algorithm.BlockSize \ 8
                _ivBuffer.MinBytes = _algorithm.BlockSize \ 8
            End Set
        End Property

        Public Function GenerateIV() As CryptoBuffer
            _algorithm.GenerateIV()
            Dim s As New CryptoBuffer(_algorithm.IV)

            Return s
        End Function

        Public Function GenerateKey() As CryptoBuffer
            _algorithm.GenerateKey()
            Dim s As New CryptoBuffer(_algorithm.Key)

            Return s
        End Function

        ''' <summary>
        ''' Copies the key and IV into the algorithm before each transform. Encryption passes True
        ''' and fills in what is missing. Decryption passes False and throws instead, because
        ''' decryption needs the exact key and IV used to encrypt.
        ''' </summary>
        Private Sub EnsureKeyMaterial(createMissing As Boolean)
            If _keyBuffer.IsEmpty Then
                If createMissing Then
                    _keyBuffer = GenerateKey()
                Else
                    Throw New CryptographicException("No key has been set.")
                End If
            End If

            If _ivBuffer.IsEmpty Then
                If createMissing Then
                    _ivBuffer = GenerateIV()
                Else
                    Throw New CryptographicException("No initialization vector has been set.")
                End If
            End If

            _algorithm.Key = _keyBuffer.Bytes
            _algorithm.IV = _ivBuffer.Bytes
        End Sub

        Public Function Encrypt(data As CryptoBuffer, keyValue As CryptoBuffer) As CryptoBuffer
            Me.Key = keyValue

            Return Encrypt(data)

        End Function

        Public Function Encrypt(data As CryptoBuffer) As CryptoBuffer
            Dim outStream As New MemoryStream()

            EnsureKeyMaterial(True)

            ' Each call makes a new transform from the current key and IV, so it does not carry
            ' over state from earlier calls.
            Dim encryptor As CryptoStream = New CryptoStream(outStream, _algorithm.CreateEncryptor(), CryptoStreamMode.Write)

            encryptor.Write(data.Bytes, 0, data.Bytes.Length)

            ' Closing the CryptoStream writes the last padded block; reading outStream before this
            ' would lose it. ToArray still works after the MemoryStream is closed.
            encryptor.Close()
            outStream.Close()

            Return New CryptoBuffer(outStream.ToArray())
        End Function

        Public Function Encrypt(inputStream As Stream, keyValue As CryptoBuffer, ivValue As CryptoBuffer) As CryptoBuffer
            Me.IV = ivValue

            Me.Key = keyValue

            Return Encrypt(inputStream)

        End Function

        Public Function Encrypt(inputStream As Stream, keyValue As CryptoBuffer) As CryptoBuffer
            Me.Key = keyValue

            Return Encrypt(inputStream)

        End Function

        ''' <summary>
        ''' Reads the input in 4096-byte chunks until Read returns 0. With the algorithm's default
        ''' padding, the output rounds up to a whole number of blocks; for example, 10 bytes with a
        ''' 16-byte block give 16 bytes, and exactly 16 give 32.
        ''' </summary>
        Public Function Encrypt(inputStream As Stream) As CryptoBuffer
            Dim outStream As New MemoryStream()

            Dim buffer As [Byte]() = New [Byte](4095) {}

            EnsureKeyMaterial(True)

            Dim encryptor As CryptoStream = New CryptoStream(outStream, _algorithm.CreateEncryptor(), CryptoStreamMode.Write)

            Dim count As Integer = inputStream.Read(buffer, 0, 4096)
            While count > 0
                encryptor.Write(buffer, 0, count)
                count = inputStream.Read(buffer, 0, 4096)
            End While

            encryptor.Close()
            outStream.Close()

            Return New CryptoBuffer(outStream.ToArray())
        End Function

        Public Function Decrypt(data As CryptoBuffer, keyValue As CryptoBuffer) As CryptoBuffer
            Me.Key = keyValue

            Return Decrypt(data)

        End Function

        Public Function Decrypt(data As CryptoBuffer) As CryptoBuffer
            Return Decrypt(New MemoryStream(data.Bytes))
        End Function

        Public Function Decrypt(inputStream As Stream, keyValue As CryptoBuffer) As CryptoBuffer
            Me.Key = keyValue

            Return Decrypt(inputStream)

        End Function

        ''' <summary>
        ''' Decrypts while reading. A wrong key or IV, or damaged input, usually shows up as a
        ''' CryptographicException about padding when the last block is read.
        ''' </summary>
        Public Function Decrypt(inputStream As Stream) As CryptoBuffer
            Dim outStream As New MemoryStream()
            Dim buffer As [Byte]() = New [Byte](4095) {}

            EnsureKeyMaterial(False)

            Dim decryptor As CryptoStream = New CryptoStream(inputStream, _algorithm.CreateDecryptor(), CryptoStreamMode.Read)

            Dim count As Integer = decryptor.Read(buffer, 0, 4096)
            While count > 0
                outStream.Write(buffer, 0, count)
                count = decryptor.Read(buffer, 0, 4096)
            End While

            decryptor.Close()
            outStream.Close()

            Return New CryptoBuffer(outStream.ToArray())
        End Function


    End Class
#End Region

End Class
