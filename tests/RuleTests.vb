Imports System.IO
Imports WindowsApplication1

Public Class RuleTests
    Inherits DesktopTest

    Private ReadOnly Area As Rectangle = Screen.PrimaryScreen.WorkingArea
    Private ReadOnly Output As String = Path.Combine(Root, "rendered.jpg")
    Private ReadOnly Red As Color = Color.FromArgb(200, 0, 0)
    Private ReadOnly Purple As Color = Color.FromArgb(100, 0, 100)

    <Fact>
    Public Sub MonthNamesMatchOnlyTheExactNumbers()
        Assert.Equal("January", GetMonthname("1"))
        Assert.Equal("December", GetMonthname("12"))
        Assert.Equal("Bad Month", GetMonthname("01"))
        Assert.Equal("Bad Month", GetMonthname("13"))
    End Sub

    <Fact>
    Public Sub PathHelpersCutAtTheLastBackslashAndDot()
        Assert.Equal("C:\a\", GetDirFromPath("C:\a\b.jpg"))
        Assert.Equal("", GetDirFromPath("b.jpg"))
        Assert.Equal("b.jpg", GetFileNameFromPath("C:\a\b.jpg"))
        Assert.Equal("photo.2", GetFileNameWithoutExtFromPath("C:\x.y\photo.2.jpg"))
        Assert.Equal("photo", GetFileNameWithoutExtFromPath("C:\x.y\photo"))
        Assert.Equal(".jpg", GetExtensionFromPath("C:\a\b.jpg"))
        Assert.Equal("", GetExtensionFromPath("photo"))
    End Sub

    <Fact>
    Public Sub CalendarTextContrastsWithTheAreaFromxStartRightwards()
        ' Left half light, right half dark: both halves together are light.
        Dim file As String = Path.Combine(MakePictures("brush", {"halves.png"}, 100, 50, Color.FromArgb(250, 250, 250), Color.FromArgb(60, 60, 60)), "halves.png")
        Assert.Equal(Color.Black, GetCalendarBrush(file, 0, 20))
        Assert.Equal(Color.White, GetCalendarBrush(file, 50, 20))
    End Sub

    <Fact>
    Public Sub AverageColourTruncatesTheMean()
        Dim file As String = Path.Combine(Root, "two-pixels.png")
        Using b As New Bitmap(2, 1)
            b.SetPixel(0, 0, Color.FromArgb(255, 0, 0))
            b.SetPixel(1, 0, Color.FromArgb(0, 0, 255))
            b.Save(file, Imaging.ImageFormat.Png)
        End Using
        Desktop.Start()
        Assert.Equal(Color.FromArgb(127, 0, 127), Ui(Function() getAverageColor(file, False)))
    End Sub

    Private Function Render(folder As String, width As Integer, height As Integer, Optional left As Color = Nothing, Optional right As Color = Nothing) As Bitmap
        Dim source As String = Path.Combine(MakePictures(folder, {"picture.png"}, width, height, left, right), "picture.png")
        Assert.Equal(Output, Ui(Function() Main.ConvertBitmap2(source, Output, "picture")))
        Return ReadWallpaper(Output)
    End Function

    <Fact>
    Public Sub SmallPicturesKeepTheirSizeAndLargeOnesShrinkToFit()
        Desktop.Start()
        Using w As Bitmap = Render("small", 200, 100)
            Assert.True(Near(Red, w.GetPixel((Area.Width - 200) \ 2 + 10, Area.Height \ 2)))
            Assert.True(Near(Purple, w.GetPixel((Area.Width - 200) \ 2 - 10, Area.Height \ 2)))
        End Using
        ' Twice the width: drawn at half size, across the whole width.
        Using w As Bitmap = Render("large", Area.Width * 2, 400)
            Assert.True(Near(Red, w.GetPixel(5, Area.Height \ 2)))
            Assert.True(Near(Purple, w.GetPixel(Area.Width \ 2, Area.Height \ 2 - 150)))
        End Using
    End Sub

    <Fact>
    Public Sub TheBorderIsFilledOnlyWhereMoreThanFivePixelsAreUncovered()
        Desktop.Start()
        Using w As Bitmap = Render("four", Area.Width - 4, Area.Height - 4, Color.White, Color.White)
            Assert.True(w.GetPixel(0, 0).R < 128)
        End Using
        Using w As Bitmap = Render("six", Area.Width - 6, Area.Height, Color.White, Color.White)
            Assert.True(w.GetPixel(0, 0).R > 240)
        End Using
    End Sub

    <Fact>
    Public Sub ExifOrientationSixTurnsThePictureUpright()
        Dim wide As String = Path.Combine(MakePictures("exif", {"wide.jpg"}, 400, 200), "wide.jpg")
        ' An APP1 segment holding one Intel-order tag: orientation (0x112) = 6.
        Dim app1 As Byte() = {&HFF, &HE1, 0, 34, &H45, &H78, &H69, &H66, 0, 0, &H49, &H49, &H2A, 0, 8, 0, 0, 0,
                              1, 0, &H12, 1, 3, 0, 1, 0, 0, 0, 6, 0, 0, 0, 0, 0, 0, 0}
        Dim jpeg As Byte() = File.ReadAllBytes(wide)
        File.WriteAllBytes(wide, jpeg.Take(2).Concat(app1).Concat(jpeg.Skip(2)).ToArray())
        Desktop.Start()

        Assert.Equal(Output, Ui(Function() Main.ConvertBitmap2(wide, Output, "wide")))

        ' Turned a quarter clockwise, the red left half is on top.
        Using w As Bitmap = ReadWallpaper(Output)
            Assert.True(Near(Red, w.GetPixel(Area.Width \ 2, Area.Height \ 2 - 150)))
            Assert.True(Near(Color.FromArgb(0, 0, 200), w.GetPixel(Area.Width \ 2, Area.Height \ 2 + 150)))
        End Using
    End Sub

    <Fact>
    Public Sub GeneratedPicturesPassThroughUnchanged()
        Desktop.Start()
        File.Delete(Output)
        Assert.Equal(Output, Ui(Function() Main.ConvertBitmap2(Path.Combine(Pictures, WallpaperFile), Output, "kcwm2012")))
        Assert.Equal(Output, Ui(Function() Main.ConvertBitmap2(Path.Combine(Pictures, SSImageFile), Output, "BmpZipSS")))
        Assert.False(File.Exists(Output))
    End Sub
End Class
