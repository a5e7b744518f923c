Imports System.Text

''' <summary>
''' Bytes handed to and from ApexClass.LicenseSerializer: a key, an IV, plain text or cipher text.
''' Text reads and writes the bytes as UTF-8; Content is the bytes as hex, the form the licence
''' file holds and ReadLicenseFile turns back into bytes. When MaxBytes, MinBytes or StepBytes are
''' set (the serializer sets them from the algorithm's legal key and block sizes), Bytes is cut to
''' the nearest legal length or filled up to it by repeating its own bytes (a zero-filled key part
''' would be a weak DES key).
''' </summary>
Friend Class CryptoBuffer
    Private _bytes As Byte()

    Public MaxBytes As Integer
    Public MinBytes As Integer
    Public StepBytes As Integer

    Public Sub New()
        _bytes = New Byte() {}
    End Sub

    Public Sub New(ByVal data As Byte())
        _bytes = If(data, New Byte() {})
    End Sub

    Public Sub New(ByVal text As String)
        Me.Text = text
    End Sub

    Public ReadOnly Property IsEmpty As Boolean
        Get
            Return _bytes Is Nothing OrElse _bytes.Length = 0
        End Get
    End Property

    Public Property Bits As Integer
        Get
            Return Bytes.Length * 8
        End Get
        Set(ByVal value As Integer)
            MaxBytes = value \ 8
            MinBytes = value \ 8
        End Set
    End Property

    Public Property Bytes As Byte()
        Get
            Dim length As Integer = _bytes.Length
            If MaxBytes > 0 AndAlso length > MaxBytes Then
                length = MaxBytes
            ElseIf MinBytes > 0 AndAlso length < MinBytes Then
                length = MinBytes
            ElseIf StepBytes > 0 AndAlso (length - MinBytes) Mod StepBytes <> 0 Then
                length += StepBytes - (length - MinBytes) Mod StepBytes
            End If
            If length = _bytes.Length Then Return _bytes
            Dim fitted(length - 1) As Byte
            For i As Integer = 0 To length - 1
                If _bytes.Length > 0 Then fitted(i) = _bytes(i Mod _bytes.Length)
            Next
            Return fitted
        End Get
        Set(ByVal value As Byte())
            _bytes = If(value, New Byte() {})
        End Set
    End Property

    Public Property Text As String
        Get
            Return Encoding.UTF8.GetString(_bytes)
        End Get
        Set(ByVal value As String)
            _bytes = Encoding.UTF8.GetBytes(If(value, ""))
        End Set
    End Property

    Public ReadOnly Property Content As String
        Get
            Dim sb As New StringBuilder(_bytes.Length * 2)
            For Each b As Byte In _bytes
                sb.Append(b.ToString("X2"))
            Next
            Return sb.ToString()
        End Get
    End Property
End Class
