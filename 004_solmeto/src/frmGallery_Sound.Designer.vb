<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGallery_Sound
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
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.pProgress = New System.Windows.Forms.ProgressBar()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.pb_Play = New System.Windows.Forms.PictureBox()
        Me.pb_Stop = New System.Windows.Forms.PictureBox()
        Me.PictureBox_back_image = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'pProgress
        '
        Me.pProgress.Location = New System.Drawing.Point(8, 195)
        Me.pProgress.Name = "pProgress"
        Me.pProgress.Size = New System.Drawing.Size(224, 13)
        '
        'ListView1
        '
        Me.ListView1.BackColor = System.Drawing.Color.White
        Me.ListView1.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular)
        Me.ListView1.ForeColor = System.Drawing.Color.Navy
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(8, 42)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(224, 156)
        Me.ListView1.TabIndex = 6
        Me.ListView1.View = System.Windows.Forms.View.List
        '
        'pb_Play
        '
        Me.pb_Play.Location = New System.Drawing.Point(170, 214)
        Me.pb_Play.Name = "pb_Play"
        Me.pb_Play.Size = New System.Drawing.Size(52, 52)
        Me.pb_Play.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pb_Stop
        '
        Me.pb_Stop.Location = New System.Drawing.Point(18, 214)
        Me.pb_Stop.Name = "pb_Stop"
        Me.pb_Stop.Size = New System.Drawing.Size(52, 52)
        Me.pb_Stop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox_back_image
        '
        Me.PictureBox_back_image.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_back_image.Name = "PictureBox_back_image"
        Me.PictureBox_back_image.Size = New System.Drawing.Size(240, 268)
        Me.PictureBox_back_image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'frmGallery_Sound
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pb_Play)
        Me.Controls.Add(Me.pb_Stop)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.pProgress)
        Me.Controls.Add(Me.PictureBox_back_image)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmGallery_Sound"
        Me.Text = "Sound gallery !"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents pb_Play As System.Windows.Forms.PictureBox
    Friend WithEvents pb_Stop As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_back_image As System.Windows.Forms.PictureBox
End Class
