Imports WindowsApplication1

Public Class StartTests
    Inherits DesktopTest

    <Fact>
    Public Sub FirstRunShowsForm1AsTheMainForm()
        Dim f As Form1 = Desktop.Start()

        Assert.NotNull(f)
        Assert.True(Ui(Function() f.Visible))
        Assert.Equal(FormWindowState.Normal, Ui(Function() f.WindowState))
        Assert.Equal("Total Files: 0", Ui(Function() f.Label1.Text))
        Assert.Equal("v" & GetType(Form1).Assembly.GetName().Version.ToString(), Ui(Function() f.lblVersion.Text))
        ' The program ends when its main form closes.
        Assert.Equal("Save Changes?", Answer(Sub() f.Close(), "No"))
        Assert.True(Desktop.Ended())
    End Sub
End Class
