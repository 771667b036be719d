<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGallery_Image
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox_back_image = New System.Windows.Forms.PictureBox
        Me.pb_Left = New System.Windows.Forms.PictureBox
        Me.pb_Right = New System.Windows.Forms.PictureBox
        Me.pb_Full_Image = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(8, 37)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(224, 168)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox_back_image
        '
        Me.PictureBox_back_image.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_back_image.Name = "PictureBox_back_image"
        Me.PictureBox_back_image.Size = New System.Drawing.Size(240, 268)
        Me.PictureBox_back_image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pb_Left
        '
        Me.pb_Left.Location = New System.Drawing.Point(12, 219)
        Me.pb_Left.Name = "pb_Left"
        Me.pb_Left.Size = New System.Drawing.Size(62, 46)
        Me.pb_Left.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pb_Right
        '
        Me.pb_Right.Location = New System.Drawing.Point(166, 219)
        Me.pb_Right.Name = "pb_Right"
        Me.pb_Right.Size = New System.Drawing.Size(62, 46)
        Me.pb_Right.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pb_Full_Image
        '
        Me.pb_Full_Image.BackColor = System.Drawing.Color.Black
        Me.pb_Full_Image.Location = New System.Drawing.Point(0, 0)
        Me.pb_Full_Image.Name = "pb_Full_Image"
        Me.pb_Full_Image.Size = New System.Drawing.Size(10, 10)
        Me.pb_Full_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pb_Full_Image.Visible = False
        '
        'frmGallery_Image
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pb_Full_Image)
        Me.Controls.Add(Me.pb_Right)
        Me.Controls.Add(Me.pb_Left)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox_back_image)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmGallery_Image"
        Me.Text = "Image gallery !"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_back_image As System.Windows.Forms.PictureBox
    Friend WithEvents pb_Left As System.Windows.Forms.PictureBox
    Friend WithEvents pb_Right As System.Windows.Forms.PictureBox
    Friend WithEvents pb_Full_Image As System.Windows.Forms.PictureBox

End Class
