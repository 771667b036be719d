<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmType1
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mi_Map = New System.Windows.Forms.MenuItem
        Me.mi_Menu = New System.Windows.Forms.MenuItem
        Me.mi_Settings = New System.Windows.Forms.MenuItem
        Me.mi_Exit = New System.Windows.Forms.MenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox_back_image = New System.Windows.Forms.PictureBox
        Me.pb_Search = New System.Windows.Forms.PictureBox
        Me.lblTrackingMode = New TransparentLabel
        Me.lblTrackingDesc = New TransparentLabel
        Me.lbl_Tsat = New TransparentLabel
        Me.lblTitle = New TransparentLabel
        Me.PictureBox_main_image = New System.Windows.Forms.PictureBox
        Me.txt_Tekst = New System.Windows.Forms.TextBox
        Me.pb_TTS_play = New System.Windows.Forms.PictureBox
        Me.pb_TTS_stop = New System.Windows.Forms.PictureBox
        Me.pb_Image = New System.Windows.Forms.PictureBox
        Me.pb_Video = New System.Windows.Forms.PictureBox
        Me.pb_Sound = New System.Windows.Forms.PictureBox
        Me.pbInfo = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.mi_Map)
        Me.MainMenu1.MenuItems.Add(Me.mi_Menu)
        Me.mi_Map.Text = "Map"
        Me.mi_Menu.MenuItems.Add(Me.mi_Settings)
        Me.mi_Menu.MenuItems.Add(Me.mi_Exit)
        Me.mi_Menu.Text = "Menu"
        Me.mi_Settings.Text = "Settings"
        Me.mi_Exit.Text = "Exit"
        '
        'Timer1
        '
        Me.Timer1.Interval = 2000
        '
        'PictureBox_back_image
        '
        Me.PictureBox_back_image.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_back_image.Name = "PictureBox_back_image"
        Me.PictureBox_back_image.Size = New System.Drawing.Size(240, 268)
        Me.PictureBox_back_image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pb_Search
        '
        Me.pb_Search.Location = New System.Drawing.Point(70, 60)
        Me.pb_Search.Name = "pb_Search"
        Me.pb_Search.Size = New System.Drawing.Size(100, 100)
        Me.pb_Search.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblTrackingMode
        '
        Me.lblTrackingMode.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblTrackingMode.Location = New System.Drawing.Point(10, 20)
        Me.lblTrackingMode.Name = "lblTrackingMode"
        Me.lblTrackingMode.Size = New System.Drawing.Size(220, 22)
        '
        'lblTrackingDesc
        '
        Me.lblTrackingDesc.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lblTrackingDesc.Location = New System.Drawing.Point(10, 175)
        Me.lblTrackingDesc.Name = "lblTrackingDesc"
        Me.lblTrackingDesc.Size = New System.Drawing.Size(220, 20)
        '
        'lbl_Tsat
        '
        Me.lbl_Tsat.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lbl_Tsat.Location = New System.Drawing.Point(10, 200)
        Me.lbl_Tsat.Name = "lbl_Tsat"
        Me.lbl_Tsat.Size = New System.Drawing.Size(220, 20)
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.Location = New System.Drawing.Point(8, 4)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(224, 20)
        Me.lblTitle.Visible = False
        '
        'PictureBox_main_image
        '
        Me.PictureBox_main_image.Location = New System.Drawing.Point(8, 28)
        Me.PictureBox_main_image.Name = "PictureBox_main_image"
        Me.PictureBox_main_image.Size = New System.Drawing.Size(100, 76)
        Me.PictureBox_main_image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox_main_image.Visible = False
        '
        'txt_Tekst
        '
        Me.txt_Tekst.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.txt_Tekst.Location = New System.Drawing.Point(8, 110)
        Me.txt_Tekst.Multiline = True
        Me.txt_Tekst.Name = "txt_Tekst"
        Me.txt_Tekst.ReadOnly = True
        Me.txt_Tekst.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Tekst.Size = New System.Drawing.Size(224, 108)
        Me.txt_Tekst.Visible = False
        '
        'pb_TTS_play
        '
        Me.pb_TTS_play.Location = New System.Drawing.Point(116, 28)
        Me.pb_TTS_play.Name = "pb_TTS_play"
        Me.pb_TTS_play.Size = New System.Drawing.Size(32, 32)
        Me.pb_TTS_play.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_TTS_play.Visible = False
        '
        'pb_TTS_stop
        '
        Me.pb_TTS_stop.Location = New System.Drawing.Point(154, 28)
        Me.pb_TTS_stop.Name = "pb_TTS_stop"
        Me.pb_TTS_stop.Size = New System.Drawing.Size(32, 32)
        Me.pb_TTS_stop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_TTS_stop.Visible = False
        '
        'pb_Image
        '
        Me.pb_Image.Location = New System.Drawing.Point(8, 226)
        Me.pb_Image.Name = "pb_Image"
        Me.pb_Image.Size = New System.Drawing.Size(40, 40)
        Me.pb_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_Image.Visible = False
        '
        'pb_Video
        '
        Me.pb_Video.Location = New System.Drawing.Point(56, 226)
        Me.pb_Video.Name = "pb_Video"
        Me.pb_Video.Size = New System.Drawing.Size(40, 40)
        Me.pb_Video.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_Video.Visible = False
        '
        'pb_Sound
        '
        Me.pb_Sound.Location = New System.Drawing.Point(104, 226)
        Me.pb_Sound.Name = "pb_Sound"
        Me.pb_Sound.Size = New System.Drawing.Size(40, 40)
        Me.pb_Sound.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_Sound.Visible = False
        '
        'pbInfo
        '
        Me.pbInfo.Location = New System.Drawing.Point(192, 226)
        Me.pbInfo.Name = "pbInfo"
        Me.pbInfo.Size = New System.Drawing.Size(40, 40)
        Me.pbInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbInfo.Visible = False
        '
        'frmType1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.pbInfo)
        Me.Controls.Add(Me.pb_Sound)
        Me.Controls.Add(Me.pb_Video)
        Me.Controls.Add(Me.pb_Image)
        Me.Controls.Add(Me.pb_TTS_stop)
        Me.Controls.Add(Me.pb_TTS_play)
        Me.Controls.Add(Me.txt_Tekst)
        Me.Controls.Add(Me.PictureBox_main_image)
        Me.PictureBox_back_image.Controls.Add(Me.lblTitle)
        Me.PictureBox_back_image.Controls.Add(Me.lbl_Tsat)
        Me.PictureBox_back_image.Controls.Add(Me.lblTrackingDesc)
        Me.PictureBox_back_image.Controls.Add(Me.lblTrackingMode)
        Me.Controls.Add(Me.pb_Search)
        Me.Controls.Add(Me.PictureBox_back_image)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmType1"
        Me.Text = "Solmeto"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mi_Map As System.Windows.Forms.MenuItem
    Friend WithEvents mi_Menu As System.Windows.Forms.MenuItem
    Friend WithEvents mi_Settings As System.Windows.Forms.MenuItem
    Friend WithEvents mi_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox_back_image As System.Windows.Forms.PictureBox
    Friend WithEvents pb_Search As System.Windows.Forms.PictureBox
    Friend WithEvents lblTrackingMode As TransparentLabel
    Friend WithEvents lblTrackingDesc As TransparentLabel
    Friend WithEvents lbl_Tsat As TransparentLabel
    Friend WithEvents lblTitle As TransparentLabel
    Friend WithEvents PictureBox_main_image As System.Windows.Forms.PictureBox
    Friend WithEvents txt_Tekst As System.Windows.Forms.TextBox
    Friend WithEvents pb_TTS_play As System.Windows.Forms.PictureBox
    Friend WithEvents pb_TTS_stop As System.Windows.Forms.PictureBox
    Friend WithEvents pb_Image As System.Windows.Forms.PictureBox
    Friend WithEvents pb_Video As System.Windows.Forms.PictureBox
    Friend WithEvents pb_Sound As System.Windows.Forms.PictureBox
    Friend WithEvents pbInfo As System.Windows.Forms.PictureBox
End Class
