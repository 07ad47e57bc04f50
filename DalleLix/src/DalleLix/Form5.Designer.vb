Namespace DalleLix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form5

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Positions follow Form5_Resize for a client area of 800 x 600; it recalculates them on every resize.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.AxFTEN31 = New AxFTEN3Lib.AxFTEN3()
        Me.AxASCengineVC261 = New AxASCengineVC26Lib.AxASCengineVC26()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.tokeyfield = New System.Windows.Forms.Button()
        Me.loadkey = New System.Windows.Forms.Button()
        Me.generateRND = New System.Windows.Forms.Button()
        Me.keytoclip = New System.Windows.Forms.Button()
        Me.savekey = New System.Windows.Forms.Button()
        Me.clearkey = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.toinputbox = New System.Windows.Forms.Button()
        Me.Textzwei = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.boxtoclip = New System.Windows.Forms.Button()
        Me.clearbox = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.verschl = New System.Windows.Forms.PictureBox()
        Me.shadow = New System.Windows.Forms.Button()
        Me.saveafterenc = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.entschl = New System.Windows.Forms.PictureBox()
        Me.saveafterdecoding = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.shredder = New System.Windows.Forms.Button()
        Me.secure_chat = New System.Windows.Forms.Button()
        Me.fontTaste = New System.Windows.Forms.Button()
        Me.druck = New System.Windows.Forms.Button()
        Me.readme = New System.Windows.Forms.Button()
        Me.activateButton = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.verschl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.entschl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FontDialog1
        '
        Me.FontDialog1.ShowColor = True
        '
        'AxFTEN31
        '
        Me.AxFTEN31.Location = New System.Drawing.Point(0, 0)
        Me.AxFTEN31.Name = "AxFTEN31"
        Me.AxFTEN31.Size = New System.Drawing.Size(8, 8)
        Me.AxFTEN31.TabIndex = 30
        Me.AxFTEN31.TabStop = False
        Me.AxFTEN31.Visible = False
        '
        'AxASCengineVC261
        '
        Me.AxASCengineVC261.Location = New System.Drawing.Point(8, 0)
        Me.AxASCengineVC261.Name = "AxASCengineVC261"
        Me.AxASCengineVC261.Size = New System.Drawing.Size(8, 8)
        Me.AxASCengineVC261.TabIndex = 31
        Me.AxASCengineVC261.TabStop = False
        Me.AxASCengineVC261.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(140, Byte), CType(177, Byte), CType(220, Byte))
        Me.Label2.Location = New System.Drawing.Point(33, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(750, 86)
        Me.Label2.TabIndex = 32
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(140, Byte), CType(177, Byte), CType(220, Byte))
        Me.Label5.Location = New System.Drawing.Point(40, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 20)
        Me.Label5.TabIndex = 33
        Me.Label5.Text = "Key:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(120, 42)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(668, 20)
        Me.Text1.TabIndex = 3
        '
        'tokeyfield
        '
        Me.tokeyfield.Location = New System.Drawing.Point(20, 16)
        Me.tokeyfield.Name = "tokeyfield"
        Me.tokeyfield.Size = New System.Drawing.Size(253, 23)
        Me.tokeyfield.TabIndex = 0
        Me.tokeyfield.Text = "Clipboard to key"
        '
        'loadkey
        '
        Me.loadkey.Location = New System.Drawing.Point(277, 16)
        Me.loadkey.Name = "loadkey"
        Me.loadkey.Size = New System.Drawing.Size(253, 23)
        Me.loadkey.TabIndex = 1
        Me.loadkey.Text = "Load key"
        '
        'generateRND
        '
        Me.generateRND.Location = New System.Drawing.Point(534, 16)
        Me.generateRND.Name = "generateRND"
        Me.generateRND.Size = New System.Drawing.Size(253, 23)
        Me.generateRND.TabIndex = 2
        Me.generateRND.Text = "Generate key"
        '
        'keytoclip
        '
        Me.keytoclip.Location = New System.Drawing.Point(20, 65)
        Me.keytoclip.Name = "keytoclip"
        Me.keytoclip.Size = New System.Drawing.Size(253, 23)
        Me.keytoclip.TabIndex = 4
        Me.keytoclip.Text = "Key to clipboard"
        '
        'savekey
        '
        Me.savekey.Location = New System.Drawing.Point(277, 65)
        Me.savekey.Name = "savekey"
        Me.savekey.Size = New System.Drawing.Size(253, 23)
        Me.savekey.TabIndex = 5
        Me.savekey.Text = "Save key"
        '
        'clearkey
        '
        Me.clearkey.Location = New System.Drawing.Point(534, 65)
        Me.clearkey.Name = "clearkey"
        Me.clearkey.Size = New System.Drawing.Size(253, 23)
        Me.clearkey.TabIndex = 6
        Me.clearkey.Text = "Clear key"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(140, Byte), CType(177, Byte), CType(220, Byte))
        Me.Label1.Location = New System.Drawing.Point(33, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(750, 277)
        Me.Label1.TabIndex = 34
        '
        'toinputbox
        '
        Me.toinputbox.Location = New System.Drawing.Point(20, 97)
        Me.toinputbox.Name = "toinputbox"
        Me.toinputbox.Size = New System.Drawing.Size(769, 23)
        Me.toinputbox.TabIndex = 7
        Me.toinputbox.Text = "Clipboard to box"
        '
        'Textzwei
        '
        Me.Textzwei.Location = New System.Drawing.Point(42, 122)
        Me.Textzwei.MaxLength = 2147483647
        Me.Textzwei.Multiline = True
        Me.Textzwei.Name = "Textzwei"
        Me.Textzwei.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Textzwei.Size = New System.Drawing.Size(731, 251)
        Me.Textzwei.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Window
        Me.Label3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Label3.Location = New System.Drawing.Point(60, 200)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(690, 40)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Type or paste the text to encrypt or decrypt here. Leave the box empty to encrypt or decrypt files or a folder."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'boxtoclip
        '
        Me.boxtoclip.Location = New System.Drawing.Point(20, 387)
        Me.boxtoclip.Name = "boxtoclip"
        Me.boxtoclip.Size = New System.Drawing.Size(382, 23)
        Me.boxtoclip.TabIndex = 9
        Me.boxtoclip.Text = "Box to clipboard"
        '
        'clearbox
        '
        Me.clearbox.Location = New System.Drawing.Point(407, 387)
        Me.clearbox.Name = "clearbox"
        Me.clearbox.Size = New System.Drawing.Size(382, 23)
        Me.clearbox.TabIndex = 10
        Me.clearbox.Text = "Clear box"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(140, Byte), CType(177, Byte), CType(220, Byte))
        Me.GroupBox1.Controls.Add(Me.verschl)
        Me.GroupBox1.Controls.Add(Me.shadow)
        Me.GroupBox1.Controls.Add(Me.saveafterenc)
        Me.GroupBox1.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.GroupBox1.Location = New System.Drawing.Point(32, 421)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(230, 80)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Encrypt"
        '
        'verschl
        '
        Me.verschl.BackColor = System.Drawing.Color.SteelBlue
        Me.verschl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.verschl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.verschl.Location = New System.Drawing.Point(10, 18)
        Me.verschl.Name = "verschl"
        Me.verschl.Size = New System.Drawing.Size(64, 54)
        Me.verschl.TabIndex = 0
        Me.verschl.TabStop = False
        Me.ToolTip1.SetToolTip(Me.verschl, "Encrypt")
        '
        'shadow
        '
        Me.shadow.Location = New System.Drawing.Point(10, 18)
        Me.shadow.Name = "shadow"
        Me.shadow.Size = New System.Drawing.Size(64, 54)
        Me.shadow.TabIndex = 1
        Me.shadow.Text = "Encrypt"
        Me.shadow.Visible = False
        '
        'saveafterenc
        '
        Me.saveafterenc.BackColor = System.Drawing.Color.FromArgb(CType(140, Byte), CType(177, Byte), CType(220, Byte))
        Me.saveafterenc.Location = New System.Drawing.Point(82, 32)
        Me.saveafterenc.Name = "saveafterenc"
        Me.saveafterenc.Size = New System.Drawing.Size(140, 24)
        Me.saveafterenc.TabIndex = 2
        Me.saveafterenc.Text = "Save after encoding"
        Me.saveafterenc.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(140, Byte), CType(177, Byte), CType(220, Byte))
        Me.GroupBox2.Controls.Add(Me.entschl)
        Me.GroupBox2.Controls.Add(Me.saveafterdecoding)
        Me.GroupBox2.ForeColor = System.Drawing.Color.DarkSlateBlue
        Me.GroupBox2.Location = New System.Drawing.Point(554, 421)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(230, 80)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Decrypt"
        '
        'entschl
        '
        Me.entschl.BackColor = System.Drawing.Color.SteelBlue
        Me.entschl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.entschl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.entschl.Location = New System.Drawing.Point(10, 18)
        Me.entschl.Name = "entschl"
        Me.entschl.Size = New System.Drawing.Size(64, 54)
        Me.entschl.TabIndex = 0
        Me.entschl.TabStop = False
        Me.ToolTip1.SetToolTip(Me.entschl, "Decrypt")
        '
        'saveafterdecoding
        '
        Me.saveafterdecoding.Location = New System.Drawing.Point(82, 32)
        Me.saveafterdecoding.Name = "saveafterdecoding"
        Me.saveafterdecoding.Size = New System.Drawing.Size(140, 24)
        Me.saveafterdecoding.TabIndex = 1
        Me.saveafterdecoding.Text = "Save after decoding"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.shredder)
        Me.GroupBox3.Controls.Add(Me.secure_chat)
        Me.GroupBox3.Controls.Add(Me.fontTaste)
        Me.GroupBox3.Controls.Add(Me.druck)
        Me.GroupBox3.Controls.Add(Me.readme)
        Me.GroupBox3.Controls.Add(Me.activateButton)
        Me.GroupBox3.Controls.Add(Me.PictureBox1)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Location = New System.Drawing.Point(170, 507)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(470, 86)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        '
        'shredder
        '
        Me.shredder.BackColor = System.Drawing.Color.White
        Me.shredder.ForeColor = System.Drawing.Color.FromArgb(CType(225, Byte), CType(98, Byte), CType(0, Byte))
        Me.shredder.Location = New System.Drawing.Point(8, 16)
        Me.shredder.Name = "shredder"
        Me.shredder.Size = New System.Drawing.Size(120, 28)
        Me.shredder.TabIndex = 0
        Me.shredder.Text = "Shredder"
        Me.shredder.UseVisualStyleBackColor = False
        '
        'secure_chat
        '
        Me.secure_chat.Location = New System.Drawing.Point(132, 16)
        Me.secure_chat.Name = "secure_chat"
        Me.secure_chat.Size = New System.Drawing.Size(120, 28)
        Me.secure_chat.TabIndex = 1
        Me.secure_chat.Text = "Secure Private Chat"
        '
        'fontTaste
        '
        Me.fontTaste.Location = New System.Drawing.Point(256, 16)
        Me.fontTaste.Name = "fontTaste"
        Me.fontTaste.Size = New System.Drawing.Size(120, 28)
        Me.fontTaste.TabIndex = 2
        Me.fontTaste.Text = "Font"
        '
        'druck
        '
        Me.druck.Location = New System.Drawing.Point(8, 50)
        Me.druck.Name = "druck"
        Me.druck.Size = New System.Drawing.Size(120, 28)
        Me.druck.TabIndex = 3
        Me.druck.Text = "Print"
        '
        'readme
        '
        Me.readme.Location = New System.Drawing.Point(132, 50)
        Me.readme.Name = "readme"
        Me.readme.Size = New System.Drawing.Size(120, 28)
        Me.readme.TabIndex = 4
        Me.readme.Text = "Manual"
        '
        'activateButton
        '
        Me.activateButton.Location = New System.Drawing.Point(256, 50)
        Me.activateButton.Name = "activateButton"
        Me.activateButton.Size = New System.Drawing.Size(120, 28)
        Me.activateButton.TabIndex = 5
        Me.activateButton.Text = "Activate"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(398, 14)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(56, 48)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "About DalleLix")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(382, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "About"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Form5
        '
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.AxFTEN31)
        Me.Controls.Add(Me.AxASCengineVC261)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Textzwei)
        Me.Controls.Add(Me.toinputbox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.tokeyfield)
        Me.Controls.Add(Me.loadkey)
        Me.Controls.Add(Me.generateRND)
        Me.Controls.Add(Me.keytoclip)
        Me.Controls.Add(Me.savekey)
        Me.Controls.Add(Me.clearkey)
        Me.Controls.Add(Me.boxtoclip)
        Me.Controls.Add(Me.clearbox)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.MinimumSize = New System.Drawing.Size(640, 480)
        Me.Name = "Form5"
        Me.Text = "DalleLix"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.verschl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.entschl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
