''' <summary>
''' Collects raw bytes and UTF-8 text into a fixed 64 KB array, cutting off any write that would
''' pass its end, and returns the filled part with a length patched into bytes 2 and 3. The write
''' methods return the count actually copied, so callers can detect truncation.
''' </summary>
Public Class XmpBuffer
    Const BufferLength As Integer = 65536
    Private buffer(BufferLength - 1) As Byte
    Private encoder As New System.Text.UTF8Encoding
    Private pos As Integer

    Public Property Position() As Integer
        Get
            Return pos
        End Get
        Set(ByVal value As Integer)
            ' Zero and out-of-range values are silently ignored, so this property cannot move the
            ' position back to the start.
            If value > 0 And value < BufferLength Then pos = value
        End Set
    End Property

    Public Function WriteBytes(ByVal source() As Byte, ByVal sourceindex As Integer, ByVal count As Integer) As Integer
        If pos + count > BufferLength Then
            count = BufferLength - pos
        End If
        Array.Copy(source, sourceindex, buffer, pos, count)
        pos += count
        Return count
    End Function

    Public Function WriteString(ByVal s As String) As Integer
        Dim Block() As Byte = encoder.GetBytes(s)
        Dim cnt As Integer = Block.Length
        If pos + cnt > BufferLength Then
            cnt = BufferLength - pos
        End If
        Array.Copy(Block, 0, buffer, pos, cnt)
        pos += cnt
        Return cnt
    End Function

    Public Function GetXmpBlock() As Byte()
        Dim res(pos - 1) As Byte
        Array.Copy(buffer, res, pos)
        ' This needs at least four bytes written. The big-endian length counts everything after
        ' the first two bytes, for example pos 300 gives 298, stored as 1 and 42.
        res(2) = (pos - 2) >> 8
        res(3) = (pos - 2) And 255
        Return res
    End Function

End Class
