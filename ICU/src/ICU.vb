' Reads and writes a container file made of three nested layers: an "EUCI" header with a 4-byte
' version and two timestamps, then an ID3-style run of tagged frames (a cover picture and UTF-16
' texts) ending at XL_Size, then an SU section whose body is CRC-checked and holds a table of
' image pack offsets. The UCI constructor validates each layer in turn and hands every pack's byte
' range to ImagePack. ImagePack reads a 16-bit palette and a table of 16-byte image headers and
' gives each image's bytes to an ImageContainer, which decodes them with the codec picked from the
' shared Formats table. Save walks the same layout in reverse: sizes and the CRC are written as
' zero placeholders and patched once the end of the data is known. Offsets inside the SU section
' are counted from XL_Size, so reader and writer must agree on the 62-byte SU header and the
' 8-byte trailer.
Option Explicit On

Imports System.Drawing
Imports System.Text
Imports System.IO
Imports UCILib
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Runtime.Serialization.Formatters.Binary

Public Class UCI
    'Header
    Public Version(3) As Byte
    ''' <summary>
    ''' Stored in the file as whole seconds from 1 January 1970 through ToUnix and FromUnix, with no
    ''' time zone conversion.
    ''' </summary>
    Public Created, Modified As Date
    'XL Header
    Public Model, ID As String
    'Cover Art
    Private pPreviewImage As Image
    Private PreviewStream As Stream
    ''' <summary>
    ''' Setting re-encodes the given image as JPEG into a new memory stream and loads the property
    ''' value back from it. The stream is kept open because an image made from a stream needs it for
    ''' its lifetime, and Save writes these bytes as the APIC frame. The previous image and stream
    ''' are released first, and the value must not be Nothing.
    ''' </summary>
    Public Property PreviewImage() As Image
        Get
            Return pPreviewImage
        End Get
        Set(ByVal value As Image)
            If Not IsNothing(pPreviewImage) Then pPreviewImage.Dispose()
            If Not IsNothing(PreviewStream) Then PreviewStream.Close()
            PreviewStream = New MemoryStream
            value.Save(PreviewStream, System.Drawing.Imaging.ImageFormat.Jpeg)
            PreviewStream.Position = 0
            pPreviewImage = Image.FromStream(PreviewStream)
        End Set
    End Property
    'Data
    Public Author, Comments, Tags As String
    Public UCIVersion As String
    Public UCISize As Long
    'Images
    Public Shared ReadOnly Formats() As ImageCodec = { _
        Nothing, ImageCodec.ic16bRLE16, Nothing, ImageCodec.ic24bRLE16, Nothing, ImageCodec.ic8bRLE8 _
    }
    ''' <summary>
    ''' Shared by every ImagePack, whose type code is checked against this file's entry for the pack
    ''' name; the relative path is resolved against the current directory.
    ''' </summary>
    Public Shared ImageDef As New PrivateProfile(".\Images.txt")
    Public Shared UTF8 As Encoding = Encoding.UTF8
    ''' <summary>
    ''' GetBytes on this encoding yields little-endian two-byte units with no byte order mark,
    ''' matching what FromUTF16 expects on read.
    ''' </summary>
    Public Shared UTF16 As Encoding = Encoding.GetEncoding("UTF-16")
    Public ImagePacks() As ImagePack
    ''' <summary>
    ''' Parses and validates the whole file; any failure throws and leaves the object unusable.
    ''' ImagePacks end up referring to ranges of the still-open split stream.
    ''' </summary>
    Public Sub New(ByVal Filename As String)
        'Open file stream
        Dim stream As New SplitStream(File.OpenRead(Filename))
        Dim br As New BinaryReader(stream)
        Dim Length As Integer = stream.Length
        Try
            'Verify header
            If FromUTF8(br.ReadBytes(4)) <> "EUCI" Then
                Throw New Exception("Not a valid UCI file!")
            End If
            'Read basic header
            br.Read(Version, 0, 4)
            Created = FromUnix(br.ReadInt64())
            Modified = FromUnix(br.ReadInt64())
            'Read XL header
            Dim CheckLength As Integer = br.ReadInt32()
            ' Zero means the length was not recorded, which is what Save writes; any other value
            ' must equal the file length.
            If CheckLength <> 0 And CheckLength <> Length Then
                Throw New UnexpectedValueException(CheckLength, br.BaseStream.Position - 4)
            End If
            Dim XL_Size As Integer = br.ReadInt32()
            Model = FromUTF8(br.ReadBytes(32))
            ID = FromUTF8(br.ReadBytes(32))
            'Look for XL data
            Dim FrameID As String
            Dim FrameSize, FrameFlags As Integer
            Dim Text As String
            ' Frames are read until the offset XL_Size is reached; each starts with a 4-byte ID, a
            ' 4-byte size and 2 bytes of flags that are read but ignored.
            While stream.Position < XL_Size
                FrameID = FromUTF8(br.ReadBytes(4)) 'ID3v2 frame
                FrameSize = br.ReadInt32()
                FrameFlags = br.ReadInt16()
                ' Rejects a payload that would run past XL_Size; for example, with XL_Size 500 and
                ' the position at 400 after the frame header, a size of 120 is refused.
                If FrameSize < 0 Or FrameSize > XL_Size - stream.Position Then
                    Throw New Exception(FrameID & ": Invalid ID3 frame size!")
                End If
                Select Case FrameID
                    Case "APIC"
                        ' The cover keeps its own clone of the frame's byte range, so the outer
                        ' stream must be moved past the payload by hand.
                        PreviewStream = stream.Clone(stream.Position, FrameSize)
                        pPreviewImage = Image.FromStream(PreviewStream)
                        stream.Seek(FrameSize, SeekOrigin.Current)
                    Case "TAUT", "TCOM", "TTAG"
                        Text = FromUTF16(br.ReadBytes(FrameSize))
                        Select Case FrameID
                            Case "TAUT" : Author = Text
                            Case "TCOM" : Comments = Text
                            Case "TTAG" : Tags = Text
                        End Select
                    Case Else
                        Throw New Exception(FrameID & ": Unknown ID3 frame!")
                End Select
            End While
            'Found the SU data
            If stream.Position <> XL_Size Then Throw New Exception("ID3 data intrusion")
            ' The first int32 after XL_Size must match the SU signature, followed by an int32 of 1
            ' and an int16 of 0.
            If br.ReadInt32() <> 201413971 Then 'SU signature
                Throw New Exception("Invalid SU data signature")
            ElseIf br.ReadInt32 <> 1 Or br.ReadInt16() <> 0 Then
                Throw New Exception("Unsupported SU data")
            End If
            Dim CRC_value As Long = br.ReadInt64()
            CheckLength = br.ReadInt32()
            If CheckLength <> 0 And CheckLength <> Length Then
                Throw New UnexpectedValueException(CheckLength, br.BaseStream.Position - 4)
            End If
            Dim SU_Header_size As Integer = br.ReadInt32()
            ' The SU header is 10 bytes of signature fields, 8 of CRC, three int32s and 32 zero
            ' bytes, which totals 62.
            If SU_Header_size <> 62 Then Throw New Exception("Invalid SU header size")
            Dim SU_Data_size As Integer = br.ReadInt32()
            ' The SU data runs from XL_Size to 8 bytes before the end of the file, the last 8
            ' being the trailer Save writes.
            If SU_Data_size <> Length - XL_Size - 8 Then Throw New Exception("Invalid SU data size")
            ' All four 8-byte reads run because Or does not short-circuit, so exactly 32 bytes are
            ' consumed here.
            If br.ReadInt64() <> 0 Or br.ReadInt64() <> 0 Or br.ReadInt64() <> 0 Or br.ReadInt64() <> 0 Then Throw New Exception("Junk in SU data trunk")
            'Check CRC
            Dim CRC_stream As SplitStream = stream.Split(stream.Position, Length - stream.Position)
            ' The CRC covers everything from the end of the SU header to the end of the file,
            ' including the trailer.
            Dim CalcCRC As Long = Convert.ToInt64(CRC.CalculateCRC(CRC_stream))
            If CRC_value <> CalcCRC Then
                Throw New Exception("Invalid CRC!")
            End If
            'Read UCI data
            stream.Position = XL_Size + SU_Header_size
            ' Both 32-byte fields are NUL-padded; the second must equal the model read from the XL
            ' header.
            If FromUTF8(br.ReadBytes(32)) <> "UCI V0.2" Then
                Throw New Exception("Unsupported UCI version!")
            ElseIf Model <> FromUTF8(br.ReadBytes(32)) Then
                Throw New Exception("Model mismatch")
            End If
            ' The UCI body excludes the 62-byte SU header and the 8-byte trailer, the same sum
            ' Save patches in.
            Dim UCI_Size As Integer = Length - XL_Size - SU_Header_size - 8
            If br.ReadInt32() <> UCI_Size Then
                Throw New Exception("Invalid UCI data size")
            ElseIf br.ReadInt32() <> 0 Then
                Throw New Exception("Unsupported UCI data")
            End If
            Dim PackCount As Long = br.ReadInt32()
            ' Each table entry takes 4 bytes, so the count cannot exceed the remaining bytes
            ' divided by 4; a count of zero gives an empty ImagePacks array.
            If PackCount < 0 Or PackCount > (Length - stream.Position) \ 4 Then
                Throw New Exception("Invalid image pack count")
            End If
            ReDim ImagePacks(PackCount - 1)
            ' One extra slot holds the end of the data as a sentinel, so pack n spans PackAddr(n)
            ' to PackAddr(n + 1).
            Dim PackAddr(PackCount) As Integer
            PackAddr(PackCount) = SU_Data_size
            For n As Integer = 0 To PackCount - 1
                PackAddr(n) = br.ReadInt32()
            Next
            For n As Integer = 0 To PackCount - 1
                ' Addresses must be non-negative and non-decreasing up to the sentinel; an equal
                ' pair yields an empty pack.
                If PackAddr(n) < 0 Or PackAddr(n) > PackAddr(n + 1) Then
                    Throw New Exception("Invalid image pack address")
                End If
            Next
            'Split and parse data packs
            stream.Seek(SU_Data_size + XL_Size, SeekOrigin.Begin)
            For n As Integer = 0 To PackCount - 1
                ' Addresses are relative to XL_Size; with XL_Size 300 and addresses 146 and 500,
                ' the first pack starts at absolute offset 446 and is 354 bytes long.
                ImagePacks(n) = New ImagePack(stream.Split(PackAddr(n) + XL_Size, PackAddr(n + 1) - PackAddr(n)))
            Next
        Catch
            ' A refused file is closed before the error goes on.
            br.Close()
            Throw
        End Try
        'Clean up
        br.Close()
    End Sub
    Private Sub ReadUCIData(ByVal stream As Stream)
    End Sub
    ''' <summary>
    ''' Builds the whole file in memory, patching sizes and the CRC after the data is known, then
    ''' copies the buffer to the file in one step.
    ''' </summary>
    Public Sub Save(ByVal Filename As String)
        Dim stream As New SplitStream(New MemoryStream())
        Dim bw As New BinaryWriter(stream)
        ' This local hides the Model field, so this fixed string is written to both model slots.
        Dim Model As String = "YP-P2"
        'Write basic header
        bw.Write(&H49435545) 'EUCI
        ' Version must hold exactly 4 bytes, as the reader takes 4.
        bw.Write(Version)
        bw.Write(ToUnix(Created))
        bw.Write(ToUnix(Modified))
        ' Writes a zero length check, which the reader accepts.
        bw.Write(0)
        'Write XL header
        Dim XL_Sz_Ptr As Integer
        ' Position of the XL_Size placeholder, patched once the frames are written.
        XL_Sz_Ptr = stream.Position
        bw.Write(0)
        bw.Write(ToUTF8(Model, 32))
        bw.Write(ToUTF8(ID, 32))
        'Write cover art
        ' A cover or text that the file did not have is left out, as it was.
        If Not IsNothing(PreviewStream) Then
            ' The APIC frame uses the same 10-byte header that WriteFrame writes, followed by the
            ' cover's stored bytes.
            bw.Write(ToUTF8("APIC", -1))
            bw.Write(CInt(PreviewStream.Length))
            bw.Write(CShort(0))
            stream.Merge(PreviewStream)
        End If
        'Write ID3v2 stuff
        If Not IsNothing(Author) Then WriteFrame(bw, "TAUT", ToUTF16(Author))
        If Not IsNothing(Comments) Then WriteFrame(bw, "TCOM", ToUTF16(Comments))
        If Not IsNothing(Tags) Then WriteFrame(bw, "TTAG", ToUTF16(Tags))
        'Write SU signature
        Dim XL_Sz As Integer = stream.Position
        ' The XL size is the absolute offset where the frames end, so the SU section starts
        ' exactly there.
        stream.Position = XL_Sz_Ptr
        bw.Write(XL_Sz)
        stream.Position = XL_Sz
        bw.Write(201413971)
        bw.Write(1)
        bw.Write(CShort(0))

        ' Reserves 8 bytes for the CRC, which lies before the CRC range and so can be patched
        ' last.
        Dim SU_Pt_Ptr As Integer = stream.Position
        bw.Write(0L)
        bw.Write(0)
        ' Counts from XL_Sz: 10 signature bytes, 8 CRC, 4 length, 4 header size, 4 data size and
        ' 32 zero bytes give the 62.
        bw.Write(62)
        Dim SU_Sz_ptr As Integer = stream.Position
        bw.Write(0)
        ' Supplies the 32 zero bytes the reader demands at the end of the SU header.
        bw.Write(ToUTF8("", 32)) 'Model holder

        'Write UCI data
        Dim SU_Pt As Integer = stream.Position
        bw.Write(ToUTF8("UCI V0.2", 32))
        bw.Write(ToUTF8(Model, 32))
        ' Placeholder for the UCI body size, followed by the int32 0 and the pack count the reader
        ' checks.
        Dim SU_data_Ptr As Integer = stream.Position
        bw.Write(0)
        bw.Write(0)
        bw.Write(ImagePacks.Length)
        Dim ImageStreams(ImagePacks.Length - 1) As Stream
        ' The first pack starts after the 62-byte header plus 32 + 32 + 4 + 4 + 4 bytes of UCI
        ' fields (138), plus 4 bytes per table entry; with two packs it sits at 146 from XL_Sz.
        Dim Sz As Integer = 138 + ImagePacks.Length * 4
        For n As Integer = 0 To ImagePacks.Length - 1
            ' Each pack serializes itself fully first so its length is known before the next
            ' address is written.
            ImageStreams(n) = ImagePacks(n).Write()
            bw.Write(Sz)
            Sz += ImageStreams(n).Length
        Next
        For Each ImageStream As Stream In ImageStreams
            stream.Merge(ImageStream)
        Next
        ' The 8-byte trailer the reader excludes from the data size but includes in the CRC.
        bw.Write(201545043)
        bw.Write(1)
        Dim SU_Sz As Integer = stream.Position
        'Write SU sizes
        stream.Position = SU_Sz_ptr
        ' Matches the reader's SU_Data_size test: the file length less XL_Sz less 8.
        bw.Write(SU_Sz - XL_Sz - 8)
        stream.Position = SU_data_Ptr
        ' Matches the reader's UCI_Size: the SU data size less the 62-byte header.
        bw.Write(SU_Sz - XL_Sz - 62 - 8)
        'Write CRC & close
        Dim CRC_stream As SplitStream = stream.Split(SU_Pt, SU_Sz - SU_Pt)
        ' Computed only after both sizes are patched, since they lie inside the CRC range that
        ' starts at SU_Pt.
        Dim CalcCRC As Long = Convert.ToInt64(CRC.CalculateCRC(CRC_stream))
        CRC_stream.Close()
        stream.Position = SU_Pt_Ptr
        bw.Write(CalcCRC)
        'Write to file
        Dim OutFile As SplitStream = New SplitStream(File.Open(Filename, FileMode.Create))
        OutFile.Merge(stream)
        OutFile.Close()
        bw.Close()
    End Sub
    ''' <summary>
    ''' Writes a frame in the 10-byte header layout the reader parses: ID, payload length, then zero
    ''' flags.
    ''' </summary>
    Private Sub WriteFrame(ByVal Writer As BinaryWriter, ByVal Type As String, ByVal Data() As Byte)
        Writer.Write(ToUTF8(Type))
        Writer.Write(Data.Length)
        Writer.Write(CShort(0))
        Writer.Write(Data)
    End Sub
    ''' <summary>
    ''' With a length, the text is encoded into a zeroed buffer of that size; it must fit, and the
    ''' unused bytes stay NUL for FromUTF8 to trim.
    ''' </summary>
    Public Shared Function ToUTF8(ByVal Value As String, Optional ByVal Length As Integer = -1) As Byte()
        If Length = -1 Then Return UTF8.GetBytes(Value)
        Dim res(Length - 1) As Byte
        UTF8.GetBytes(Value, 0, Value.Length, res, 0)
        Return res
    End Function
    ''' <summary>
    ''' Trailing NULs are trimmed, so a 32-byte field holding "YP-P2" comes back as that 5-character
    ''' string.
    ''' </summary>
    Public Shared Function FromUTF8(ByVal Bytes() As Byte) As String
        Return UTF8.GetString(Bytes).TrimEnd(ChrW(0))
    End Function
    Public Shared Function ToUTF16(ByVal Value As String, Optional ByVal Length As Integer = -1) As Byte()
        If Length = -1 Then Return UTF16.GetBytes(Value)
        Dim res(Length - 1) As Byte
        UTF16.GetBytes(Value, 0, Value.Length, res, 0)
        Return res
    End Function
    Public Shared Function FromUTF16(ByVal Bytes() As Byte) As String
        Return UTF16.GetString(Bytes).TrimEnd(ChrW(0))
    End Function
    ''' <summary>
    ''' Date and epoch are treated alike, with no time zone; the fractional seconds are converted to
    ''' Long.
    ''' </summary>
    Private Function ToUnix(ByVal time As Date) As Long
        Return time.Subtract(New Date(1970, 1, 1)).TotalSeconds
    End Function
    Private Function FromUnix(ByVal time As Long) As Date
        ' For example, 86400 seconds gives 2 January 1970 at midnight.
        Return DateAdd(DateInterval.Second, time, New Date(1970, 1, 1))
    End Function
    ''' <summary>
    ''' Packs one color into 16 bits as 5 bits of red, 6 of green and 5 of blue, from the high bits
    ''' down.
    ''' </summary>
    Public Class Color16
        Public Value As Short
        Public Property Color() As Color
            Get
                ' Each field is scaled to 0 to 255 and rounded; a 5-bit value of 16 gives Round(16
                ' * 255 / 31), which is 132.
                Dim Blue As Integer = Round(((Value And &H1F) * 255) / 31)
                Dim Green As Integer = Round((((Value >> 5) And &H3F) * 255) / 63)
                Dim Red As Integer = Round((((Value >> 11) And &H1F) * 255) / 31)
                Return Color.FromArgb(Red, Green, Blue)
            End Get
            Set(ByVal value As Color)
                ' Channels are truncated, not rounded: red 200 becomes 25 and green 200 becomes
                ' 50, so a round trip can lose a few levels.
                Dim Blue As Short = Floor(value.B / 8)
                Dim Green As Short = CShort(Floor(value.G / 4)) << 5
                Dim Red As Short = CShort(Floor(value.R / 8)) << 11
                Me.Value = Red Or Green Or Blue
            End Set
        End Property
        Public Sub New(ByVal value As Short)
            Me.Value = value
        End Sub
    End Class
    ''' <summary>
    ''' Parses one image pack from its own range of the file and rebuilds the same layout in Write.
    ''' </summary>
    Public Class ImagePack
        Public ReadOnly Type As Integer, Name, Version As String, ParseTime As Long
        Public ReadOnly Images() As ImageContainer
        Public ReadOnly ColorData() As Color16
        Public Sub New(ByVal stream As SplitStream)
            Dim br As New BinaryReader(stream) 'BR stream
            Dim Length As Integer
            Dim Width, Height As Short, Depth, Size() As Integer 'Assign constants
            Dim Total, DecodeTime As Long
            Type = br.ReadInt32() 'Read the pack type
            Name = FromUTF8(br.ReadBytes(32)) 'Read the name of the image pack
            'Check pack family & serial number type numbers
            If Type.ToString("X4") <> ImageDef.GetString("type", "", Name) Then
                Throw New Exception("Image pack type mismatch!")
            End If
            Version = FromUTF8(br.ReadBytes(8)) 'Read the pack version number
            'Check version number for possible incompability
            If Version <> "V0.01" Then
                Throw New Exception("Unsupported image pack version! (" & Version & ")")
            End If
            Length = br.ReadInt32() 'Read length of color info
            ' The palette length is in bytes and must fit in the rest of the pack.
            If Length < 0 Or Length > stream.Length - stream.Position Then
                Throw New Exception("Invalid color data length!")
            End If
            ' Each palette entry takes two bytes, so a 64-byte palette gives 32 colors.
            ReDim ColorData(Length / 2 - 1)
            For n As Integer = 0 To ColorData.Length - 1
                ColorData(n) = New Color16(br.ReadInt16())
            Next 'Read the color data
            ' A nonzero int32 is True here, so any value but 0 is refused.
            If br.ReadInt32() Then Throw New Exception("Unsupported UCI data")
            ' Read ImageDatas
            Total = br.ReadInt32() 'Read number of image containers
            ' Each image header is 16 bytes and the data size field takes 4 more, which bounds the
            ' count.
            If Total < 0 Or Total > (stream.Length - stream.Position - 4) \ 16 Then
                Throw New Exception("Invalid image count!")
            End If
            ReDim Images(Total - 1)
            ReDim Size(Total)
            'Read image properties & position
            Size(Total) = br.ReadInt32()
            For n As Integer = 0 To Total - 1
                ' The first pass reads only each header's last field, the image's data offset.
                stream.Seek(12, SeekOrigin.Current)
                Size(n) = br.ReadInt32()
            Next
            ' The image data must fit in the pack, and the offsets must be non-negative and
            ' non-decreasing up to the total.
            If Size(Total) < 0 Or Size(Total) > stream.Length - stream.Position Then
                Throw New Exception("Invalid image data size!")
            End If
            For n As Integer = 0 To Total - 1
                If Size(n) < 0 Or Size(n) > Size(n + 1) Then
                    Throw New Exception("Invalid image data position!")
                End If
            Next
            Dim ImageStream As SplitStream = _
                stream.Split(stream.Position, Size(Total))
            ' Returns to the first header for a second pass that reads the remaining fields.
            stream.Seek(-16 * Total, SeekOrigin.Current)
            DecodeTime = 0
            For n As Integer = 0 To Total - 1
                'Verify header version
                If br.ReadInt32() <> 0 Then 'Check Header Version
                    Throw New Exception("Unexpected value in image header!")
                End If
                'Read header components
                Width = br.ReadInt16()
                Height = br.ReadInt16()
                ' This field is used as an index into Formats, where only 1, 3 and 5 hold a codec.
                Depth = br.ReadInt32()
                ' The data offset was already taken in the first pass.
                br.ReadInt32()

                Dim sw As Date = Now()
                ' Image n gets its own clone of its byte range; offsets 0 and 1200 with a total of
                ' 3000 give images of 1200 and 1800 bytes.
                Images(n) = New ImageContainer(ImageStream.Clone(Size(n), Size(n + 1) - Size(n)), _
                                                Width, Height, Depth) 'Create a new ImageContainer
                ' Sums the time spent building each container, mostly decoding, into ParseTime in
                ' milliseconds.
                DecodeTime += Now().Subtract(sw).TotalMilliseconds

            Next
            ImageStream.Close()
            ParseTime = DecodeTime
            br.Close()
        End Sub
        ''' <summary>
        ''' Serializes in the layout the constructor reads, taking each image's bytes from its Data
        ''' stream.
        ''' </summary>
        Public Function Write() As Stream
            Dim out As New SplitStream(New MemoryStream)
            Dim bw As New BinaryWriter(out)
            bw.Write(Type)
            bw.Write(ToUTF8(Name, 32))
            bw.Write(ToUTF8(Version, 8))
            'Write Palette
            bw.Write(ColorData.Length * 2)
            For Each c As Color16 In ColorData
                bw.Write(c.Value)
            Next
            bw.Write(0)
            bw.Write(Images.Length)
            ' Placeholder for the total image data size, patched once every length has been
            ' summed.
            Dim ImagesConfig As Integer = out.Position
            bw.Write(0)
            Dim pos As Integer = 0
            'Write images
            For Each Image As ImageContainer In Images
                ' A 16-byte header: version 0, width and height as Shorts, format index, then the
                ' running data offset.
                bw.Write(0)
                bw.Write(Image.Width)
                bw.Write(Image.Height)
                bw.Write(Image.Format)
                bw.Write(pos)
                pos += Image.Length
            Next
            out.Position = ImagesConfig
            ' Back-patches the summed length, then returns to the end to append the image bytes in
            ' header order.
            bw.Write(pos)
            bw.Seek(0, SeekOrigin.End)
            For Each ic As ImageContainer In Images
                out.Merge(ic.Data)
            Next
            ' Flushed but not closed, since closing the writer would close the stream returned to
            ' Save.
            bw.Flush()
            Return out
        End Function
    End Class
    ''' <summary>
    ''' Wraps one image's encoded bytes with its codec, keeping the decoded result and the source it
    ''' was encoded from.
    ''' </summary>
    Public Class ImageContainer
        Private SourceImage, CodedImage As Bitmap
        Public ReadOnly Width, Height As Short, Data As Stream
        Public Property Image() As Bitmap
            Get
                Return CodedImage
            End Get
            Set(ByVal value As Bitmap)
                ' Encodes a copy of the new bitmap into Data and decodes it back. If that fails,
                ' the previous source is re-encoded so Data and the displayed image match the old
                ' state, then the error is rethrown.
                Try
                    'Do the image processing
                    value = value.Clone(New Rectangle(Point.Empty, value.Size), value.PixelFormat)
                    pCodec.Encode(Data, value, Width, Height)
                    CodedImage = pCodec.Decode(Data, Width, Height)
                    SourceImage = value
                Catch ex As Exception
                    pCodec.Encode(Data, SourceImage, Width, Height)
                    CodedImage = pCodec.Decode(Data, Width, Height)
                    Throw ex
                End Try
            End Set
        End Property
        Private pCodec As ImageCodec
        Public ReadOnly Property Length() As Integer
            Get
                Return Data.Length
            End Get
        End Property
        Public Property Format() As Integer
            Get
                ' Gives the index of the current codec in Formats, or -1 if it is not in the
                ' table.
                Return Array.IndexOf(Formats, pCodec)
            End Get
            Set(ByVal value As Integer)
                Codec = UCI.Formats(value)
            End Set
        End Property
        Public Property Codec() As ImageCodec
            Get
                Return pCodec
            End Get
            Set(ByVal value As ImageCodec)
                'Try encoding the image to new format
                Try
                    ' Re-encodes the kept source with the new codec. A failure restores Data with
                    ' the old codec before the error goes on.
                    value.Encode(Data, SourceImage, Width, Height)
                    CodedImage = value.Decode(Data, Width, Height)
                    pCodec = value
                    'If success, update reference
                Catch ex As Exception
                    'Fail, rewind
                    pCodec.Encode(Data, SourceImage, Width, Height)
                    CodedImage = pCodec.Decode(Data, Width, Height)
                    Throw ex
                End Try
            End Set
        End Property
        ''' <summary>
        ''' Decodes the stored bytes right away, so a format with no codec in Formats fails here.
        ''' </summary>
        Public Sub New(ByVal data As Stream, ByVal width As Short, ByVal height As Short, ByVal format As Integer)
            '' Record passes variables
            Me.Data = data
            Me.Width = width
            Me.Height = height
            '' Assign coder
            pCodec = UCI.Formats(format)
            CodedImage = pCodec.Decode(data, width, height)
            ' The decoded image becomes the source, so a later codec change re-encodes from what
            ' was decoded.
            Me.SourceImage = CodedImage.Clone
        End Sub
        ''' <summary>
        ''' Saves the source image, not the re-decoded one.
        ''' </summary>
        Public Sub Export(ByVal Filename As String)
            SourceImage.Save(Filename)
        End Sub
    End Class

    ''' <summary>
    ''' Overwrites Error.txt in the current directory with the exception message and stack trace.
    ''' </summary>
    Public Shared Sub ErrorDump(ByVal ex As Exception)
        Dim writer As New StreamWriter("Error.txt")
        writer.WriteLine("Exception: " & ex.Message)
        writer.WriteLine()
        writer.WriteLine("=== Stack ===")
        writer.WriteLine(ex.StackTrace)
        writer.Close()
    End Sub
End Class

''' <summary>
''' A menu drawn as an image, with two switchable flags, a current selection, a redraw call and a
''' selection call by coordinates.
''' </summary>
Public Interface ISkinMenu
    ReadOnly Property Image() As Drawing.Image
    Property BestBuy() As Boolean
    Property CustomBG() As Boolean
    ReadOnly Property Selection() As Object
    Sub Refresh()
    Sub [Select](ByVal x As Integer, ByVal y As Integer)
End Interface
