Imports System.IO
Imports WindowsApplication1
Imports Forms = WindowsApplication1.My.MyProject

Public Class WindowTests
    Inherits DesktopTest

    <Fact>
    Public Sub HelpFindsThePageBesideTheProgram()
        Dim f As Form1 = Desktop.Start()

        Ui(Sub() f.btnHelp.PerformClick())

        Assert.True(File.Exists(Ui(Function() Forms.Forms.frmHelp.HelpFile)))
        Assert.Null(Dialog(1))
    End Sub

    <Fact>
    Public Sub ScreenSaverShowsAListedPictureAndAKeyPressClosesIt()
        Dim f As Form1 = Desktop.Start()
        Ui(Sub() f.btnScreenSaver.PerformClick())
        Dim saver As frmScreenSaver = Ui(Function() Forms.Forms.frmScreenSaver)
        ' Waits a fixed two seconds so a picture would have had time to appear; with no folder
        ' listed yet, the image must still be empty.
        Threading.Thread.Sleep(2000)
        Assert.Null(Ui(Function() saver.picboxScreenSaver.Image))
        ' A Space key raised through the protected OnKeyDown must close and dispose the saver.
        Raise(saver, "OnKeyDown", New KeyEventArgs(Keys.Space))
        Assert.True(Ui(Function() saver.IsDisposed))

        AddFolder(MakePictures("saver", {"a.jpg"}))
        Ui(Sub() f.btnScreenSaver.PerformClick())
        ' The form is fetched again because the default form instance is recreated after the
        ' earlier one was disposed.
        saver = Ui(Function() Forms.Forms.frmScreenSaver)
        Assert.True(WaitFor(Function() Ui(Function() saver.picboxScreenSaver.Image IsNot Nothing)))
        ' Showing a picture must also leave SSImageFile in the Pictures folder.
        Assert.True(File.Exists(Path.Combine(Pictures, SSImageFile)))
        Raise(saver, "OnKeyDown", New KeyEventArgs(Keys.Space))
        Assert.True(Ui(Function() saver.IsDisposed))
    End Sub
End Class
