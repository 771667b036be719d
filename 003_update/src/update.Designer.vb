<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class update
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents PictureBox_back_image As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_update As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pb1 As System.Windows.Forms.ProgressBar

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PictureBox_back_image = New System.Windows.Forms.PictureBox
        Me.lbl_update = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.pb1 = New System.Windows.Forms.ProgressBar
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.SuspendLayout()
        '
        'PictureBox_back_image
        '
        Me.PictureBox_back_image.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_back_image.Name = "PictureBox_back_image"
        Me.PictureBox_back_image.Size = New System.Drawing.Size(240, 268)
        Me.PictureBox_back_image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lbl_update
        '
        Me.lbl_update.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_update.Location = New System.Drawing.Point(10, 200)
        Me.lbl_update.Name = "lbl_update"
        Me.lbl_update.Size = New System.Drawing.Size(190, 15)
        '
        'pb1
        '
        Me.pb1.Location = New System.Drawing.Point(10, 215)
        Me.pb1.Maximum = 1000
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(164, 20)
        '
        'update
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pb1)
        Me.Controls.Add(Me.lbl_update)
        Me.Controls.Add(Me.PictureBox_back_image)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "update"
        Me.Text = "Solmeto update"
        Me.ResumeLayout(False)

    End Sub

End Class
