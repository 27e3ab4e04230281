<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScreenSaver
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ssTimer = New System.Windows.Forms.Timer(Me.components)
        Me.picboxScreenSaver = New System.Windows.Forms.PictureBox()
        CType(Me.picboxScreenSaver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ssTimer
        '
        Me.ssTimer.Interval = 10000
        '
        'picboxScreenSaver
        '
        Me.picboxScreenSaver.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picboxScreenSaver.Location = New System.Drawing.Point(0, 0)
        Me.picboxScreenSaver.Name = "picboxScreenSaver"
        Me.picboxScreenSaver.Size = New System.Drawing.Size(284, 262)
        Me.picboxScreenSaver.TabIndex = 0
        Me.picboxScreenSaver.TabStop = False
        '
        'frmScreenSaver
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.ControlBox = False
        Me.Controls.Add(Me.picboxScreenSaver)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScreenSaver"
        Me.Text = "screen saver"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.picboxScreenSaver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ssTimer As System.Windows.Forms.Timer
    Friend WithEvents picboxScreenSaver As System.Windows.Forms.PictureBox
End Class
