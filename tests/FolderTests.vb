Imports System.IO
Imports WindowsApplication1

Public Class FolderTests
    Inherits DesktopTest

    <Fact>
    Public Sub AddingFoldersCountsTheirPicturesWithOrWithoutSubfolders()
        Dim first As String = MakePictures("add/first", {"a.jpg", "b.png", "c.bmp", "sub/d.jpg"})
        File.WriteAllText(Path.Combine(first, "notes.txt"), "not a picture")
        Dim second As String = MakePictures("add/second", {"e.jpg", "sub/f.png"})
        Dim f As Form1 = Desktop.Start()

        AddFolder(first)
        Assert.Equal("4", Ui(Function() f.lvWP.Items(0).SubItems(1).Text))
        Assert.True(Ui(Function() f.lvWP.Items(0).Checked))
        Assert.Equal(4, Ui(Function() f.lboxWP.Items.Count))
        Assert.Equal("Total Files: 4", Ui(Function() f.Label1.Text))

        Ui(Sub() f.chkWPSubs.Checked = False)
        AddFolder(second)
        Dim row As ListViewItem = Ui(Function() f.lvWP.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = second))
        Assert.Equal("1", Ui(Function() row.SubItems(1).Text))
        Assert.False(Ui(Function() row.Checked))
        Assert.Equal({Path.Combine(second, "e.jpg")}, Ui(Function() f.lboxWP.Items.Cast(Of String)().ToArray()))
        Assert.Equal("Total Files: 5", Ui(Function() f.Label1.Text))
    End Sub

    <Fact>
    Public Sub RemovingSelectedFoldersRebuildsTheTotal()
        Dim first As String = MakePictures("remove/first", {"a.jpg", "b.jpg"})
        Dim second As String = MakePictures("remove/second", {"c.jpg"})
        Dim f As Form1 = Desktop.Start()
        AddFolder(first)
        AddFolder(second)
        Assert.Equal("Total Files: 3", Ui(Function() f.Label1.Text))

        Ui(Sub() f.lvWP.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = first).Selected = True)
        Ui(Sub() f.btnRemoveFolder.PerformClick())

        Assert.Equal({second}, Ui(Function() f.lvWP.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()))
        Assert.Equal(0, Ui(Function() f.lboxWP.Items.Count))
        Assert.Equal("Total Files: 1", Ui(Function() f.Label1.Text))
    End Sub

    <Fact>
    Public Sub ClickingARowListsItsFilesAndCheckingItRecounts()
        Dim first As String = MakePictures("rows/first", {"a.jpg", "sub/b.jpg", "sub/c.png"})
        Dim second As String = MakePictures("rows/second", {"d.jpg"})
        Dim f As Form1 = Desktop.Start()
        AddFolder(first)
        AddFolder(second)
        Dim row As ListViewItem = Ui(Function() f.lvWP.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = first))

        Ui(Sub() f.lvWP.FocusedItem = row)
        Raise(f.lvWP, "OnClick")
        Assert.Equal(3, Ui(Function() f.lboxWP.Items.Count))

        Ui(Sub() row.Checked = False)
        Assert.Equal("1", Ui(Function() row.SubItems(1).Text))
        Assert.Equal({Path.Combine(first, "a.jpg")}, Ui(Function() f.lboxWP.Items.Cast(Of String)().ToArray()))
        Assert.Equal("Total Files: 2", Ui(Function() f.Label1.Text))

        Ui(Sub() row.Checked = True)
        Assert.Equal("3", Ui(Function() row.SubItems(1).Text))
        Assert.Equal("Total Files: 4", Ui(Function() f.Label1.Text))
    End Sub

    <Fact>
    Public Sub ClickingAFileShowsItInThePreview()
        Dim folder As String = MakePictures("preview", {"a.png"})
        Dim f As Form1 = Desktop.Start()
        AddFolder(folder)

        Ui(Sub() f.lboxWP.SelectedIndex = 0)
        Raise(f.lboxWP, "OnClick")

        Assert.Equal(Path.Combine(folder, "a.png"), Ui(Function() f.PictureBox1.ImageLocation))
        WaitFor(Function() Ui(Function() f.PictureBox1.Image.Size) = New Size(200, 100))
        Assert.Equal(New Size(200, 100), Ui(Function() f.PictureBox1.Image.Size))
    End Sub
End Class
