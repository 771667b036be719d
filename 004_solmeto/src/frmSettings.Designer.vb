<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Me.lblLang = New System.Windows.Forms.Label
        Me.cbLang = New System.Windows.Forms.ComboBox
        Me.lblChoosePublic = New System.Windows.Forms.Label
        Me.txtEnterCode = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.lblNote = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.cbTTS = New System.Windows.Forms.CheckBox
        Me.cb_publicChannel = New System.Windows.Forms.ComboBox
        Me.lbl_enterChannel = New System.Windows.Forms.Label
        Me.lbl_GUI = New System.Windows.Forms.Label
        Me.cb_GUI = New System.Windows.Forms.ComboBox
        Me.btnCheck = New System.Windows.Forms.Button
        Me.cbLight = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'lblLang
        '
        Me.lblLang.BackColor = System.Drawing.Color.White
        Me.lblLang.Location = New System.Drawing.Point(12, 117)
        Me.lblLang.Name = "lblLang"
        Me.lblLang.Size = New System.Drawing.Size(100, 17)
        '
        'cbLang
        '
        Me.cbLang.Location = New System.Drawing.Point(12, 137)
        Me.cbLang.Name = "cbLang"
        Me.cbLang.Size = New System.Drawing.Size(100, 22)
        Me.cbLang.TabIndex = 13
        '
        'lblChoosePublic
        '
        Me.lblChoosePublic.BackColor = System.Drawing.Color.White
        Me.lblChoosePublic.Location = New System.Drawing.Point(12, 11)
        Me.lblChoosePublic.Name = "lblChoosePublic"
        Me.lblChoosePublic.Size = New System.Drawing.Size(209, 17)
        '
        'txtEnterCode
        '
        Me.txtEnterCode.Location = New System.Drawing.Point(12, 73)
        Me.txtEnterCode.Name = "txtEnterCode"
        Me.txtEnterCode.Size = New System.Drawing.Size(134, 21)
        Me.txtEnterCode.TabIndex = 3
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(12, 208)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(134, 30)
        Me.btnSave.TabIndex = 4
        '
        'lblNote
        '
        Me.lblNote.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.lblNote.Location = New System.Drawing.Point(12, 241)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(199, 27)
        '
        'cbTTS
        '
        Me.cbTTS.Location = New System.Drawing.Point(12, 164)
        Me.cbTTS.Name = "cbTTS"
        Me.cbTTS.Size = New System.Drawing.Size(209, 20)
        Me.cbTTS.TabIndex = 8
        '
        'cb_publicChannel
        '
        Me.cb_publicChannel.Location = New System.Drawing.Point(12, 31)
        Me.cb_publicChannel.Name = "cb_publicChannel"
        Me.cb_publicChannel.Size = New System.Drawing.Size(167, 22)
        Me.cb_publicChannel.TabIndex = 1
        '
        'lbl_enterChannel
        '
        Me.lbl_enterChannel.Location = New System.Drawing.Point(12, 56)
        Me.lbl_enterChannel.Name = "lbl_enterChannel"
        Me.lbl_enterChannel.Size = New System.Drawing.Size(223, 17)
        '
        'lbl_GUI
        '
        Me.lbl_GUI.Location = New System.Drawing.Point(123, 117)
        Me.lbl_GUI.Name = "lbl_GUI"
        Me.lbl_GUI.Size = New System.Drawing.Size(112, 17)
        '
        'cb_GUI
        '
        Me.cb_GUI.Location = New System.Drawing.Point(123, 137)
        Me.cb_GUI.Name = "cb_GUI"
        Me.cb_GUI.Size = New System.Drawing.Size(100, 22)
        Me.cb_GUI.TabIndex = 16
        '
        'btnCheck
        '
        Me.btnCheck.Location = New System.Drawing.Point(159, 73)
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(72, 21)
        Me.btnCheck.TabIndex = 22
        '
        'cbLight
        '
        Me.cbLight.Location = New System.Drawing.Point(12, 184)
        Me.cbLight.Name = "cbLight"
        Me.cbLight.Size = New System.Drawing.Size(209, 20)
        Me.cbLight.TabIndex = 28
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.cbLight)
        Me.Controls.Add(Me.btnCheck)
        Me.Controls.Add(Me.cb_GUI)
        Me.Controls.Add(Me.lbl_GUI)
        Me.Controls.Add(Me.lbl_enterChannel)
        Me.Controls.Add(Me.cb_publicChannel)
        Me.Controls.Add(Me.cbTTS)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtEnterCode)
        Me.Controls.Add(Me.lblChoosePublic)
        Me.Controls.Add(Me.cbLang)
        Me.Controls.Add(Me.lblLang)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "frmSettings"
        Me.Text = "frmSettings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLang As System.Windows.Forms.Label
    Friend WithEvents cbLang As System.Windows.Forms.ComboBox
    Friend WithEvents lblChoosePublic As System.Windows.Forms.Label
    Friend WithEvents txtEnterCode As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblNote As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents cbTTS As System.Windows.Forms.CheckBox
    Friend WithEvents cb_publicChannel As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_enterChannel As System.Windows.Forms.Label
    Friend WithEvents lbl_GUI As System.Windows.Forms.Label
    Friend WithEvents cb_GUI As System.Windows.Forms.ComboBox
    Friend WithEvents btnCheck As System.Windows.Forms.Button
    Friend WithEvents cbLight As System.Windows.Forms.CheckBox
End Class
