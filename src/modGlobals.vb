Module modGlobals
    ''' <summary>
    ''' The bytes of the file being read: Main fills it from the command line and clsExifReader parses it.
    ''' </summary>
    Public ExifTemp() As Byte
End Module
