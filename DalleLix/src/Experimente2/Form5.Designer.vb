Namespace Experimente2
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.druck = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.saveafterdecoding = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.AxBinEngine31vc71 = New AxBinEngine31vc7Lib.AxBinEngine31vc7
        Me.AxASCengineVC261 = New AxASCengineVC26Lib.AxASCengineVC26
        Me.saveafterenc = New System.Windows.Forms.CheckBox
        Me.fontTaste = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.Textzwei = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Image4 = New System.Windows.Forms.Button
        Me.tokeyfield = New System.Windows.Forms.Button
        Me.keytoclip = New System.Windows.Forms.Button
        Me.shadow = New System.Windows.Forms.Button
        Me.toinputbox = New System.Windows.Forms.Button
        Me.boxtoclip = New System.Windows.Forms.Button
        Me.clearkey = New System.Windows.Forms.Button
        Me.clearbox = New System.Windows.Forms.Button
        Me.verschl = New System.Windows.Forms.PictureBox
        Me.readme = New System.Windows.Forms.Button
        Me.loadkey = New System.Windows.Forms.Button
        Me.savekey = New System.Windows.Forms.Button
        Me.entschl = New System.Windows.Forms.PictureBox
        Me.generateRND = New System.Windows.Forms.Button
        Me.shredder = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'tokeyfield, loadkey, generateRND (first row of key buttons)
        '
        Me.tokeyfield.Location = New System.Drawing.Point(20, 13)
        Me.tokeyfield.Name = "tokeyfield"
        Me.tokeyfield.Size = New System.Drawing.Size(248, 24)
        Me.tokeyfield.TabIndex = 0
        Me.tokeyfield.Text = "Clipboard to key"
        Me.loadkey.Location = New System.Drawing.Point(272, 13)
        Me.loadkey.Name = "loadkey"
        Me.loadkey.Size = New System.Drawing.Size(248, 24)
        Me.loadkey.TabIndex = 1
        Me.loadkey.Text = "Load key"
        Me.generateRND.Location = New System.Drawing.Point(524, 13)
        Me.generateRND.Name = "generateRND"
        Me.generateRND.Size = New System.Drawing.Size(248, 24)
        Me.generateRND.TabIndex = 2
        Me.generateRND.Text = "Generate key"
        '
        'Label2 (band behind the key field), Label5, Text1
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(140, 177, 220)
        Me.Label2.Location = New System.Drawing.Point(25, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(734, 26)
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(140, 177, 220)
        Me.Label5.Location = New System.Drawing.Point(30, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.Text = "Key:"
        Me.Text1.Location = New System.Drawing.Point(100, 41)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(652, 20)
        Me.Text1.TabIndex = 3
        '
        'keytoclip, savekey, clearkey (second row of key buttons)
        '
        Me.keytoclip.Location = New System.Drawing.Point(20, 65)
        Me.keytoclip.Name = "keytoclip"
        Me.keytoclip.Size = New System.Drawing.Size(248, 24)
        Me.keytoclip.TabIndex = 4
        Me.keytoclip.Text = "Key to clipboard"
        Me.savekey.Location = New System.Drawing.Point(272, 65)
        Me.savekey.Name = "savekey"
        Me.savekey.Size = New System.Drawing.Size(248, 24)
        Me.savekey.TabIndex = 5
        Me.savekey.Text = "Save key"
        Me.clearkey.Location = New System.Drawing.Point(524, 65)
        Me.clearkey.Name = "clearkey"
        Me.clearkey.Size = New System.Drawing.Size(248, 24)
        Me.clearkey.TabIndex = 6
        Me.clearkey.Text = "Clear key"
        '
        'toinputbox, Label1 (frame behind the text box), Textzwei
        '
        Me.toinputbox.Location = New System.Drawing.Point(20, 96)
        Me.toinputbox.Name = "toinputbox"
        Me.toinputbox.Size = New System.Drawing.Size(754, 24)
        Me.toinputbox.TabIndex = 7
        Me.toinputbox.Text = "Clipboard to box"
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(140, 177, 220)
        Me.Label1.Location = New System.Drawing.Point(25, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(734, 245)
        Me.Textzwei.Location = New System.Drawing.Point(35, 126)
        Me.Textzwei.Multiline = True
        Me.Textzwei.Name = "Textzwei"
        Me.Textzwei.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Textzwei.Size = New System.Drawing.Size(715, 212)
        Me.Textzwei.TabIndex = 8
        '
        'boxtoclip, clearbox
        '
        Me.boxtoclip.Location = New System.Drawing.Point(20, 348)
        Me.boxtoclip.Name = "boxtoclip"
        Me.boxtoclip.Size = New System.Drawing.Size(374, 24)
        Me.boxtoclip.TabIndex = 9
        Me.boxtoclip.Text = "Box to clipboard"
        Me.clearbox.Location = New System.Drawing.Point(399, 348)
        Me.clearbox.Name = "clearbox"
        Me.clearbox.Size = New System.Drawing.Size(374, 24)
        Me.clearbox.TabIndex = 10
        Me.clearbox.Text = "Clear box"
        '
        'Label3 (separator line)
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(20, 376)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(754, 2)
        '
        'GroupBox1: verschl (encrypt), shadow (in its place while locked), saveafterenc
        '
        Me.verschl.BackColor = System.Drawing.Color.FromArgb(140, 177, 220)
        Me.verschl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.verschl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.verschl.Location = New System.Drawing.Point(12, 20)
        Me.verschl.Name = "verschl"
        Me.verschl.Size = New System.Drawing.Size(64, 64)
        Me.verschl.TabStop = False
        Me.ToolTip1.SetToolTip(Me.verschl, "Encrypt")
        Me.shadow.Location = New System.Drawing.Point(12, 20)
        Me.shadow.Name = "shadow"
        Me.shadow.Size = New System.Drawing.Size(64, 64)
        Me.shadow.TabIndex = 1
        Me.shadow.Text = "Encrypt"
        Me.shadow.Visible = False
        Me.saveafterenc.Location = New System.Drawing.Point(86, 36)
        Me.saveafterenc.Name = "saveafterenc"
        Me.saveafterenc.Size = New System.Drawing.Size(136, 32)
        Me.saveafterenc.TabIndex = 0
        Me.saveafterenc.Text = "Save after encoding"
        Me.GroupBox1.Controls.Add(Me.verschl)
        Me.GroupBox1.Controls.Add(Me.shadow)
        Me.GroupBox1.Controls.Add(Me.saveafterenc)
        Me.GroupBox1.Location = New System.Drawing.Point(32, 381)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(230, 92)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Encrypt"
        '
        'GroupBox2: entschl (decrypt), saveafterdecoding
        '
        Me.entschl.BackColor = System.Drawing.Color.FromArgb(140, 177, 220)
        Me.entschl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.entschl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.entschl.Location = New System.Drawing.Point(12, 20)
        Me.entschl.Name = "entschl"
        Me.entschl.Size = New System.Drawing.Size(64, 64)
        Me.entschl.TabStop = False
        Me.ToolTip1.SetToolTip(Me.entschl, "Decrypt")
        Me.saveafterdecoding.Location = New System.Drawing.Point(86, 36)
        Me.saveafterdecoding.Name = "saveafterdecoding"
        Me.saveafterdecoding.Size = New System.Drawing.Size(136, 32)
        Me.saveafterdecoding.TabIndex = 0
        Me.saveafterdecoding.Text = "Save after decoding"
        Me.GroupBox2.Controls.Add(Me.entschl)
        Me.GroupBox2.Controls.Add(Me.saveafterdecoding)
        Me.GroupBox2.Location = New System.Drawing.Point(538, 381)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(230, 92)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Decrypt"
        '
        'GroupBox3: PictureBox1 (about), fontTaste, druck, shredder, readme, Image4
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(140, 177, 220)
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(10, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(44, 44)
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "About DalleLix")
        Me.fontTaste.Location = New System.Drawing.Point(64, 26)
        Me.fontTaste.Name = "fontTaste"
        Me.fontTaste.Size = New System.Drawing.Size(74, 28)
        Me.fontTaste.TabIndex = 0
        Me.fontTaste.Text = "Font"
        Me.druck.Location = New System.Drawing.Point(142, 26)
        Me.druck.Name = "druck"
        Me.druck.Size = New System.Drawing.Size(74, 28)
        Me.druck.TabIndex = 1
        Me.druck.Text = "Print"
        Me.shredder.Location = New System.Drawing.Point(220, 26)
        Me.shredder.Name = "shredder"
        Me.shredder.Size = New System.Drawing.Size(80, 28)
        Me.shredder.TabIndex = 2
        Me.shredder.Text = "Shredder"
        Me.readme.Location = New System.Drawing.Point(304, 26)
        Me.readme.Name = "readme"
        Me.readme.Size = New System.Drawing.Size(74, 28)
        Me.readme.TabIndex = 3
        Me.readme.Text = "Manual"
        Me.Image4.Location = New System.Drawing.Point(382, 26)
        Me.Image4.Name = "Image4"
        Me.Image4.Size = New System.Drawing.Size(78, 28)
        Me.Image4.TabIndex = 4
        Me.Image4.Text = "Activation"
        Me.GroupBox3.Controls.Add(Me.PictureBox1)
        Me.GroupBox3.Controls.Add(Me.fontTaste)
        Me.GroupBox3.Controls.Add(Me.druck)
        Me.GroupBox3.Controls.Add(Me.shredder)
        Me.GroupBox3.Controls.Add(Me.readme)
        Me.GroupBox3.Controls.Add(Me.Image4)
        Me.GroupBox3.Location = New System.Drawing.Point(162, 480)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(470, 72)
        Me.GroupBox3.TabIndex = 13
        Me.GroupBox3.TabStop = False
        '
        'AxASCengineVC261, AxBinEngine31vc71 (engines, not seen)
        '
        Me.AxASCengineVC261.Location = New System.Drawing.Point(0, 0)
        Me.AxASCengineVC261.Name = "AxASCengineVC261"
        Me.AxASCengineVC261.Size = New System.Drawing.Size(16, 16)
        Me.AxASCengineVC261.Visible = False
        Me.AxBinEngine31vc71.Location = New System.Drawing.Point(16, 0)
        Me.AxBinEngine31vc71.Name = "AxBinEngine31vc71"
        Me.AxBinEngine31vc71.Size = New System.Drawing.Size(16, 16)
        Me.AxBinEngine31vc71.Visible = False
        '
        'Form5
        '
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.tokeyfield)
        Me.Controls.Add(Me.loadkey)
        Me.Controls.Add(Me.generateRND)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.keytoclip)
        Me.Controls.Add(Me.savekey)
        Me.Controls.Add(Me.clearkey)
        Me.Controls.Add(Me.toinputbox)
        Me.Controls.Add(Me.Textzwei)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.boxtoclip)
        Me.Controls.Add(Me.clearbox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.AxASCengineVC261)
        Me.Controls.Add(Me.AxBinEngine31vc71)
        Me.Name = "Form5"
        Me.Text = "DalleLix"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
End Namespace
