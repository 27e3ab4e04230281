Imports System.Diagnostics
Imports System.IO
Imports WindowsApplication1

Public Class WallpaperTests
    Inherits DesktopTest

    Private ReadOnly Screen As Rectangle = System.Windows.Forms.Screen.PrimaryScreen.Bounds
    Private ReadOnly Purple As Color = Color.FromArgb(100, 0, 100)

    ''' <summary>Starts the program with the folder listed and its first file previewed.</summary>
    Private Function Preview(folder As String) As Form1
        Dim f As Form1 = Desktop.Start()
        AddFolder(folder)
        Ui(Sub() f.lboxWP.SelectedIndex = 0)
        Raise(f.lboxWP, "OnClick")
        Return f
    End Function

    <Fact>
    Public Sub SetAsWallpaperRendersThePreviewAtScreenSizeWithTheAverageBorder()
        Dim folder As String = MakePictures("a-folder-whose-name-is-long-enough-for-the-tray-text", {"picture.jpg"})
        Dim picture As String = Path.Combine(folder, "picture.jpg")
        Dim f As Form1 = Preview(folder)

        Ui(Sub() f.btnSetWallpaper.PerformClick())

        Using w As Bitmap = ReadWallpaper()
            Assert.Equal(Screen.Size, w.Size)
            Assert.True(Near(Color.FromArgb(200, 0, 0), w.GetPixel(Screen.Width \ 2 - 50, Screen.Height \ 2)))
            Assert.True(Near(Color.FromArgb(0, 0, 200), w.GetPixel(Screen.Width \ 2 + 50, Screen.Height \ 2)))
            Assert.True(Near(Purple, w.GetPixel(5, 5)))
        End Using
        Assert.Equal("Current Wallpaper: " & picture, Ui(Function() f.lblCurrentWP.Text))
        Assert.Equal(picture.Substring(picture.Length - 63), Ui(Function() f.niBmpZip2013.Text))
    End Sub

    <Fact>
    Public Sub MyColorChoiceFillsTheBorderAndStretchToFitEnlarges()
        Dim f As Form1 = Preview(MakePictures("choice", {"small.png"}))
        Ui(Sub() f.ColorDialog1.Color = Color.Lime)
        Assert.Equal("Color", Answer(Sub() f.rbPick.Checked = True, "OK"))

        Ui(Sub() f.btnSetWallpaper.PerformClick())
        Using w As Bitmap = ReadWallpaper()
            Assert.True(Near(Color.Lime, w.GetPixel(5, Screen.Height \ 2)))
        End Using

        ' 200×100 stretched to the width of the screen covers its left edge.
        Ui(Sub() f.chkStretch.Checked = True)
        Ui(Sub() f.btnSetWallpaper.PerformClick())
        Using w As Bitmap = ReadWallpaper()
            Assert.True(Near(Color.FromArgb(200, 0, 0), w.GetPixel(5, Screen.Height \ 2)))
            Assert.True(Near(Color.Lime, w.GetPixel(Screen.Width \ 2, 5)))
        End Using
    End Sub

    <Fact>
    Public Sub FileNameAndCalendarInTheChosenFontAreDrawnAtTheTop()
        Dim dark As Color = Color.FromArgb(20, 20, 60)
        Dim f As Form1 = Preview(MakePictures("overlay", {"night.png"}, 1280, 800, dark, dark))
        Answer(Sub() f.btnFont.PerformClick(), "OK")
        Assert.Matches("^Font: \S", Ui(Function() f.btnFont.Text))
        Ui(Sub() f.chkDisplayFilename.Checked = True)
        Ui(Sub() f.chkCalendar.Checked = True)

        Ui(Sub() f.btnSetWallpaper.PerformClick())

        Using w As Bitmap = ReadWallpaper()
            Dim white = Function(c As Color) c.R > 200 And c.G > 200 And c.B > 200
            Dim yellow = Function(c As Color) c.R > 180 And c.G > 180 And c.B < 100
            Dim top = Function(x0 As Integer, x1 As Integer, test As Func(Of Color, Boolean)) _
                Enumerable.Range(x0, x1 - x0).Any(Function(x) Enumerable.Range(0, 150).Any(Function(y) test(w.GetPixel(x, y))))
            Assert.True(top(Screen.Width \ 2 - 40, Screen.Width \ 2 + 40, white))
            Assert.True(top(Screen.Width - 250, Screen.Width, white))
            Assert.True(top(Screen.Width - 250, Screen.Width, yellow))
            Assert.False(top(0, 250, white))
        End Using
    End Sub

    <Fact>
    Public Sub TheFirstMinimizeAndTheTrayMenuSetARandomListedFile()
        Dim f As Form1 = Desktop.Start()
        Ui(Sub() f.ChangeWallpaperToolStripMenuItem.PerformClick())
        Assert.False(File.Exists(Wallpaper))
        Assert.Equal("Current Wallpaper: ", Ui(Function() f.lblCurrentWP.Text))

        Dim folder As String = MakePictures("random", {"a.jpg", "b.png", "c.bmp"})
        AddFolder(folder)
        Ui(Sub() f.btnMinimize.PerformClick())
        Assert.True(WaitFor(Function() File.Exists(Wallpaper)))
        Assert.Contains(Ui(Function() f.lblCurrentWP.Text).Substring(19), Directory.GetFiles(folder))

        File.Delete(Wallpaper)
        Ui(Sub() f.ChangeWallpaperToolStripMenuItem.PerformClick())
        Assert.True(File.Exists(Wallpaper))
    End Sub

    <Fact>
    Public Sub ChangeEveryMinuteRestartsWithSetAsWallpaper()
        Dim f As Form1 = Preview(MakePictures("timer", {"a.jpg", "b.jpg"}))
        Ui(Sub() f.NumericUpDown1.Value = 1)
        Ui(Sub() f.chkAutoChange.Checked = True)
        Threading.Thread.Sleep(30000)
        Ui(Sub() f.btnSetWallpaper.PerformClick())
        Dim setAt As Date = File.GetLastWriteTime(Wallpaper)

        ' Without the restart the change would come 30 seconds later.
        Threading.Thread.Sleep(40000)
        Assert.Equal(setAt, File.GetLastWriteTime(Wallpaper))
        Assert.True(WaitFor(Function() File.GetLastWriteTime(Wallpaper) > setAt, 30))
    End Sub

    <Fact>
    Public Sub CtrlShiftWChangesTheWallpaperWhileTheHotkeyIsEnabled()
        Dim f As Form1 = Desktop.Start()
        AddFolder(MakePictures("hotkey", {"a.jpg"}))
        Process.Start("xdotool", "keydown ctrl+shift+w").WaitForExit()
        Try
            Threading.Thread.Sleep(500)
            Assert.False(File.Exists(Wallpaper))
            Ui(Sub() f.chkHotkey.Checked = True)
            Assert.True(WaitFor(Function() File.Exists(Wallpaper)))
            ' Held down, the keys change it once.
            File.Delete(Wallpaper)
            Threading.Thread.Sleep(1000)
            Assert.False(File.Exists(Wallpaper))
        Finally
            Process.Start("xdotool", "keyup ctrl+shift+w").WaitForExit()
        End Try
    End Sub
End Class
