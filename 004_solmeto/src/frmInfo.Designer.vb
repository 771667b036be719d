<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfo
    Inherits System.Windows.Forms.Form

    'System.Windows.Forms.Form overrides dispose to clean up the component list.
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblAditInfo = New System.Windows.Forms.Label()
        Me.lblAdTitle = New System.Windows.Forms.Label()
        Me.pbAd = New System.Windows.Forms.PictureBox()
        Me.pb_back = New System.Windows.Forms.PictureBox()
        Me.pb_phone = New System.Windows.Forms.PictureBox()
        Me.pb_email = New System.Windows.Forms.PictureBox()
        Me.pb_web = New System.Windows.Forms.PictureBox()
        Me.pb_ad_web = New System.Windows.Forms.PictureBox()
        Me.pb_ad_email = New System.Windows.Forms.PictureBox()
        Me.pb_ad_phone = New System.Windows.Forms.PictureBox()
        Me.lblAdAditInfo = New System.Windows.Forms.Label()
        Me.lblAdInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(8, 38)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(184, 18)
        '
        'lblAditInfo
        '
        Me.lblAditInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.lblAditInfo.Location = New System.Drawing.Point(8, 67)
        Me.lblAditInfo.Name = "lblAditInfo"
        Me.lblAditInfo.Size = New System.Drawing.Size(184, 73)
        '
        'lblAdTitle
        '
        Me.lblAdTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.lblAdTitle.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblAdTitle.ForeColor = System.Drawing.Color.Black
        Me.lblAdTitle.Location = New System.Drawing.Point(72, 146)
        Me.lblAdTitle.Name = "lblAdTitle"
        Me.lblAdTitle.Size = New System.Drawing.Size(163, 18)
        Me.lblAdTitle.Visible = False
        '
        'pbAd
        '
        Me.pbAd.Location = New System.Drawing.Point(8, 169)
        Me.pbAd.Name = "pbAd"
        Me.pbAd.Size = New System.Drawing.Size(81, 90)
        Me.pbAd.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbAd.Visible = False
        '
        'pb_back
        '
        Me.pb_back.Location = New System.Drawing.Point(0, 0)
        Me.pb_back.Name = "pb_back"
        Me.pb_back.Size = New System.Drawing.Size(240, 268)
        Me.pb_back.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'pb_phone
        '
        Me.pb_phone.Location = New System.Drawing.Point(198, 38)
        Me.pb_phone.Name = "pb_phone"
        Me.pb_phone.Size = New System.Drawing.Size(32, 32)
        Me.pb_phone.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_phone.Visible = False
        '
        'pb_email
        '
        Me.pb_email.Location = New System.Drawing.Point(198, 73)
        Me.pb_email.Name = "pb_email"
        Me.pb_email.Size = New System.Drawing.Size(32, 32)
        Me.pb_email.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_email.Visible = False
        '
        'pb_web
        '
        Me.pb_web.Location = New System.Drawing.Point(198, 108)
        Me.pb_web.Name = "pb_web"
        Me.pb_web.Size = New System.Drawing.Size(32, 32)
        Me.pb_web.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_web.Visible = False
        '
        'pb_ad_web
        '
        Me.pb_ad_web.Location = New System.Drawing.Point(198, 229)
        Me.pb_ad_web.Name = "pb_ad_web"
        Me.pb_ad_web.Size = New System.Drawing.Size(32, 32)
        Me.pb_ad_web.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_ad_web.Visible = False
        '
        'pb_ad_email
        '
        Me.pb_ad_email.Location = New System.Drawing.Point(160, 229)
        Me.pb_ad_email.Name = "pb_ad_email"
        Me.pb_ad_email.Size = New System.Drawing.Size(32, 32)
        Me.pb_ad_email.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_ad_email.Visible = False
        '
        'pb_ad_phone
        '
        Me.pb_ad_phone.Location = New System.Drawing.Point(122, 229)
        Me.pb_ad_phone.Name = "pb_ad_phone"
        Me.pb_ad_phone.Size = New System.Drawing.Size(32, 32)
        Me.pb_ad_phone.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb_ad_phone.Visible = False
        '
        'lblAdAditInfo
        '
        Me.lblAdAditInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.lblAdAditInfo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblAdAditInfo.ForeColor = System.Drawing.Color.Black
        Me.lblAdAditInfo.Location = New System.Drawing.Point(95, 169)
        Me.lblAdAditInfo.Name = "lblAdAditInfo"
        Me.lblAdAditInfo.Size = New System.Drawing.Size(135, 55)
        Me.lblAdAditInfo.Visible = False
        '
        'lblAdInfo
        '
        Me.lblAdInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.lblAdInfo.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblAdInfo.ForeColor = System.Drawing.Color.Black
        Me.lblAdInfo.Location = New System.Drawing.Point(8, 146)
        Me.lblAdInfo.Name = "lblAdInfo"
        Me.lblAdInfo.Size = New System.Drawing.Size(64, 18)
        '
        'frmInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.lblAdInfo)
        Me.Controls.Add(Me.lblAdAditInfo)
        Me.Controls.Add(Me.pb_ad_web)
        Me.Controls.Add(Me.pb_ad_email)
        Me.Controls.Add(Me.pb_ad_phone)
        Me.Controls.Add(Me.pb_web)
        Me.Controls.Add(Me.pb_email)
        Me.Controls.Add(Me.pb_phone)
        Me.Controls.Add(Me.pbAd)
        Me.Controls.Add(Me.lblAdTitle)
        Me.Controls.Add(Me.lblAditInfo)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.pb_back)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmInfo"
        Me.Text = "Info"
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblAditInfo As System.Windows.Forms.Label
    Friend WithEvents lblAdTitle As System.Windows.Forms.Label
    Friend WithEvents pbAd As System.Windows.Forms.PictureBox
    Friend WithEvents pb_back As System.Windows.Forms.PictureBox
    Friend WithEvents pb_phone As System.Windows.Forms.PictureBox
    Friend WithEvents pb_email As System.Windows.Forms.PictureBox
    Friend WithEvents pb_web As System.Windows.Forms.PictureBox
    Friend WithEvents pb_ad_web As System.Windows.Forms.PictureBox
    Friend WithEvents pb_ad_email As System.Windows.Forms.PictureBox
    Friend WithEvents pb_ad_phone As System.Windows.Forms.PictureBox
    Friend WithEvents lblAdAditInfo As System.Windows.Forms.Label
    Friend WithEvents lblAdInfo As System.Windows.Forms.Label
End Class
