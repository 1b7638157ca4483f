Imports System.IO
Imports System.Text

''' <summary>
''' Builds a small JPEG file whose Exif block is written in Intel (II) or Motorola (MM) byte order, for
''' the tests: IFD0, IFD1 and, where it holds tags, the Exif sub-IFD that IFD0's ExifOffset tag points to.
''' </summary>
Friend Class TestJpeg
    Private ReadOnly intel As Boolean
    ''' <summary>
    ''' Each entry is {tag, format, count, data}; data is Nothing only for the ExifOffset entry that
    ''' Bytes adds, whose value Bytes fills in.
    ''' </summary>
    Friend ReadOnly Ifd0 As New List(Of Object()), Ifd1 As New List(Of Object()), ExifIfd As New List(Of Object())

    Sub New(ByVal intel As Boolean)
        Me.intel = intel
    End Sub

    ''' <summary>
    ''' On a little-endian host GetBytes puts the low byte first, so Take keeps the low bytes: 640
    ''' with size 2 gives 80 02, reversed to 02 80 for Motorola, and -7 with size 4 gives F9 FF FF
    ''' FF.
    ''' </summary>
    Private Function Number(ByVal value As Long, ByVal size As Integer) As Byte()
        Dim bytes = BitConverter.GetBytes(value).Take(size).ToArray()
        If Not intel Then Array.Reverse(bytes)
        Return bytes
    End Function

    Sub Add(ByVal ifd As List(Of Object()), ByVal tag As Integer, ByVal format As Integer, ByVal count As Integer, ByVal data As Byte())
        ifd.Add(New Object() {tag, format, count, data})
    End Sub
    Sub Text(ByVal ifd As List(Of Object()), ByVal tag As Integer, ByVal value As String)
        ' The count includes the null, so a Make of "Acme" has count 5 and its bytes go to the
        ' data area.
        Add(ifd, tag, 2, value.Length + 1, Encoding.ASCII.GetBytes(value & vbNullChar))
    End Sub
    Sub [Short](ByVal ifd As List(Of Object()), ByVal tag As Integer, ByVal value As Integer)
        Add(ifd, tag, 3, 1, Number(value, 2))
    End Sub
    Sub Rational(ByVal ifd As List(Of Object()), ByVal tag As Integer, ByVal numerator As Integer, ByVal denominator As Integer, Optional ByVal format As Integer = 5)
        Add(ifd, tag, format, 1, Number(numerator, 4).Concat(Number(denominator, 4)).ToArray())
    End Sub
    Sub Undefined(ByVal ifd As List(Of Object()), ByVal tag As Integer, ByVal value As Byte())
        Add(ifd, tag, 7, value.Length, value)
    End Sub

    Function Bytes() As Byte()
        ' Bytes works on a copy of IFD0, so calling it again does not add a second ExifOffset
        ' entry.
        Dim first = Ifd0.ToList()
        If ExifIfd.Count > 0 Then first.Add(New Object() {clsExifReader.ExifTagEnum.ExifOffset, 4, 1, Nothing})
        ' Offsets count from the II or MM header: 8 header bytes, then each IFD takes 6 bytes plus
        ' 12 per entry. Photo's IFD0 has 5 entries, so IFD1 starts at 74 and the sub-IFD at 92,
        ' and the sub-IFD's 15 entries put the data at 278.
        Dim ifd1Offset = 8 + 6 + 12 * first.Count, exifOffset = ifd1Offset + 6 + 12 * Ifd1.Count
        Dim dataOffset = exifOffset + 6 + 12 * ExifIfd.Count
        Dim tiff As New List(Of Byte)(Encoding.ASCII.GetBytes(If(intel, "II", "MM")))
        Dim data As New List(Of Byte)
        tiff.AddRange(Number(42, 2).Concat(Number(8, 4)))
        For Each ifd In {New Object() {first, ifd1Offset}, New Object() {Ifd1, 0}, New Object() {ExifIfd, 0}}
            tiff.AddRange(Number(ifd(0).Count, 2))
            For Each entry In ifd(0)
                Dim value As Byte() = If(entry(3), Number(exifOffset, 4))
                tiff.AddRange(Number(entry(0), 2).Concat(Number(entry(1), 2)).Concat(Number(entry(2), 4)))
                If value.Length <= 4 Then
                    ' Short values are stored left-justified in the 4-byte field; New Byte(3 - 2)
                    ' {} adds the 2 zero bytes, and a 4-byte value gets none.
                    tiff.AddRange(value.Concat(New Byte(3 - value.Length) {}))
                Else
                    tiff.AddRange(Number(dataOffset + data.Count, 4))
                    data.AddRange(value)
                End If
            Next
            tiff.AddRange(Number(ifd(1), 4))
        Next
        tiff.AddRange(data)
        Dim app1 = Encoding.ASCII.GetBytes("Exif" & vbNullChar & vbNullChar).Concat(tiff).ToArray()
        Return New Byte() {&HFF, &HD8, &HFF, &HE1, (app1.Length + 2) \ 256, (app1.Length + 2) Mod 256}.Concat(app1).Concat({&HFF, &HD9}).ToArray()
    End Function

    Function Save() As String
        Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".jpg")
        IO.File.WriteAllBytes(file, Bytes())
        Return file
    End Function
End Class
