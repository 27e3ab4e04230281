Imports System.Reflection
Imports Microsoft.Win32
Imports WindowsApplication1

Public Class SettingsTests
    Inherits DesktopTest

    Private Const RunKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"

    Private Function Saved(name As String, Optional key As String = SettingsKey) As Object
        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(key)
            Return k.GetValue(name)
        End Using
    End Function

    ''' <summary>Each listed folder as its path, file count and subfolder check.</summary>
    Private Function Rows(f As Form1) As String()
        Return Ui(Function() f.lvWP.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & " " & i.SubItems(1).Text & " " & i.Checked).ToArray())
    End Function

    <Fact>
    Public Sub SaveWritesEverySettingAndTheNextStartRestoresThem()
        Dim first As String = MakePictures("saved/first", {"a.jpg", "sub/b.jpg"})
        Dim second As String = MakePictures("saved/second", {"c.jpg", "sub/d.jpg"})
        Dim f As Form1 = Desktop.Start()
        AddFolder(first)
        Ui(Sub() f.chkWPSubs.Checked = False)
        AddFolder(second)
        Ui(Sub()
               f.chkDisplayFilename.Checked = True
               f.chkCalendar.Checked = True
               f.NumericUpDown1.Value = 15
               f.chkAutoChange.Checked = True
               f.btnSave.PerformClick()
           End Sub)

        Assert.Equal("Checked", Saved("Display File Name"))
        Assert.Equal("Checked", Saved("Change wallpaper every n minutes"))
        Assert.Equal("Unchecked", Saved("Stretch to Fit"))
        Assert.Equal("Unchecked", Saved("Include Subfolders by default"))
        Assert.Equal("15", Saved("ChangeInterval"))
        Assert.Equal({"Tahoma", "8", "True"}, {Saved("CalendarFont"), Saved("CalendarFontSize"), Saved("CalculateBorderColor")})
        Assert.Equal({2, first, "True", second, "False"}, {"FolderCount", "Folder1", "SubDir1", "Folder2", "SubDir2"}.Select(Function(n) Saved(n, SettingsKey & "\Folders")))
        ' With nothing unsaved, Exit ends the program at once.
        Post(Sub() f.btnExit.PerformClick())
        Assert.True(Ended())

        f = Desktop.Start(firstRun:=False)
        Assert.True(Ui(Function() f.Visible))
        Assert.Equal({True, True, False, False}, Ui(Function() {f.chkDisplayFilename.Checked, f.chkCalendar.Checked, f.chkStretch.Checked, f.chkWPSubs.Checked}))
        Assert.Equal(15D, Ui(Function() f.NumericUpDown1.Value))
        Assert.Equal(900000, Ui(Function() If(f.WPTimer.Enabled, f.WPTimer.Interval, 0)))
        Assert.Equal({first & " 2 True", second & " 1 False"}, Rows(f))
        Assert.Equal("Total Files: 3", Ui(Function() f.Label1.Text))
        Post(Sub() f.btnExit.PerformClick())
        Assert.True(Ended())

        ' A listed folder that no longer exists counts no files and stays listed; the next still loads.
        IO.Directory.Delete(first, True)
        f = Desktop.Start(firstRun:=False)
        Assert.Equal({first & " 0 True", second & " 1 False"}, Rows(f))
        Assert.Equal("Total Files: 1", Ui(Function() f.Label1.Text))
    End Sub

    <Fact>
    Public Sub ExitSavesOnYesEndsOnNoAndStaysOnCancel()
        Dim f As Form1 = Desktop.Start()
        Ui(Sub() f.chkCalendar.Checked = True)
        Assert.Equal("Save Changes?", Answer(Sub() f.btnExit.PerformClick(), "Yes"))
        Assert.True(Ended())
        Assert.Equal("Checked", Saved("Calendar"))

        f = Desktop.Start(firstRun:=False)
        Ui(Sub() f.chkCalendar.Checked = False)
        Assert.Equal("Save Changes?", Answer(Sub() f.ExitToolStripMenuItem.PerformClick(), "No"))
        Assert.True(Ended())
        Assert.Equal("Checked", Saved("Calendar"))

        f = Desktop.Start(firstRun:=False)
        Ui(Sub() f.chkCalendar.Checked = False)
        Assert.Equal("Save Changes?", Answer(Sub() f.ExitToolStripMenuItem.PerformClick(), "Cancel"))
        Assert.True(Ui(Function() f.Visible))
        ' Closing the window asks the same, and Cancel keeps it open.
        Assert.Equal("Save Changes?", Answer(Sub() f.Close(), "Cancel"))
        Assert.True(Ui(Function() f.Visible))
    End Sub

    <Fact>
    Public Sub TheBorderColourChoiceIsRestored()
        Dim f As Form1 = Desktop.Start()
        Ui(Sub() f.btnSave.PerformClick())
        f = Desktop.Start(firstRun:=False)
        Assert.True(Ui(Function() f.rbAverage.Checked))

        Ui(Sub() f.ColorDialog1.Color = Color.FromArgb(10, 20, 30))
        Answer(Sub() f.rbPick.Checked = True, "OK")
        ' The picked colour is a change not yet saved.
        Assert.Equal("Save Changes?", Answer(Sub() f.btnExit.PerformClick(), "Yes"))
        f = Desktop.Start(firstRun:=False)
        Assert.True(Ui(Function() f.rbPick.Checked))
        Assert.Equal(Color.FromArgb(10, 20, 30).ToArgb(), Ui(Function() f.rbPick.ForeColor.ToArgb()))
    End Sub

    <Fact>
    Public Sub RunAtStartupWritesAndRemovesTheRunEntry()
        Dim f As Form1 = Desktop.Start()
        Dim name As String = GetType(Form1).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product
        Ui(Sub() f.chkStartup.Checked = True)
        ' The program runs inside the test host, whose path Application gives.
        Assert.Equal(Application.ExecutablePath, Saved(name, RunKey))
        Ui(Sub() f.chkStartup.Checked = False)
        Assert.Null(Saved(name, RunKey))
    End Sub

    <Fact>
    Public Sub MinimizedStartsInTheTrayOnlyWhenEverySettingWasRead()
        Dim f As Form1 = Desktop.Start()
        Ui(Sub() f.chkMinimized.Checked = True)
        Ui(Sub() f.btnSave.PerformClick())

        f = Desktop.Start(firstRun:=False)
        Assert.False(Ui(Function() f.Visible))

        Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(SettingsKey, True)
            k.DeleteValue("Calendar")
        End Using
        f = Desktop.Start(firstRun:=False)
        Assert.True(Ui(Function() f.Visible))
        ' The missing value counts as a change not yet saved.
        Assert.Equal("Save Changes?", Answer(Sub() f.btnExit.PerformClick(), "No"))
    End Sub

    <Fact>
    Public Sub MinimizeHidesToTheTrayAndTheTrayShowsTheWindowAgain()
        Dim f As Form1 = Desktop.Start()
        Ui(Sub() f.btnMinimize.PerformClick())
        Assert.True(WaitFor(Function() Not Ui(Function() f.Visible)))

        Ui(Sub() f.SettingsToolStripMenuItem.PerformClick())
        Assert.True(WaitFor(Function() Ui(Function() f.Visible)))

        Ui(Sub() f.btnMinimize.PerformClick())
        Assert.True(WaitFor(Function() Not Ui(Function() f.Visible)))
        Raise(f.niBmpZip2013, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        Assert.True(WaitFor(Function() Ui(Function() f.Visible)))
        Assert.Equal(FormWindowState.Normal, Ui(Function() f.WindowState))
    End Sub
End Class
