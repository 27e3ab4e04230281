''' <summary>
''' Full-screen slideshow. The timer first fires a second after loading, then every ten seconds,
''' each time converting a random path from Form1.FullList into SSImageFile in My Pictures and
''' showing that file. Any key, or a mouse move of more than 3 pixels over the form or the picture,
''' closes it; the cursor is hidden on load and shown again on closing.
''' </summary>
Public Class frmScreenSaver
    Public OldX As Integer
    Public OldY As Integer
    Private Sub ssTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ssTimer.Tick
        Dim myImgConvertedFile As String = My.Computer.FileSystem.CombinePath(My.Computer.FileSystem.SpecialDirectories.MyPictures, SSImageFile)
        ' With an empty list no picture is loaded and the timer restarts at its current interval.
        Dim c As Integer = Form1.FullList.Count
        If c > 0 Then
            ' The timer stays stopped while the file converts and while any error box is open, so
            ' ticks do not overlap.
            ssTimer.Stop()
            ssTimer.Interval = 10000
            Dim r As Integer = GetRandom(0, c)
            Dim FileName As String = Form1.FullList.Item(r).ToString
            Dim FileWOExt As String = GetFileNameWithoutExtFromPath(FileName)
            Try
                FileName = Form1.ConvertBitmap2(FileName, myImgConvertedFile, FileWOExt)
                Dim shown As Image = Me.picboxScreenSaver.Image
                Me.picboxScreenSaver.Image = StreamImage(myImgConvertedFile)
                ' The picture shown before is released, so ticks do not pile up bitmaps.
                If shown IsNot Nothing Then shown.Dispose()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
        ssTimer.Start()
    End Sub

    Private Sub frmScreenSaver_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Cursor.Show()
    End Sub

    Private Sub frmScreenSaver_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ssTimer.Stop()
        Me.Close()
    End Sub

    Private Sub frmScreenSaver_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Cursor.Hide()
        ssTimer.Interval = 1000
        ssTimer.Start()
    End Sub

    Private Sub frmScreenSaver_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        Static lastX As Integer
        Static lastY As Integer
        ' The stored position starts at 0, so the first event only records it; a move is tested
        ' only once both stored coordinates are above 0.
        If lastX > 0 And lastY > 0 And _
        (Math.Abs(e.X - lastX) > 3 Or Math.Abs(e.Y - lastY) > 3) Then
            ssTimer.Stop()
            Me.Close()
        End If
        lastX = e.X
        lastY = e.Y
    End Sub

    Private Sub picboxScreenSaver_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles picboxScreenSaver.MouseMove
        If OldX > 0 And OldY > 0 And _
            (Math.Abs(e.X - OldX) > 3 Or Math.Abs(e.Y - OldY) > 3) Then
            ssTimer.Stop()
            Me.Close()
        End If
        OldX = e.X
        OldY = e.Y
    End Sub
End Class
