<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMap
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMap))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.picMapa = New System.Windows.Forms.PictureBox
        Me.cmb_Lista_lokacija = New System.Windows.Forms.ComboBox
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.PictureBox_back_image = New System.Windows.Forms.PictureBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.pbGo = New System.Windows.Forms.PictureBox
        Me.cbZoom = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'picMapa
        '
        Me.picMapa.Location = New System.Drawing.Point(7, 39)
        Me.picMapa.Name = "picMapa"
        Me.picMapa.Size = New System.Drawing.Size(226, 196)
        Me.picMapa.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'cmb_Lista_lokacija
        '
        Me.cmb_Lista_lokacija.Location = New System.Drawing.Point(38, 239)
        Me.cmb_Lista_lokacija.Name = "cmb_Lista_lokacija"
        Me.cmb_Lista_lokacija.Size = New System.Drawing.Size(195, 22)
        Me.cmb_Lista_lokacija.TabIndex = 2
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(185, 3)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(52, 22)
        Me.NumericUpDown1.TabIndex = 5
        Me.NumericUpDown1.Value = New Decimal(New Integer() {16, 0, 0, 0})
        Me.NumericUpDown1.Visible = False
        '
        'PictureBox_back_image
        '
        Me.PictureBox_back_image.Image = CType(resources.GetObject("PictureBox_back_image.Image"), System.Drawing.Image)
        Me.PictureBox_back_image.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_back_image.Name = "PictureBox_back_image"
        Me.PictureBox_back_image.Size = New System.Drawing.Size(240, 268)
        Me.PictureBox_back_image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.TextBox1.Location = New System.Drawing.Point(34, 10)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(85, 19)
        Me.TextBox1.TabIndex = 51
        '
        'pbGo
        '
        Me.pbGo.Image = CType(resources.GetObject("pbGo.Image"), System.Drawing.Image)
        Me.pbGo.Location = New System.Drawing.Point(121, 10)
        Me.pbGo.Name = "pbGo"
        Me.pbGo.Size = New System.Drawing.Size(23, 20)
        '
        'cbZoom
        '
        Me.cbZoom.Location = New System.Drawing.Point(132, 40)
        Me.cbZoom.Name = "cbZoom"
        Me.cbZoom.Size = New System.Drawing.Size(100, 22)
        Me.cbZoom.TabIndex = 54
        '
        'frmMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.cbZoom)
        Me.Controls.Add(Me.pbGo)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.cmb_Lista_lokacija)
        Me.Controls.Add(Me.picMapa)
        Me.Controls.Add(Me.PictureBox_back_image)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmMap"
        Me.Text = "Solmeto Map !"
        Me.ResumeLayout(False)

    End Sub
    Private mainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents picMapa As System.Windows.Forms.PictureBox
    Friend WithEvents cmb_Lista_lokacija As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents PictureBox_back_image As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents pbGo As System.Windows.Forms.PictureBox
    Friend WithEvents cbZoom As System.Windows.Forms.ComboBox
End Class
