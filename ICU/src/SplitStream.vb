Imports System.IO

''' <summary>
''' A window over bytes of an underlying stream. Each SplitStream keeps its own position, so
''' reading a split never moves its parent. Only the outermost one closes the underlying stream.
''' </summary>
Public Class SplitStream
    Inherits Stream

    ''' <summary>
    ''' The stream that this window reads and writes. Every split made from this object gets the
    ''' same Base, and Read and Write set its Position before each call, so sibling splits may
    ''' interleave freely.
    ''' </summary>
    Private ReadOnly Base As Stream
    ''' <summary>
    ''' Absolute start of the window in Base. Split adds its argument to this value, so nested
    ''' splits compose: a split at 100, split again at 20, starts at byte 120 of Base.
    ''' </summary>
    Private ReadOnly Offset As Long
    ' -1 follows the underlying stream's length; a split has a fixed length.
    Private ReadOnly WindowLength As Long
    ''' <summary>
    ''' Position relative to Offset. Base's own position is set from it only at the moment of a Read
    ''' or Write.
    ''' </summary>
    Private pPosition As Long

    ''' <summary>
    ''' Covers the whole stream from byte 0 with length -1. Its Length therefore follows Base, and
    ''' closing it closes Base.
    ''' </summary>
    Public Sub New(ByVal stream As Stream)
        Me.New(stream, 0, -1)
    End Sub

    Private Sub New(ByVal stream As Stream, ByVal offset As Long, ByVal length As Long)
        Base = stream
        Me.Offset = offset
        WindowLength = length
    End Sub

    ''' <summary>
    ''' The offset counts from this window's start, not from its current position, and the new split
    ''' starts at position 0. For example, Offset 100 with Split(20, 8) covers bytes 120 to 127 of
    ''' Base.
    ''' </summary>
    Public Function Split(ByVal offset As Long, ByVal length As Long) As SplitStream
        Return New SplitStream(Base, Me.Offset + offset, length)
    End Function

    ''' <summary>
    ''' Copies the bytes into a MemoryStream, so later writes to the result never reach Base. The
    ''' result is an outermost stream over that copy, so closing it closes the copy. Bytes that the
    ''' single Read leaves unfilled stay zero.
    ''' </summary>
    Public Function Clone(ByVal offset As Long, ByVal length As Long) As SplitStream
        Dim bytes(length - 1) As Byte
        Split(offset, length).Read(bytes, 0, length)
        Dim copy As New MemoryStream()
        copy.Write(bytes, 0, length)
        Return New SplitStream(copy)
    End Function

    ''' <summary>
    ''' Copies all of other, from its start, into this stream at the current position. CopyTo goes
    ''' through Write, so pPosition ends after the copied bytes.
    ''' </summary>
    Public Sub Merge(ByVal other As Stream)
        other.Position = 0
        other.CopyTo(Me)
    End Sub

    Public Overrides Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
        ' Clamps count to the bytes left in the window. With Length 10 and position 8, a request
        ' for 5 reads 2. At or past the end, the clamp gives 0, which signals end of stream.
        count = Math.Max(0, Math.Min(count, Length - pPosition))
        Base.Position = Me.Offset + pPosition
        count = Base.Read(buffer, offset, count)
        pPosition += count
        Return count
    End Function

    Public Overrides Sub Write(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer)
        ' Write is not clamped. On an outermost stream, writing past the end grows Base and so
        ' grows Length.
        Base.Position = Me.Offset + pPosition
        Base.Write(buffer, offset, count)
        pPosition += count
    End Sub

    ''' <summary>
    ''' There are no bounds checks. End is measured from the window's Length, not from Base's, and
    ''' the result is the new relative position.
    ''' </summary>
    Public Overrides Function Seek(ByVal offset As Long, ByVal origin As SeekOrigin) As Long
        Select Case origin
            Case SeekOrigin.Begin : pPosition = offset
            Case SeekOrigin.Current : pPosition += offset
            Case SeekOrigin.End : pPosition = Length + offset
        End Select
        Return pPosition
    End Function

    Public Overrides Property Position() As Long
        Get
            Return pPosition
        End Get
        Set(ByVal value As Long)
            pPosition = value
        End Set
    End Property

    Public Overrides ReadOnly Property Length() As Long
        Get
            If WindowLength = -1 Then Return Base.Length - Offset
            Return WindowLength
        End Get
    End Property

    Public Overrides Sub SetLength(ByVal value As Long)
        ' Only an outermost stream can resize. Base is cut at Offset + value, and the position is
        ' pulled back so that it stays within the new length.
        If WindowLength <> -1 Then Throw New NotSupportedException("A split has a fixed length")
        Base.SetLength(Offset + value)
        If pPosition > value Then pPosition = value
    End Sub

    Public Overrides Sub Flush()
        Base.Flush()
    End Sub

    Public Overrides ReadOnly Property CanRead() As Boolean
        Get
            Return Base.CanRead
        End Get
    End Property

    Public Overrides ReadOnly Property CanSeek() As Boolean
        Get
            Return Base.CanSeek
        End Get
    End Property

    Public Overrides ReadOnly Property CanWrite() As Boolean
        Get
            Return Base.CanWrite
        End Get
    End Property

    Public Overrides Sub Close()
        ' A split closes only itself, so its parent and sibling splits stay usable.
        If WindowLength = -1 Then Base.Close()
        MyBase.Close()
    End Sub
End Class
