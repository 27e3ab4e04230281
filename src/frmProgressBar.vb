''' <summary>
''' A progress window that appears without taking focus from the active window.
''' </summary>
Public Class frmProgressBar
    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property
End Class
