Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices
Imports Tag = rEXIF.clsExifReader.ExifTagEnum

' Main and the reader share the module's ExifTemp, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class MainTests
    ''' <summary>Opens the main form as the program does when Explorer starts it with these paths.</summary>
    Private Shared Function Start(ByVal ParamArray paths As String()) As Main
        ' Start drives the VB application framework through its non-public members: it sets the
        ' command line, lets OnCreateMainForm build Main as startup would, and takes the form from
        ' MainForm without running a message loop. Show raises Load, so Main's loading work is
        ' done before Start returns.
        Const Hidden = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim app = Global.rEXIF.My.MyProject.Application
        GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", Hidden).SetValue(app, New ReadOnlyCollection(Of String)(paths))
        GetType(WindowsFormsApplicationBase).GetMethod("OnCreateMainForm", Hidden).Invoke(app, Nothing)
        Dim form As Main = GetType(WindowsFormsApplicationBase).GetProperty("MainForm", Hidden).GetValue(app)
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Photo fills all three IFDs with tags the form lists and saves the file to a temporary path.
    ''' ShutterSpeedValue is written with format 10, so its numerator -7 is stored as a signed
    ''' 32-bit value, which the test expects back as -7/1.
    ''' </summary>
    Private Shared Function Photo(ByVal intel As Boolean, ByVal make As String) As String
        Dim jpeg As New TestJpeg(intel)
        jpeg.Text(jpeg.Ifd0, Tag.Make, make)
        jpeg.Text(jpeg.Ifd0, Tag.Model, "QX1")
        jpeg.Text(jpeg.Ifd0, Tag.Software, "rEXIF test")
        jpeg.Text(jpeg.Ifd0, Tag.DateTime, "2026:12:15 10:20:30")
        jpeg.Short(jpeg.Ifd1, Tag.Compression, 6)
        jpeg.Rational(jpeg.ExifIfd, Tag.ExposureTime, 1, 125)
        jpeg.Rational(jpeg.ExifIfd, Tag.FNumber, 28, 10)
        jpeg.Short(jpeg.ExifIfd, Tag.ISOSpeedRatings, 200)
        jpeg.Undefined(jpeg.ExifIfd, Tag.ExifVersion, {&H30, &H32, &H32, &H30})
        jpeg.Rational(jpeg.ExifIfd, Tag.ShutterSpeedValue, -7, 1, 10)
        jpeg.Rational(jpeg.ExifIfd, Tag.ApertureValue, 3, 1)
        jpeg.Short(jpeg.ExifIfd, Tag.MeteringMode, 5)
        jpeg.Short(jpeg.ExifIfd, Tag.Flash, 16)
        jpeg.Rational(jpeg.ExifIfd, Tag.FocalLength, 58, 10)
        jpeg.Undefined(jpeg.ExifIfd, Tag.UserComment, {&H41, &H53, &H43, &H49, &H49, 0, 0, 0, &H48, &H69, &H21})
        jpeg.Short(jpeg.ExifIfd, Tag.ColorSpace, 1)
        jpeg.Short(jpeg.ExifIfd, Tag.ExifImageWidth, 640)
        jpeg.Short(jpeg.ExifIfd, Tag.ExifImageHeight, 480)
        jpeg.Short(jpeg.ExifIfd, Tag.SensingMethod, 2)
        jpeg.Undefined(jpeg.ExifIfd, Tag.FileSource, {3})
        Return jpeg.Save()
    End Function

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub ListsTheTagsOfTheLastPhotoOnTheCommandLine(ByVal intel As Boolean)
        ' Two paths are passed, and the first has the other byte order and another Make. Showing
        ' its tags instead of the last file's, or mixing the two, fails the title or list check.
        Dim last = Photo(intel, "Acme")
        Using form = Start(Photo(Not intel, "Other"), last)
            Assert.Equal("rEXIF - " & last, form.Text)
            ' The expected order is the form's, not the file's: Exif Version is the fourth sub-IFD
            ' entry written but is listed last, and Color Space is listed after File Source.
            Assert.Equal({"Basic Info|Image Size|640" & vbCrLf & " x " & vbCrLf & "480", "Basic Info|Make|Acme",
                          "Basic Info|Model|QX1", "Basic Info|Software|rEXIF test", "Basic Info|Date|2026:12:15 10:20:30",
                          "Details|Compression|JPEG (old-style)", "Details|Exposure Time|1/125", "Details|FNumber|28/10",
                          "Details|ISO Speed Numbers|200", "Details|Shutter Speed Value|-7/1", "Details|Aperture Value|3/1",
                          "Details|Metering Mode|Multi Segment", "Details|Flash|<available in next version>",
                          "Details|Focal Length|58/10", "Details|User Comment|Hi!", "Details|Sensing Method|One-chip color area",
                          "Details|File Source|DSC: digital still camera", "Details|Color Space|sRGB", "Details|Exif Version|0220"},
                         form.ExifList.Items.Cast(Of ListViewItem).Select(Function(item) item.Group.Header & "|" & item.Text & "|" & item.SubItems(1).Text))
            ' InfoPanel is the error banner, so it stays hidden after a good load.
            Assert.False(form.InfoPanel.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ListsAPhotoWithoutAnExifSubIfdAfterOneWithIt()
        ' This file has only IFD0, so TestJpeg writes no ExifOffset entry and an empty sub-IFD. It
        ' is loaded after a photo that has a sub-IFD, and the test checks that its Make is still
        ' listed and no banner shows.
        Dim jpeg As New TestJpeg(True)
        jpeg.Text(jpeg.Ifd0, Tag.Make, "Acme")
        Using form = Start(Photo(True, "Other"), jpeg.Save())
            Assert.Contains("Make|Acme", form.ExifList.Items.Cast(Of ListViewItem).Select(Function(item) item.Text & "|" & item.SubItems(1).Text))
            Assert.False(form.InfoPanel.Visible)
        End Using
    End Sub

    <Theory>
    <InlineData("plain text")>
    <InlineData("")>
    Public Sub ShowsTheBannerForAFileThatIsNotAnImage(ByVal content As String)
        ' GetTempFileName creates the file empty, so the empty-string case loads a zero-byte file.
        Dim file = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, content)
        Using form = Start(file)
            Assert.True(form.InfoPanel.Visible)
            Assert.Equal("Error when loading, probably this is a not image file.", form.infotext.Text)
            Assert.Empty(form.ExifList.Items)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingDropsTheFileBuffer()
        ' No Using here, since closing the form is what the test checks; loading fills the buffer,
        ' and it must be Nothing after Close.
        Dim form = Start(Photo(True, "Acme"))
        Assert.NotNull(ExifTemp)
        form.Close()
        Assert.Null(ExifTemp)
    End Sub

    <Fact>
    Public Sub AboutShowsTheNameAndVersionUntilOK()
        Using form = Start(Photo(True, "Acme"))
            Dim shown As String = Nothing
            ' Button1 shows About modally and blocks, so the check runs from a timer whose Tick is
            ' handled by the modal box's message loop. It records Visible before and after OK, and
            ' the Abort result ends the loop if OK did not.
            Dim timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       timer.Stop()
                                       Dim about = Global.rEXIF.My.MyProject.Forms.About
                                       shown = about.Visible & " " & about.LabelProductName.Text & " " & about.LabelVersion.Text
                                       about.OKButton.PerformClick()
                                       shown &= " " & about.Visible
                                       about.DialogResult = DialogResult.Abort ' ends the modal loop, had OK failed to
                                   End Sub
            timer.Start()
            form.Button1.PerformClick() ' returns once the modal box is closed
            Assert.Equal("True rEXIF Version " & GetType(Main).Assembly.GetName().Version.ToString() & " False", shown)
        End Using
    End Sub
End Class
