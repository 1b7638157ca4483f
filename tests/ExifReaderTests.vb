Imports Tag = rEXIF.clsExifReader.ExifTagEnum

Public Class ExifReaderTests
    <Theory>
    <InlineData(New Byte() {&H47, &H49, &H46, &H38, &H39, &H61})>
    <InlineData(New Byte() {&HFF, &HD8, &HFF, &HE0, 0, 2, &HFF, &HD9})>
    <InlineData(New Byte() {&HFF, &HD8, &HFF, &HE1, 0, 8, &H68, &H74, &H74, &H70, 0, 0, &HFF, &HD9})>
    Public Sub RefusesAFileWithoutAnExifBlock(ByVal file As Byte())
        ' Not a JPEG, a JPEG without APP1, and an APP1 block that holds something else than Exif,
        ' each read by a reader that has just read a photo, as Main reuses its reader.
        Dim reader As New clsExifReader
        ExifTemp = New TestJpeg(True).Bytes()
        reader.ExifLoad("first.jpg")
        ExifTemp = file
        Assert.False(reader.ExifLoad("photo.jpg"))
    End Sub

    <Theory>
    <InlineData(True, Tag.ComponentsConfiguration, New Byte() {1, 2, 3, 0}, "Y-Cb-Cr")>
    <InlineData(False, Tag.ComponentsConfiguration, New Byte() {1, 2, 3, 0}, "Y-Cb-Cr")>
    <InlineData(False, Tag.ComponentsConfiguration, New Byte() {4, 5, 6, 0}, "R-G-B")>
    <InlineData(True, Tag.ComponentsConfiguration, New Byte() {0, 0, 0, 0}, "Unknown components config")>
    <InlineData(False, Tag.FileSource, New Byte() {1}, "Unknown file source")>
    <InlineData(True, Tag.UserComment, New Byte() {&H55, &H4E, &H49, &H43, &H4F, &H44, &H45, 0, &H48, &H69, 0, 0}, "Hi")>
    <InlineData(False, Tag.UserComment, New Byte() {&H55, &H4E, &H49, &H43, &H4F, &H44, &H45, 0, &H48, &H69, 0, 0}, "Hi")>
    Public Sub DecodesUndefinedTags(ByVal intel As Boolean, ByVal tag As Integer, ByVal value As Byte(), ByVal expected As String)
        ' UserComment drops its 8-byte charset prefix and the padding after the text.
        Dim jpeg As New TestJpeg(intel)
        jpeg.Undefined(jpeg.ExifIfd, tag, value)
        ExifTemp = jpeg.Bytes()
        Dim reader As New clsExifReader
        Assert.True(reader.ExifLoad("photo.jpg"))
        Assert.Equal(expected, reader(tag))
    End Sub
End Class
