' Shared helpers for the wallpaper and screen saver forms. They split backslash paths into folder,
' name and extension, draw random numbers from one shared generator, and load images from an
' in-memory copy of the file. They average pixel colours with GetPixel, either over a whole image
' or over its top-right block, where the result is turned into black or white for contrast.
' BuildFullList gathers image paths from the folders listed in a ListView.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Runtime.InteropServices

Module Module1
    ''' <summary>
    ''' Only a file name; frmScreenSaver joins it to the user's My Pictures folder.
    ''' </summary>
    Public Const SSImageFile As String = "BmpZipSS.jpg"
    Public Const WallpaperFile As String = "kcwm2012.jpg"

    ''' <summary>
    ''' Matches the exact text "1" to "12", so "01", " 1" or "13" all give "Bad Month"; the ByRef
    ''' argument is never changed.
    ''' </summary>
    Public Function GetMonthname(ByRef MonthNum As String) As String
        Select Case MonthNum
            Case "1"
                Return "January"
            Case "2"
                Return "February"
            Case "3"
                Return "March"
            Case "4"
                Return "April"
            Case "5"
                Return "May"
            Case "6"
                Return "June"
            Case "7"
                Return "July"
            Case "8"
                Return "August"
            Case "9"
                Return "September"
            Case "10"
                Return "October"
            Case "11"
                Return "November"
            Case "12"
                Return "December"
            Case Else
                Return "Bad Month"
        End Select
    End Function
    Public Function GetDirFromPath(ByVal path As String) As String
        Try
            ' Keeps the trailing backslash, so "C:\a\b.jpg" gives "C:\a\"; with no backslash
            ' LastIndexOf is -1 and the result is "", and a null path throws and is caught as "".
            Return path.Substring(0, path.LastIndexOf("\") + 1)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetFileNameFromPath(ByVal path As String) As String
        Try
            ' Only a backslash separates folders, so a path without one comes back whole.
            Return path.Substring(path.LastIndexOf("\") + 1)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetFileNameWithoutExtFromPath(ByVal path As String) As String
        Try
            Dim RetVal As String
            RetVal = path.Substring(path.LastIndexOf("\") + 1)
            ' The last dot is used, so "pic.old.jpg" gives "pic.old", and a name whose only dot
            ' comes first, such as ".cfg", gives "".
            Dim DotLoc As Integer = RetVal.LastIndexOf(".")
            If DotLoc <> -1 Then
                GetFileNameWithoutExtFromPath = RetVal.Substring(0, DotLoc)
            Else
                GetFileNameWithoutExtFromPath = RetVal

            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetExtensionFromPath(ByVal path As String) As String
        Try
            Dim DotLoc As Integer
            DotLoc = path.LastIndexOf(".")
            ' A dot before the last backslash is in a folder name, so "C:\x.y\photo" gives "".
            If DotLoc < path.LastIndexOf("\") Then DotLoc = -1
            If DotLoc <> -1 Then
                GetExtensionFromPath = path.Substring(DotLoc)
            Else
                GetExtensionFromPath = ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function
    Public Function GetRandom(ByVal Min As Integer, ByVal Max As Integer) As Integer
        ' Static keeps one generator across all calls, so every call draws from the same sequence
        ' instead of making a new one; Next returns Min up to Max - 1.
        Static Generator As System.Random = New System.Random()
        Return Generator.Next(Min, Max)
    End Function

    Public Function StreamImage(ByVal Imgname As String) As Image
        ' The image reads its stream for as long as it lives, so it gets a copy of the file in
        ' memory, and the file is closed at once, even when decoding fails.
        Dim stream As System.IO.MemoryStream = New System.IO.MemoryStream(System.IO.File.ReadAllBytes(Imgname))
        ' The memory stream is not closed here, since the image keeps reading it.
        StreamImage = Image.FromStream(stream)
    End Function

    Public Function getAverageColor(ByVal imageFilePath As String, ByVal progress As Boolean) As Color
        ' A Bitmap opened from a path keeps the file locked until Dispose below.
        Dim b As Bitmap = New Bitmap(imageFilePath)
        Dim sumRed As Long = 0
        Dim sumGreen As Long = 0
        Dim sumBlue As Long = 0
        Dim i As Long
        Dim j As Long

        ' The progress form is always created and closed, but shown only when progress is True;
        ' its bar steps once per column.
        Dim fbar As New frmProgressBar
        fbar.StartPosition = FormStartPosition.CenterScreen
        fbar.Size = New Size(100, 10)
        fbar.ProgressBar1.Maximum = b.Width
        fbar.ProgressBar1.Style = ProgressBarStyle.Continuous
        If progress Then
            fbar.ShowInTaskbar = False
            fbar.Show()
        End If

        For i = 0 To b.Width - 1
            fbar.ProgressBar1.Value = i
            For j = 0 To b.Height - 1
                ' One GetPixel call per pixel; the sums are Long to hold many values of 255.
                Dim pixelColor As Color = b.GetPixel(i, j)
                sumRed += pixelColor.R
                sumGreen += pixelColor.G
                sumBlue += pixelColor.B
            Next
        Next
        Dim totalPixels As Long = b.Height * b.Width
        ' Integer division rounds down: red values 10 and 11 over 2 pixels give 21 \ 2 = 10.
        Dim avgRed As Integer = Math.Min(sumRed \ totalPixels, 255)
        Dim avgGreen As Integer = Math.Min(sumGreen \ totalPixels, 255)
        Dim avgBlue As Integer = Math.Min(sumBlue \ totalPixels, 255)
        fbar.Close()
        b.Dispose()
        getAverageColor = Color.FromArgb(avgRed, avgGreen, avgBlue)
    End Function


    Public Function GetCalendarBrush(ByVal imageFilePath As String, ByVal xStart As Single, ByVal yEnd As Single) As Color
        Dim myColor As Color
        Dim b As Bitmap = New Bitmap(imageFilePath)
        Dim sumRed As Long = 0
        Dim sumGreen As Long = 0
        Dim sumBlue As Long = 0
        Dim i As Long
        Dim j As Long

        ' Covers columns xStart to the right edge and rows 0 to yEnd, the image's top-right block.
        For i = xStart To b.Width - 1
            For j = 0 To yEnd
                Dim pixelColor As Color = b.GetPixel(i, j)
                sumRed += pixelColor.R
                sumGreen += pixelColor.G
                sumBlue += pixelColor.B
            Next
        Next
        ' The loops round their bounds to whole pixels and take rows 0 to yEnd, yEnd + 1 rows.
        Dim totalPixels As Long = (CLng(yEnd) + 1) * (b.Width - CLng(xStart))
        Dim avgRed As Integer = Math.Min(sumRed \ totalPixels, 255)
        Dim avgGreen As Integer = Math.Min(sumGreen \ totalPixels, 255)
        Dim avgBlue As Integer = Math.Min(sumBlue \ totalPixels, 255)
        b.Dispose()

        myColor = Color.FromArgb(avgRed, avgGreen, avgBlue)
        ' GetBrightness is HSL lightness, (max + min) / 2 / 255: an average of (40, 40, 40) gives
        ' about 0.16 and white, while (128, 128, 128) gives about 0.50 and black.
        If myColor.GetBrightness < 0.5 Then
            Return Color.White
        Else
            Return Color.Black
        End If
    End Function

    ''' <summary>
    ''' FileTypes holds patterns split on "|", such as "*.jpg|*.bmp". Each folder is searched once
    ''' per pattern, in ListView order, and a checked item's subfolders are included. A file
    ''' matching two patterns is therefore added twice.
    ''' </summary>
    Public Function BuildFullList(ByRef FileTypes As String, ByVal DirList As ListView) As ArrayList
        Dim s As String
        BuildFullList = New ArrayList
        Dim item As ListViewItem
        Dim fileList() As String

        For Each item In DirList.Items
            ' A folder that no longer exists adds no files, and the folders after it are still read.
            If Not System.IO.Directory.Exists(item.SubItems(0).Text) Then Continue For
            For Each s In FileTypes.Split("|"c)
                If item.Checked = True Then
                    fileList = System.IO.Directory.GetFiles _
                       (item.SubItems(0).Text, s, System.IO.SearchOption.AllDirectories)
                Else
                    fileList = System.IO.Directory.GetFiles _
                        (item.SubItems(0).Text, s, System.IO.SearchOption.TopDirectoryOnly)
                End If
                BuildFullList.AddRange(fileList)
            Next
        Next

    End Function
End Module
