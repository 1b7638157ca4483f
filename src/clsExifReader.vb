Class clsExifReader
    Private Offset2IFD0 As Integer, Offset2APP1 As Integer, Offset2TIFF As Integer, APP1Length As Integer
    Private Offset2NextIFD As Integer
    Private aryIFDDir(-1) As IFD_Data
    Private Offset2ExifSubIFD As Integer

    Private strCurrFile As String ' filename associated w/ this ExifFile
    Private IsLoaded As Boolean ' have we actually loaded and parsed on a pic?
    Private boRL As Boolean ' True = R-to-L (Intel byte order)
    Private Const maxStrLgth As Integer = 60

#Region " Public Properties "
    ''' <summary>
    ''' This array, organized & sequenced per the ExifTagEnum, holds the details on parsed Exif tags.
    ''' </summary>
    ''' <value></value>
    ''' <remarks>In addition to the value of the tag, can get the Tag Offset and Byte Array offset</remarks>
    Default Public ReadOnly Property ExifTagValue(ByVal ExifTag As ExifTagEnum) As String
        Get
            Dim i As Integer, strRtn As String = ""
            If ExifTag = Nothing Then
                strRtn = ""
            Else
                For i = 1 To UBound(aryIFDDir)
                    If aryIFDDir(i).Tag_No = ExifTag Then
                        strRtn = aryIFDDir(i).Value : Exit For
                    End If
                Next
            End If
            Return strRtn
        End Get
    End Property
    Public ReadOnly Property BtAryOffset(Optional ByVal ExifTag As ExifTagEnum = Nothing) As UInt32
        Get
            Dim i As Integer, u32Rtn As UInt32 = 0
            If ExifTag = Nothing Then
                u32Rtn = 0
            Else
                For i = 1 To UBound(aryIFDDir)
                    If aryIFDDir(i).Tag_No = ExifTag Then
                        u32Rtn = aryIFDDir(i).TagOffset
                        Exit For
                    End If
                Next
            End If
            Return u32Rtn
        End Get
    End Property

#End Region

#Region " Structure Data Areas "

    Private Structure IFD_Data
        Public Tag_No As ExifTagEnum
        Public Data_Format As ExifFormatEnum
        Public TagCount As Integer
        Public Offset_To_Value As Integer
        Public Value As String
        Public TagOffset As UInt32
    End Structure

    Private Enum ExifFormatEnum
        fmtBYTE = 1
        fmtSTRING = 2
        fmtSHORT = 3
        fmtLONG = 4
        fmtRATIONAL = 5
        fmtSBYTE = 6
        fmtUNDEFINED = 7
        fmtSSHORT = 8
        fmtSLONG = 9
        fmtSRATIONAL = 10
        fmtSINGLE = 11
        fmtDOUBLE = 12
    End Enum

    Public Enum ExifTagEnum
        ' as recommended by Exif 2.2 spec
        ' IFD: Image File Directory
        ' From IFD 0 (primary image data), see section 4.6.8:
        ImageDescription = &H10E        'Image title/description (270)
        Make = &H10F                    'Image input equipment manuf (271)
        Model = &H110                   'Image input equipment model (272)
        Orientation = &H112             'orientation of image (274)
        XResolution = &H11A             'Image resolution in width dir (282)
        YResolution = &H11B             'Image resolution in height dir (283)
        ResolutionUnit = &H128          'Unit of X & Y res: 2=inch, 3=cm (296)
        Software = &H131                'Software used (305)
        DateTime = &H132                'File change date & time (306)
        WhitePoint = &H13E              'White Point (318)
        PrimaryChromaticities = &H13F   'Primary Chrom of input equip (319)
        YCbCrCoefficients = &H211       'Color space transformation matrix coef (529)
        YCbCrPositioning = &H213        'Pos of chrominance & lum comp (531)
        ReferenceBlackWhite = &H214     'Pair of black & white ref val (532)
        Copyright = &H8298              'Image copyright (33432)
        ExifOffset = &H8769             'Exif Sub IFD offset (34665)
        ' From Sub IFD:
        ExposureTime = &H829A              'Exposure time, given in sec (33434)
        FNumber = &H829D                   'F number (33437)
        ExposureProgram = &H8822           'Exposure program (34850)
        ISOSpeedRatings = &H8827           'Image ISO sensitivity value (34855)
        ExifVersion = &H9000               'Version of Exif supported (36864)
        DateTimeOriginal = &H9003          'Date & time image was created (36867)
        DateTimeDigitized = &H9004         'Date & time image was digitized (36868)
        ComponentsConfiguration = &H9101   'Meaning of each component'Bitmap   Integer   (37121)
        CompressedBitsPerPixel = &H9102    'Image compression mode (37122)
        ShutterSpeedValue = &H9201         'Shutter speed (37377)
        ApertureValue = &H9202             'Ratio of 35mm film focal distance to lens actual focal distance (37378)
        BrightnessValue = &H9203           'Value of brightness (37379)
        ExposureBiasValue = &H9204         'Exposure bias (37380)
        MaxApertureValue = &H9205          'Smallest value of F number (37381)
        SubjectDistance = &H9206           'Dist from 1st pt of obj to the subj (37382)
        MeteringMode = &H9207              'Method for measuring exposure (37383)
        LightSource = &H9208               'Kind of light source (37384)
        Flash = &H9209                     'Flash use status (37385)
        FocalLength = &H920A               'Lens actual focal length (37386)
        MakerNote = &H927C                 'Manufacturer information (37500)
        UserComment = &H9286               'User comments (37510)
        SubsecTime = &H9290                           'Subseconds to DateTime (37520)
        SubsecTimeOriginal = &H9291                   'Subseconds to DateTimeOriginal (37521)
        SubsecTimeDigitized = &H9292                  'Subseconds to DateTimeDigitized (37522)
        FlashPixVersion = &HA000                      'Version of FlashPix (40960)
        ColorSpace = &HA001                           'Color space info tag (40961)
        ExifImageWidth = &HA002                       '40962
        ExifImageHeight = &HA003                      '40963
        RelatedSoundFile = &HA004                     '40964
        ExifInteroperabilityOffset = &HA005           'Exif Interoperability Sub IFD (40965)
        FocalPlaneXResolution = &HA20E                'CCD (41486)
        FocalPlaneYResolution = &HA20F                'CCD (41487)
        FocalPlaneResolutionUnit = &HA210             '(41488)
        ExposureIndex = &HA215                        'Current value of ISO (41493)
        SensingMethod = &HA217                        '(41495)
        FileSource = &HA300                           '(41728)
        SceneType = &HA301                            'Type of image scene (41729)
        CFAPattern = &HA302                           'Subj color filter array (41730)
        ' From Interoperability IFD : (40965)
        InteroperabilityIndex = &H1                 'Name of InterOp inter-op format (1)
        InteroperabilityVersion = &H2               'Inter operability version (2)
        RelatedImageFileFormat = &H1000             'File format of old data image file (4096)
        RelatedImageWidth = &H1001                  'Width of old data image file (4097)
        RelatedImageLength = &H1002                 'Length of old data image file (4098)
        ' IFD 1 is used for thumbnail data
        ImageWidth = &H100          'image width (256)
        ImageHeight = &H101         'image length (257)
        BitsPerSample = &H102       '(258)
        Compression = &H103         'compression scheme (259)
        PhotometricInterpretation = &H106   '(262)
        StripOffsets = &H111        '(273)
        SamplePerPixel = &H115      '(277)
        RowsPerStrip = &H116        '(278)
        StripByteCounts = &H117     '(279)
        XResolution2 = &H11A        '(282)
        YResolution2 = &H11B        '(283)
        PlanarConfiguration = &H11C 'Image data arrangement (284)
        ResolutionUnit2 = &H128     'Unit of X and Y resolution (296)
        JPEGInterchangeFormat = &H201           'Offset to Thumbnail JPEG SOI (513)
        JPEGInterchangeFormatLength = &H202     '(514)
        YCbCrCoeffecients = &H211   '(529)
        YCbCrSubSampling = &H212    'Subsampling ratio of Y to C (530)
        YCbCrPositioning2 = &H213   'Y and C positioning (531)
        ReferenceBlackWhite2 = &H214 '1st 3 positive & last 3 neg? (532)
        ' From TIFF Rev. 6.0, attribute info also used in Exif
        NewSubfileType = &HFE                           '(254)
        SubfileType = &HFF                              '(255)
        TransferFunction = &H12D                        '(301)
        Artist = &H13B                                  '(315)
        Predictor = &H13D                               '(317)
        TileWidth = &H142                               '(322)
        TileLength = &H143                              '(323)
        TileOffsets = &H144                             '(324)
        TileByteCounts = &H145                          '(325)
        SubIFDs = &H14A                                 '(330)
        JPEGTables = &H15B                              '(347)
        CFARepeatPatternDim = &H828D                    'Dim of Color Filter Array (33421)
        CFAPattern2 = &H828E                            'Color filter array geomet construct (33422)
        BatteryLevel = &H828F                           '(33423)
        IPTC_NAA = &H83BB                               '(33723)
        InterColorProfile = &H8773                      '(34675)
        SpectralSensitivity = &H8824                    '(34852)
        GPSInfo = &H8825                                '(34853)
        OECF = &H8828                                   'Opto-Electric Conv Function (34856)
        Interlace = &H8829                              'ID indic bc space TIFF not used (34857)
        TimeZoneOffset = &H882A                         'Difference from local time (34858)
        SelfTimerMode = &H882B                          '(34859)
        FlashEnergy = &H920B                            '(37387)
        SpatialFrequencyResponse = &H920C               '(37388)
        Noise = &H920D                                  '(37389)
        ' IPTC is input image processing
        ImageNumber = &H9211                            '(37393)
        SecurityClassification = &H9212                 '(37394)
        ImageHistory = &H9213                           '(37395)
        SubjectLocation = &H9214                        '(37396)
        ExposureIndex2 = &H9215                         '(37397)
        TIFFEPStandardID = &H9216                       '(37398)
        FlashEnergy2 = &HA20B                           '(41483)
        SpatialFrequencyResponse2 = &HA20C              '(41484)
        SubjectLocation2 = &HA214                       '(41492)
    End Enum

#End Region

#Region " My Methods "
#Region " Loading OS File to Byte Array Buffer "
    Public Function ExifLoad(ByVal picFile As String) As Boolean
        ' using file picfile, load the exif tags
        ' Exif data is loaded into the global byte array "ExifTemp"
        Offset2APP1 = 0 : Offset2ExifSubIFD = 0 ' offsets found in the previous photo must not carry over
        If InspectByteArray() = False Then IsLoaded = False : Return False
        IsLoaded = True ' a parse error while the tags are read sets it back to False
        strCurrFile = picFile
        Call subRtoLTest() ' get boRL value
        '
        ' find offset to Exif data in the byte array
        ' find an Exif header
        If boRL Then
            Offset2IFD0 = BitConverter.ToInt32(ExifTemp, Offset2APP1 + 14)
        Else
            ' False = L-to-R
            Offset2IFD0 = fnBA2Nbr(Offset2APP1 + 14, 4, True)
        End If
        '
        ' load [stage] the tags
        ReDim aryIFDDir(-1)
        GetTags(Offset2TIFF + Offset2IFD0)

        Return IsLoaded
    End Function
#End Region

    Private Function InspectByteArray() As Boolean
        Dim i As Integer
        ' general housekeeping
        If UBound(ExifTemp) < 1 OrElse ExifTemp(0) <> 255 OrElse ExifTemp(1) <> 216 Then Return False ' X'FF D8 = JPEG SOI = start of image
        ' need to find X'FF E1' in the byte array (E0 & E1 are the only APP0 & APP1 markers)
        For i = 2 To UBound(ExifTemp) - 1
            If ExifTemp(i) = 255 And ExifTemp(i + 1) = 225 Then Offset2APP1 = i : Exit For
        Next
        If Offset2APP1 = 0 Then Return False ' no Exif data at all
        '
        ' start-up offset set
        Offset2TIFF = Offset2APP1 + 10 ' skip APP1 marker (3 bytes), app1 length (2 bytes)
        '
        ' verify we have Exif APP1 marker
        APP1Length = ExifTemp(Offset2APP1 + 2) * &H100 + ExifTemp(Offset2APP1 + 3) ' length of Exif section
        If Chr(ExifTemp(Offset2APP1 + 4)) & Chr(ExifTemp(Offset2APP1 + 5)) & Chr(ExifTemp(Offset2APP1 + 6)) & Chr(ExifTemp(Offset2APP1 + 7)) <> "Exif" Then
            Return False ' APP1 is for something else, not Exif
        End If
        Return True
    End Function

    Private Sub subRtoLTest()
        If Hex(ExifTemp(Offset2TIFF)) = "49" Then
            boRL = True
        Else
            boRL = False
        End If
    End Sub

    Private Sub GetTags(ByRef Offset As Integer)
        Dim ArrayIndex As Integer, TagCount As Integer, aryIFDIndex As Integer
        Dim i As Integer, tmp32 As Int32
        Dim BytesPerValue As Integer
        Dim boHasProcessedSubIFD As Boolean ' processed IFDSub (exif), now need Interop SubIFD
        Dim visitedIFDs As New System.Collections.Generic.HashSet(Of Integer) ' IFD offsets already read

        ' 'Next part of data structure tells how many values in this subIFD
        ' '   0-3 Index of the IFD: useful for CCD RAW files
        ' '   4-5 Field tag, searchable 
        ' '   6-7 Tag data format
        ' '   8-11 How many values, or how long is a Field, in other words 
        ' '   a null (X'00' x 4 or x'00000000') in the value/offset of the last IFD means stop reading the IFD
        Try
            Do
                If Offset < 0 OrElse Not visitedIFDs.Add(Offset) Then Exit Do ' an IFD chain must not point back to an IFD already read
                If boRL Then
                    TagCount = ExifTemp(Offset + 1) * &H100 + ExifTemp(Offset + 0)
                Else
                    TagCount = ExifTemp(Offset + 0) * &H100 + ExifTemp(Offset + 1)
                End If
                If Offset + 2 + TagCount * 12 > ExifTemp.Length Then Exit Do ' directory entries must lie within the buffer

                If UBound(aryIFDDir) >= 0 Then aryIFDIndex = UBound(aryIFDDir) Else aryIFDIndex = 0
                ArrayIndex = aryIFDIndex + TagCount
                ReDim Preserve aryIFDDir(ArrayIndex)

                ' get the 12-byte directory
                For i = 1 To TagCount
                    With aryIFDDir(aryIFDIndex + i)
                        .TagOffset = 0

                        If boRL Then ' True = R-to-L
                            .Tag_No = BitConverter.ToUInt16(ExifTemp, Offset + 2 + (i - 1) * 12 + 0)
                            .Data_Format = BitConverter.ToUInt16(ExifTemp, Offset + 2 + (i - 1) * 12 + 2)
                            .TagCount = BitConverter.ToInt32(ExifTemp, Offset + 2 + (i - 1) * 12 + 4)

                            Select Case .Data_Format 'determine value length (in bytes)
                                Case ExifFormatEnum.fmtBYTE, ExifFormatEnum.fmtSBYTE
                                    BytesPerValue = 1
                                    If (.TagCount * BytesPerValue) <= 4 Then
                                        .Value = "Hex: " & Hex(ExifTemp(Offset + 2 + (i - 1) * 12 + 8)) & " " & Hex(ExifTemp(Offset + 2 + (i - 1) * 12 + 9)) & " " & Hex(ExifTemp(Offset + 2 + (i - 1) * 12 + 10)) & " " & Hex(ExifTemp(Offset + 2 + (i - 1) * 12 + 11))
                                    Else ' stored in .offset_to_value (3rd & 4th bytes are still FFFF)
                                        .Offset_To_Value = BitConverter.ToInt32(ExifTemp, Offset + 2 + (i - 1) * 12 + 8)
                                        .Value = "Hex: "
                                        For ArrayIndex = 0 To .TagCount - 1
                                            .Value &= Hex(ExifTemp(Offset2TIFF + .Offset_To_Value + ArrayIndex)) & " "
                                        Next
                                    End If

                                Case ExifFormatEnum.fmtSTRING ' .Data_Format = 2
                                    '-------------------------------------------
                                    'string = null-terminated char string
                                    'If TagCount is 5 or less, then byte field contains 5 ASCII chars
                                    'Components: Integer (ISO-646 -- only uses the gillions of valid 7-bit char subset of UTF-8)
                                    'ex: 6Fh = o, 43h = C, 48h = H, 41h = A, 79h = y
                                    'or you can simply use "FF" as the 2nd, 3rd, and 4th bytes in the data field
                                    '-------------------------------------------

                                    If .TagCount <= 4 Then
                                        .Value = ""
                                        For ArrayIndex = 0 To .TagCount - 2
                                            .Value &= Chr(ExifTemp(Offset + 2 + (i - 1) * 12 + 8 + ArrayIndex))
                                        Next
                                        .TagOffset = Offset + 2 + (i - 1) * 12 + 8
                                    Else ' stored in .offset_to_value
                                        .Offset_To_Value = BitConverter.ToInt32(ExifTemp, Offset + 2 + (i - 1) * 12 + 8)
                                        tmp32 = .TagCount
                                        If tmp32 > maxStrLgth + 1 Then tmp32 = maxStrLgth + 1 ' had to revert some, with .value, back to chr(4 byte array) 'cause unicode
                                        For ArrayIndex = 0 To tmp32 - 2 ' -1 accounts for ordinal; -2 accounts for null terminated string
                                            .Value &= Chr(ExifTemp(Offset2TIFF + .Offset_To_Value + ArrayIndex))
                                        Next ' ArrayIndex
                                        .TagOffset = Offset2TIFF + .Offset_To_Value
                                        If ExifTemp(Offset2TIFF + .Offset_To_Value + tmp32 - 1) <> 0 Then .Value &= Chr(ExifTemp(Offset2TIFF + .Offset_To_Value + tmp32 - 1))
                                    End If

                                Case ExifFormatEnum.fmtUNDEFINED
                                    .Value = "" ' there are no undefined types in this exif file
                                    If .TagCount <= 4 Then ' stored as string of length TagCount (max = 3) (should be using "FF FF FF FF")
                                        For ArrayIndex = 0 To .TagCount - 1
                                            .Value &= Chr(ExifTemp(Offset + 2 + (i - 1) * 12 + 8 + ArrayIndex))
                                        Next
                                        .TagOffset = Offset + 2 + (i - 1) * 12 + 8
                                        Select Case .Tag_No
                                            Case ExifTagEnum.ComponentsConfiguration
                                                If InStr(.Value, Chr(&H2)) Then .Value = "Y-Cb-Cr" Else If InStr(.Value, Chr(4)) Then .Value = "R-G-B" Else .Value = "Unknown components config"
                                            Case ExifTagEnum.FileSource
                                                If InStr(.Value, Chr(&H3)) Then .Value = "DSC: digital still camera" Else .Value = "Unknown file source"
                                            Case ExifTagEnum.SceneType
                                                If InStr(.Value, Chr(&H1)) Then .Value = "Directly photographed image" Else .Value = "Unknown scene type"
                                        End Select
                                    Else ' stored in .offset_to_value
                                        .Offset_To_Value = BitConverter.ToInt32(ExifTemp, Offset + 2 + (i - 1) * 12 + 8)
                                        tmp32 = .TagCount
                                        If tmp32 > maxStrLgth + 1 Then tmp32 = maxStrLgth + 1 ' had to revert some, with .value, back to chr(4 byte array) 'cause unicode
                                        If .Tag_No = ExifTagEnum.UserComment Then ' the 1st 8 bytes of .offset_to_data will be letters representing encoding type (ASCII is common)
                                            For ArrayIndex = 8 To tmp32 - 1 ' so we start at 8
                                                .Value &= Chr(ExifTemp(Offset2TIFF + .Offset_To_Value + ArrayIndex))
                                            Next ' ArrayIndex
                                            .TagOffset = Offset2TIFF + .Offset_To_Value + 8
                                        Else
                                            For ArrayIndex = 0 To tmp32 - 1
                                                .Value &= Chr(ExifTemp(Offset2TIFF + .Offset_To_Value + ArrayIndex))
                                            Next ' ArrayIndex
                                            .TagOffset = Offset2TIFF + .Offset_To_Value
                                        End If
                                    End If

                                Case ExifFormatEnum.fmtSHORT, ExifFormatEnum.fmtSSHORT
                                    'short = unsigned 16-bit:
                                    '       0 to (2^16) - 1 = 65535
                                    'sshort = signed 16-bit:
                                    '       - (2^15) to (2^15) - 1 = -32768 to 32767
                                    BytesPerValue = 2
                                    If (.TagCount * BytesPerValue) <= 4 Then ' stored in place
                                        .Value = CStr(BitConverter.ToUInt16(ExifTemp, Offset + 2 + (i - 1) * 12 + 8))
                                    Else ' stored as pointer
                                        .Offset_To_Value = System.BitConverter.ToInt32(ExifTemp, Offset + 2 + (i - 1) * 12 + 8)
                                        For ArrayIndex = 0 To .TagCount - 1
                                            .Value &= BitConverter.ToUInt16(ExifTemp, Offset2TIFF + .Offset_To_Value + ArrayIndex * BytesPerValue) & " "
                                        Next
                                    End If

                                Case ExifFormatEnum.fmtLONG, ExifFormatEnum.fmtSLONG
                                    'long = unsigned 32-bit:
                                    '       0 to (2^32) - 1 = 4294967295
                                    'sshort = signed 32-bit:
                                    '       - (2^31) to (2^31) - 1 = -2147483648 to 2147483647
                                    BytesPerValue = 4
                                    If (.TagCount * BytesPerValue) <= 4 Then
                                        .Value = CStr(BitConverter.ToInt32(ExifTemp, Offset + 2 + (i - 1) * 12 + 8))
                                    Else ' stored as pointer
                                        .Offset_To_Value = BitConverter.ToInt32(ExifTemp, Offset + 2 + (i - 1) * 12 + 8)
                                        For ArrayIndex = 0 To .TagCount - 1
                                            .Value &= BitConverter.ToInt32(ExifTemp, Offset2TIFF + .Offset_To_Value + ArrayIndex * BytesPerValue) & " "
                                        Next
                                    End If

                                Case ExifFormatEnum.fmtSRATIONAL, ExifFormatEnum.fmtRATIONAL
                                    '---------------------------
                                    'rational = two longs, first is numerator, second is denominator
                                    '       0 to (2^(32*2) - 1 = 18446744073709551615
                                    '       (994967295/1000000000)
                                    'srational = two slongs, first is numerator, second is denominator
                                    '       - (2^(31*2)) to (2^(31*2)) - 1 = (-18446744073709551615 to 18446744073709551615
                                    '       -(2147483648/2147483648) to (2147483647/2147483647)
                                    '---------------------------
                                    BytesPerValue = 8
                                    .Offset_To_Value = BitConverter.ToInt32(ExifTemp, Offset + 2 + (i - 1) * 12 + 8)
                                    .Value = CStr(BitConverter.ToInt32(ExifTemp, Offset2TIFF + .Offset_To_Value)) & "/" & CStr(BitConverter.ToInt32(ExifTemp, Offset2TIFF + .Offset_To_Value + 4))
                                    'VB's Format function does not handle negatives correctly for delimited numbers (i.e., displays -0 instead of 0)

                                Case Else
                                    .Value = "" ' does not yet handle .Format 12 (fmtDOUBLE)
                            End Select
                        Else ' False = L-to-R
                            '-----------------------------------------------------------
                            '0-1 Tag field
                            '----------------------------------------
                            '0-1 Field tag
                            '       Searchable in Exif.SubIFD, can have more than one offset
                            '2-3 Tag data format
                            '   1 = unsigned byte                  = .fmtByte
                            '   2 = ASCII strings (7-bit)          = .fmtString
                            '   3 = unsigned 16-bit (short) integer= .fmtShort
                            '   4 = unsigned 32-bit (long) integer = .fmtLong
                            '   5 = 2 longs: unsigned/unsigned fraction (numerator/denominator)   
                            '       = .fmtRational
                            '      (Note: in Motorola byte align, most sig is 1st & 5th)
                            '   6 = signed byte                                                     Exif/2.2 - Defines in terms of 2's complement?
                            '       = .fmtSByte
                            '   7 = undefined: any byte format         = .fmtUndefined
                            '   8 = signed 16-bit (short) integer
                            '       = .fmtSShort
                            '   9 = signed 32-bit (long) integer       = .fmtSLong
                            '   10 = 2 longs: signed/signed fraction   = .fmtSRational
                            '   11 = 32 bit IEEE floating point (single)
                            '       = .fmtSingle
                            '       eee.eeee, x'5E64 = 95.392
                            '   12 = 64 bit IEEE floating point (double)
                            '       = .fmtDouble
                            '       eee.eeee, x'404BCFB10D42EC19 = 54.93791020010734


                            '4-7 Number of components TagCount as Unsigned integer  Length (in bytes) of the tagged data or number of max-3-length elements
                            '   if Number of components x Unit length <= 4, then the tags are stored here
                            '   else it is an offset: x?? to location
                            '8-11 Tag data (tag value or offset to where the Tag value begins)

                            '--------------------------------------------------------------------------------------------------
                            .Tag_No = ExifTemp(Offset + 2 + (i - 1) * 12 + 0) * &H100 + ExifTemp(Offset + 2 + (i - 1) * 12 + 1)
                            .Data_Format = ExifTemp(Offset + 2 + (i - 1) * 12 + 2) * &H100 + ExifTemp(Offset + 2 + (i - 1) * 12 + 3)
                            '   how many vals (max = 3)
                            .TagCount = fnBA2Nbr(Offset + 2 + (i - 1) * 12 + 4, 4, True)
                            Select Case .Data_Format
                                Case ExifFormatEnum.fmtBYTE, ExifFormatEnum.fmtSBYTE '.Data_Format = fmtByte
                                    If .TagCount <= 4 Then
                                        .Value = "Hex: " & Hex(ExifTemp(Offset + 2 + (i - 1) * 12 + 8)) & " " & Hex(ExifTemp(Offset + 2 + (i - 1) * 12 + 9)) & " " & Hex(ExifTemp(Offset + 2 + (i - 1) * 12 + 10)) & " " & Hex(ExifTemp(Offset + 2 + (i - 1) * 12 + 11))
                                    Else ' stored in .offset_to_value (3rd & 4th bytes are still FFFF)
                                        .Offset_To_Value = fnBA2Nbr(Offset + 2 + (i - 1) * 12 + 8, 4, True)
                                        .Value = "Hex: "
                                        For ArrayIndex = 0 To .TagCount - 1
                                            .Value &= Hex(ExifTemp(Offset2TIFF + .Offset_To_Value + ArrayIndex)) & " "
                                        Next
                                    End If

                                Case ExifFormatEnum.fmtSTRING ' .Data_Format = fmtString
                                    '-------------------------------------------
                                    'string = null-terminated char string
                                    'If TagCount is 5 or less, then byte field contains 5 ASCII chars
                                    'Components: Integer (ISO-646 -- only uses the gillions of valid 7-bit char subset of UTF-8)
                                    'ex: 6Fh = o, 43h = C, 48h = H, 41h = A, 79h = y
                                    'or you can simply use "FF" as the 2nd, 3rd, and 4th bytes in the data field
                                    '-------------------------------------------

                                    If .TagCount <= 4 Then
                                        .Value = ""
                                        For ArrayIndex = 0 To .TagCount - 2
                                            .Value &= Chr(ExifTemp(Offset + 2 + (i - 1) * 12 + 8 + ArrayIndex))
                                        Next
                                        .TagOffset = Offset + 2 + (i - 1) * 12 + 8
                                    Else ' stored in .offset_to_value
                                        .Offset_To_Value = fnBA2Nbr(Offset + 2 + (i - 1) * 12 + 8, 4, True)
                                        tmp32 = .TagCount
                                        If tmp32 > maxStrLgth + 1 Then tmp32 = maxStrLgth + 1 ' had to revert some, with .value, back to chr(4 byte array) 'cause unicode
                                        For ArrayIndex = 0 To tmp32 - 2 ' -1 accounts for ordinal; -2 accounts for null terminated string
                                            .Value &= Chr(ExifTemp(Offset2TIFF + .Offset_To_Value + ArrayIndex))
                                        Next ' ArrayIndex
                                        .TagOffset = Offset2TIFF + .Offset_To_Value
                                        If ExifTemp(Offset2TIFF + .Offset_To_Value + tmp32 - 1) <> 0 Then .Value &= Chr(ExifTemp(Offset2TIFF + .Offset_To_Value + tmp32 - 1))
                                    End If

                                Case ExifFormatEnum.fmtUNDEFINED
                                    .Value = "" ' there are no undefined types in this exif file
                                    If .TagCount <= 4 Then ' stored as string of length TagCount (max = 3) (should be using "FF FF FF FF")
                                        For ArrayIndex = 0 To .TagCount - 1
                                            .Value &= Chr(ExifTemp(Offset + 2 + (i - 1) * 12 + 8 + ArrayIndex))
                                        Next
                                        .TagOffset = Offset + 2 + (i - 1) * 12 + 8
                                        Select Case .Tag_No
                                            Case ExifTagEnum.ComponentsConfiguration
                                                If InStr(.Value, Chr(&H2)) Then .Value = "Y-Cb-Cr" Else If InStr(.Value, Chr(4)) Then .Value = "R-G-B" Else .Value = "Unknown components config"
                                            Case ExifTagEnum.FileSource
                                                If InStr(.Value, Chr(&H3)) Then .Value = "DSC: digital still camera" Else .Value = "Unknown file source"
                                            Case ExifTagEnum.SceneType
                                                If InStr(.Value, Chr(&H1)) Then .Value = "Directly photographed image" Else .Value = "Unknown scene type"
                                        End Select
                                    Else ' stored in .offset_to_value
                                        .Offset_To_Value = fnBA2Nbr(Offset + 2 + (i - 1) * 12 + 8, 4, True)
                                        tmp32 = .TagCount
                                        If tmp32 > maxStrLgth + 1 Then tmp32 = maxStrLgth + 1 ' had to revert some, with .value, back to chr(4 byte array) 'cause unicode
                                        If .Tag_No = ExifTagEnum.UserComment Then ' the 1st 8 bytes of .offset_to_data will be letters representing encoding type (ASCII is common)
                                            For ArrayIndex = 8 To tmp32 - 1 ' so we start at 8
                                                .Value &= Chr(ExifTemp(Offset2TIFF + .Offset_To_Value + ArrayIndex))
                                            Next ' ArrayIndex
                                            .TagOffset = Offset2TIFF + .Offset_To_Value + 8
                                        Else
                                            For ArrayIndex = 0 To tmp32 - 1
                                                .Value &= Chr(ExifTemp(Offset2TIFF + .Offset_To_Value + ArrayIndex))
                                            Next ' ArrayIndex
                                            .TagOffset = Offset2TIFF + .Offset_To_Value
                                        End If
                                    End If

                                Case ExifFormatEnum.fmtSHORT, ExifFormatEnum.fmtSSHORT  ' .Data_Format = 3
                                    'short = unsigned 16-bit:
                                    '       0 to (2^16) - 1 = 65535
                                    'sshort = signed 16-bit:
                                    '       - (2^15) to (2^15) - 1 = -32768 to 32767
                                    BytesPerValue = 2
                                    If (.TagCount * BytesPerValue) <= 4 Then ' stored in place
                                        .Value = fnBA2Nbr(Offset + 2 + (i - 1) * 12 + 8, 2, True)
                                    Else ' stored as pointer
                                        .Offset_To_Value = fnBA2Nbr(Offset + 2 + (i - 1) * 12 + 8, 4, True)
                                        For ArrayIndex = 0 To .TagCount - 1
                                            .Value &= fnBA2Nbr(Offset2TIFF + .Offset_To_Value + ArrayIndex * BytesPerValue, 2, True) & " "
                                        Next
                                    End If

                                Case ExifFormatEnum.fmtLONG, ExifFormatEnum.fmtSLONG  ' .Data_Format = 4
                                    'long = unsigned 32-bit:
                                    '       0 to (2^32) - 1 = 4294967295
                                    'sshort = signed 32-bit:
                                    '       - (2^31) to (2^31) - 1 = -2147483648 to 2147483647
                                    BytesPerValue = 4
                                    If (.TagCount * BytesPerValue) <= 4 Then
                                        .Value = CStr(fnBA2Nbr(Offset + 2 + (i - 1) * 12 + 8, 4, True))
                                    Else
                                        .Offset_To_Value = fnBA2Nbr(Offset + 2 + (i - 1) * 12 + 8, 4, True)
                                        For ArrayIndex = 0 To .TagCount - 1
                                            .Value &= fnBA2Nbr(Offset2TIFF + .Offset_To_Value + ArrayIndex * BytesPerValue, 4, True) & " "
                                        Next
                                    End If

                                Case ExifFormatEnum.fmtRATIONAL, ExifFormatEnum.fmtSRATIONAL  ' .Data_Format = 5
                                    '---------------------------
                                    'rational = two longs, first is numerator, second is denominator
                                    '       0 to (2^(32*2) - 1 = 18446744073709551615
                                    '       (994967295/1000000000)
                                    'srational = two slongs, first is numerator, second is denominator
                                    '       - (2^(31*2)) to (2^(31*2)) - 1 = (-18446744073709551615 to 18446744073709551615
                                    '       -(2147483648/2147483648) to (2147483647/2147483647)
                                    '---------------------------
                                    BytesPerValue = 8
                                    .Offset_To_Value = fnBA2Nbr(Offset + 2 + (i - 1) * 12 + 8, 4, True)
                                    .Value = CStr(fnBA2Nbr(Offset2TIFF + .Offset_To_Value + 0, 4, True)) & "/" & CStr(fnBA2Nbr(Offset2TIFF + .Offset_To_Value + 4, 4, True))
                                    'VB's Format function does not handle negatives correctly for delimited numbers (i.e., displays -0 instead of 0)

                                Case Else
                                    .Value = "" ' does not yet handle .Format 12 (fmtDOUBLE)
                            End Select
                        End If

                        If Not .Value Is Nothing Then
                            tmp32 = InStr(.Value, vbNullChar)
                            If tmp32 > 0 Then .Value = Left(.Value, tmp32 - 1)
                        End If

                        If .Tag_No = ExifTagEnum.ExifOffset Then Offset2ExifSubIFD = .Value
                    End With
                Next ' i (tag number in IFD list)

                If boRL Then
                    If Not boHasProcessedSubIFD Then Offset2NextIFD = System.BitConverter.ToInt32(ExifTemp, Offset + 2 + TagCount * 12 + 0) Else Offset2NextIFD = 0
                Else
                    If Not boHasProcessedSubIFD Then Offset2NextIFD = ExifTemp(Offset + 2 + TagCount * 12 + 0) * 256 * 256 * 256 + ExifTemp(Offset + 2 + TagCount * 12 + 1) * 256 * 256 + ExifTemp(Offset + 2 + TagCount * 12 + 2) * 256 + ExifTemp(Offset + 2 + TagCount * 12 + 3) Else Offset2NextIFD = 0
                End If

                If Offset2NextIFD = 0 And Not boHasProcessedSubIFD Then Offset2NextIFD = Offset2ExifSubIFD : boHasProcessedSubIFD = True ' if offset_NextIFD = 0 then I think I should go to the Interop IFD hidden within the Exif/Sub IFD

                Offset = Offset2TIFF + Offset2NextIFD
            Loop Until Offset2NextIFD = 0

        Catch exc As Exception
            MessageBox.Show(exc.Message & ControlChars.NewLine & exc.ToString() & ControlChars.NewLine & "File: " & strCurrFile, "Read Exif Tags", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            IsLoaded = False
        End Try

    End Sub

    Private Function fnBA2Nbr(ByVal Offset As Integer, ByVal NumBytes As Integer, ByVal boLR As Boolean) As Integer
        ' byte array to number datatype
        ' to normalize calls, retype all calls to say 4 bytes w/ appropriate leading byte a 0
        ' b/c VB not into switching endianess of byte arrays
        Dim ary4Bytes(3) As Byte, i As Integer, nbr As Integer
        Dim zero As Integer

        Try
            zero = 4 - NumBytes
            If Not boLR Then
                For i = 0 To NumBytes - 1
                    ary4Bytes(i) = ExifTemp(Offset + i)
                Next
                MessageBox.Show("Potential error; should not be in this code section" & ControlChars.NewLine & "File: " & strCurrFile & ControlChars.NewLine & "Offset: " & Offset & "   # of bytes: " & NumBytes & "   L-to-R: " & boLR _
                        & ControlChars.NewLine & ControlChars.NewLine & "Will try to continue", "Parse Exif Data", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else ' assume = True
                For i = 0 To NumBytes - 1
                    ary4Bytes(NumBytes + zero - 1 - i) = ExifTemp(Offset + i)
                Next
            End If
            If NumBytes = 4 Then
                nbr = BitConverter.ToInt32(ary4Bytes, 0)
            ElseIf NumBytes = 2 Then
                nbr = BitConverter.ToUInt16(ary4Bytes, 2)
            Else
                System.Windows.Forms.MessageBox.Show("Internal error: can parse only 2 or 4 bytes, not " & NumBytes, "fnBA2Nbr", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return 0 ' return, since nothing else will work anyway
            End If
            Return nbr
        Catch exc As Exception
            MessageBox.Show(exc.Message & ControlChars.NewLine & exc.ToString() & "File: " & strCurrFile & ControlChars.NewLine & "# of bytes: " & NumBytes & "  L-to-R: " & boLR, "Parse Exif Data", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            IsLoaded = False
            Return 0
        End Try ' fnBA2Nbr

    End Function
#End Region

End Class
