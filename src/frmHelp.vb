''' <summary>
''' On load, shows the help page kept beside the executable in the WebBrowser, or warns that it is
''' missing; the menu closes the form or opens a print preview.
''' </summary>
Public Class frmHelp
    Public HelpFile As String

    Private Sub Help_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            ' GetDirFromPath keeps the trailing backslash, so the file name is appended directly.
            HelpFile = GetDirFromPath(Application.ExecutablePath) & "KC Wallpaper Manager.htm"
            If System.IO.File.Exists(HelpFile) Then
                WebBrowser1.Navigate("file:///" & HelpFile)
            Else
                MsgBox("Help File Missing", MsgBoxStyle.Critical, "KCWM: Missing Help File")
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub PrintToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintToolStripMenuItem.Click
        WebBrowser1.ShowPrintPreviewDialog()
    End Sub
End Class
