' Stand-in for the Windows COM object adodb.stream (no COM here): holds the bytes written and reads them back as text in the charset set.
<ProgId("adodb.stream")>
Public Class AdodbStream
    Public type, mode As Integer
    Public charset As String = "unicode"
    Private ReadOnly buffer As New IO.MemoryStream

    Public Sub open()
    End Sub

    Public Sub write(ByVal bytes As Byte())
        buffer.Write(bytes, 0, bytes.Length)
    End Sub

    Public Property position As Long
        Get
            Return buffer.Position
        End Get
        Set(ByVal value As Long)
            buffer.Position = value
        End Set
    End Property

    Public Function readtext() As String
        Return New IO.StreamReader(buffer, Text.Encoding.GetEncoding(charset)).ReadToEnd()
    End Function

    Public Sub close()
        buffer.Dispose()
    End Sub
End Class
