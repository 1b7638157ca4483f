' Shows a picture's EXIF tags in a grouped list view for each file path passed on the command
' line, and refuses to run without one. At load the list gets the Explorer theme through a native
' uxtheme call, then each path is stored in imgfile and LoadEXIF hands it to the objExif reader.
' LoadEXIF clears the list and rebuilds it from tag values, turning some numeric codes into text,
' or shows an info panel when the reader rejects the file. The remaining buttons open an About
' dialog, start a mail message, or end the program.
Imports System.Runtime.InteropServices

Public Class Main
    ''' <summary>
    ''' One reader instance is kept for the form's life and used by every LoadEXIF call.
    ''' </summary>
    Dim objExif As New clsExifReader
    Dim Offset270 As Integer
    Dim Offset37510 As Integer
    ''' <summary>
    ''' Path of the file being shown; LoadEXIF takes no argument and reads the path only from this
    ''' field, so it must be set before each call.
    ''' </summary>
    Dim imgfile As String

    ''' <summary>
    ''' Drops the file bytes and path when the form closes and hides the error panel.
    ''' </summary>
    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ExifTemp = Nothing
        imgfile = Nothing
        InfoPanel.Visible = False
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'This line of code will set theme for listview item (white background, etc..)
        ' Where uxtheme.dll is not to be had (Mono), the list keeps its plain look and the load goes on.
        Try
            SetWindowTheme(ExifList.Handle, "explorer", Nothing)
        Catch
        End Try

        '---Load exif.
        If My.Application.CommandLineArgs.Count > 0 Then
            ' Each argument is loaded in turn, and since LoadEXIF clears the list first, two valid
            ' paths leave only the second file's rows and title; if the second fails, the panel
            ' appears over the first file's rows.
            For Each picFile As String In My.Application.CommandLineArgs
                imgfile = picFile
                ' A path that is missing or cannot be read loads as an empty file, so it gets the
                ' banner.
                Try
                    ExifTemp = My.Computer.FileSystem.ReadAllBytes(picFile)
                Catch
                    ExifTemp = New Byte() {}
                End Try
                LoadEXIF()
            Next
        Else
            ' Without arguments the message is shown and End stops the program at once, before the
            ' form is ever displayed.
            MsgBox("Sorry, rEXIF only works via Windows Explorer.", MsgBoxStyle.Exclamation)
            End
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    End Sub

    Public Sub LoadEXIF()
        ' A runtime error in any statement below, such as a failed tag lookup or a missing list
        ' group, skips just that statement, so a partly built list is shown instead of an
        ' exception.
        On Error Resume Next
        ' Only a True result fills the list; any other result goes to the info panel in the Else
        ' branch.
        If objExif.ExifLoad(imgfile) = True Then
            Me.Text = "rEXIF - " & imgfile
            Dim itm As ListViewItem
            ExifList.Items.Clear()


            '---Basic Info---


            'Image Size

            itm = New ListViewItem("Image Size", 0)
            ' Groups(0) holds basic info and Groups(1) details, so the list must have at least two
            ' groups.
            itm.Group = ExifList.Groups(0)
            ' Width and height are joined across line breaks, e.g. 640 and 480 give "640", a
            ' newline, " x ", a newline, "480"; this row is added even when both tags are empty.
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.ExifImageWidth) & vbCrLf & " x " & vbCrLf & objExif.ExifTagValue(clsExifReader.ExifTagEnum.ExifImageHeight))
            ExifList.Items.Add(itm)

            'Make

            itm = New ListViewItem("Make", 0)
            itm.Group = ExifList.Groups(0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.Make))
            ' Each optional row is built first and added only when the tag's text is non-empty, so
            ' the value is asked of the reader twice; the same pattern repeats for the fields
            ' below.
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.Make) = "" Then
                'nulll data
            Else
                ExifList.Items.Add(itm)
            End If

            'Model

            itm = New ListViewItem("Model", 0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.Model))
            itm.Group = ExifList.Groups(0)
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.Model) = "" Then
                'nulll data
            Else
                ExifList.Items.Add(itm)
            End If


            'Software

            itm = New ListViewItem("Software", 0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.Software))
            itm.Group = ExifList.Groups(0)
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.Software) = "" Then
                'nulll data
            Else
                ExifList.Items.Add(itm)
            End If


            'Date

            itm = New ListViewItem("Date", 0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.DateTime))
            itm.Group = ExifList.Groups(0)
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.DateTime) = "" Then
                'nulll data
            Else
                ExifList.Items.Add(itm)
            End If


            '---Details---


            'Compression

            itm = New ListViewItem("Compression", 0)
            itm.Group = ExifList.Groups(1)

            'Select Case => Compression
            Select Case objExif.ExifTagValue(clsExifReader.ExifTagEnum.Compression)
                Case "1"
                    'Uncompressed is basic
                    itm.SubItems.Add("Uncompressed")
                Case "2"
                    itm.SubItems.Add("CCITT 1D")
                Case "3"
                    itm.SubItems.Add("T4/Group 3 Fax")
                Case "4"
                    itm.SubItems.Add("T6/Group 4 Fax")
                Case "5"
                    itm.SubItems.Add("LZW")
                Case "6"
                    itm.SubItems.Add("JPEG (old-style)")
                Case "7"
                    itm.SubItems.Add("JPEG")
                Case "8"
                    itm.SubItems.Add("Adobe Deflate")
                Case "9"
                    itm.SubItems.Add("JBIG B&W")
                Case "10"
                    itm.SubItems.Add("JBIG Color")
                Case "99"
                    itm.SubItems.Add("JPEG")
                Case Else
                    itm.SubItems.Add("Other")
            End Select
            ExifList.Items.Add(itm)
            'Exposure Time

            itm = New ListViewItem("Exposure Time", 0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.ExposureTime))
            itm.Group = ExifList.Groups(1)
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.ExposureTime) = "" Then
                'nulll data
            Else
                ExifList.Items.Add(itm)
            End If

            'FNumber

            itm = New ListViewItem("FNumber", 0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.FNumber))
            itm.Group = ExifList.Groups(1)
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.FNumber) = "" Then
                'nulll data
            Else
                ExifList.Items.Add(itm)
            End If

            'ISO Speed Ratings

            itm = New ListViewItem("ISO Speed Numbers", 0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.ISOSpeedRatings))
            itm.Group = ExifList.Groups(1)
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.ISOSpeedRatings) = "" Then
                'nulll data
            Else
                ExifList.Items.Add(itm)
            End If


            'Shutter Speed Value

            itm = New ListViewItem("Shutter Speed Value", 0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.ShutterSpeedValue))
            itm.Group = ExifList.Groups(1)
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.ShutterSpeedValue) = "" Then
                'nulll data
            Else
                ExifList.Items.Add(itm)
            End If


            'Aperture Value

            itm = New ListViewItem("Aperture Value", 0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.ApertureValue))
            itm.Group = ExifList.Groups(1)
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.ApertureValue) = "" Then
                'nulll data
            Else
                ExifList.Items.Add(itm)
            End If

            'Meteting Mode 

            itm = New ListViewItem("Metering Mode", 0)
            itm.Group = ExifList.Groups(1)

            'Select Case => Metering Mode
            Select Case objExif.ExifTagValue(clsExifReader.ExifTagEnum.MeteringMode)
                Case "0"
                    itm.SubItems.Add("Unknown")
                Case "1"
                    itm.SubItems.Add("Average")
                Case "2"
                    itm.SubItems.Add("Center-weighted average")
                Case "3"
                    itm.SubItems.Add("Spot")
                Case "4"
                    itm.SubItems.Add("Multi Spot")
                Case "5"
                    itm.SubItems.Add("Multi Segment")
                Case "6"
                    itm.SubItems.Add("Partial")
                Case "255"
                    itm.SubItems.Add("Other")
            End Select
            ExifList.Items.Add(itm)
            'Flash

            itm = New ListViewItem("Flash", 0)
            itm.Group = ExifList.Groups(1)
            'Select Case => Flash (not yet)
            itm.SubItems.Add("<available in next version>")
            ExifList.Items.Add(itm)

            'Focal Length

            itm = New ListViewItem("Focal Length", 0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.FocalLength))
            itm.Group = ExifList.Groups(1)
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.FocalLength) = "" Then
                'nulll data
            Else
                ExifList.Items.Add(itm)
            End If


            'UserComment

            itm = New ListViewItem("User Comment", 0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.UserComment))
            itm.Group = ExifList.Groups(1)
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.UserComment) = "" Then
                'nulll data
            Else
                ExifList.Items.Add(itm)
            End If

            'Sensing Method 

            itm = New ListViewItem("Sensing Method", 0)
            itm.Group = ExifList.Groups(1)

            'Select Case => Sensing Method
            Select Case objExif.ExifTagValue(clsExifReader.ExifTagEnum.SensingMethod)
                Case "1"
                    itm.SubItems.Add("Not defined ")
                Case "2"
                    itm.SubItems.Add("One-chip color area")
                Case "3"
                    itm.SubItems.Add("Two-chip color area")
                Case "4"
                    itm.SubItems.Add("Three-chip color area")
                Case "5"
                    itm.SubItems.Add("Color sequential area")
                Case "7"
                    itm.SubItems.Add("Trilinear")
                Case "8"
                    itm.SubItems.Add("Color sequential linear")
            End Select
            ExifList.Items.Add(itm)
            'FileSource

            itm = New ListViewItem("File Source", 0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.FileSource))
            itm.Group = ExifList.Groups(1)
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.FileSource) = "" Then
                'nulll data
            Else
                ExifList.Items.Add(itm)
            End If

            'ColorSpace

            itm = New ListViewItem("Color Space", 0)
            itm.Group = ExifList.Groups(1)

            'Select Case => ColorSpace
            Select Case objExif.ExifTagValue(clsExifReader.ExifTagEnum.ColorSpace)
                Case "1"
                    itm.SubItems.Add("sRGB")
                Case "2"
                    itm.SubItems.Add("Adobe RGB")
            End Select
            ExifList.Items.Add(itm)


            'Exif Version

            itm = New ListViewItem("Exif Version", 0)
            itm.SubItems.Add(objExif.ExifTagValue(clsExifReader.ExifTagEnum.ExifVersion))
            itm.Group = ExifList.Groups(1)
            ' An empty version leaves the method early; as this is the last row, the effect is the
            ' same as skipping the add.
            If objExif.ExifTagValue(clsExifReader.ExifTagEnum.ExifVersion) = "" Then
                Exit Sub
            Else
                ExifList.Items.Add(itm)
            End If
        Else
            ' Reached when ExifLoad does not return True; rows from an earlier load stay in the
            ' list, since Clear runs only in the success branch.
            InfoPanel.Visible = True
            infotext.Text = "Error when loading, probably this is a not image file."
        End If
    End Sub

#Region "Theme Stuff For ListView Items"
    ''' <summary>
    ''' Declared Unicode so both names reach the native call as UTF-16 strings; the Nothing passed
    ''' for the id list is sent as a null pointer.
    ''' </summary>
    Declare Unicode Function SetWindowTheme Lib "uxtheme" (ByVal hWnd As IntPtr, ByVal textSubAppName As String, ByVal textSubIdList As String) As Integer
#End Region

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Opens the About form modally, so this window waits until that dialog is closed.
        About.ShowDialog()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The mailto URI is handed to the shell, which opens the default mail handler with the
        ' subject already filled in.
        Process.Start("mailto:feedback@mail.example?subject=rEXIF - Missing EXIF Value")
    End Sub
    ''' <summary>
    ''' End stops the process at once without running further Visual Basic code, so the FormClosing
    ''' handler and its cleanup do not run.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        End
    End Sub
End Class
