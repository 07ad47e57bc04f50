Namespace Experimente2
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form4
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        FileOpen(14, Application.StartupPath & "\rndlicreg.txt", OpenMode.Output)
        Print(14, "inactive")
        FileClose(14)

    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents serialVonForm5 As System.Windows.Forms.Label
    Friend WithEvents aausgabe0 As System.Windows.Forms.Label
    Friend WithEvents aausgabe1 As System.Windows.Forms.Label
    Friend WithEvents aausgabe2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents aausgabe3 As System.Windows.Forms.Label
    Friend WithEvents aausgabe4 As System.Windows.Forms.Label
    Friend WithEvents aausgabe5 As System.Windows.Forms.Label
    Friend WithEvents aausgabe6 As System.Windows.Forms.Label
    Friend WithEvents aausgabe7 As System.Windows.Forms.Label
    Friend WithEvents aausgabe8 As System.Windows.Forms.Label
    Friend WithEvents aausgabe9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

    Friend WithEvents toClipboard As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.serialVonForm5 = New System.Windows.Forms.Label
        Me.aausgabe0 = New System.Windows.Forms.Label
        Me.aausgabe1 = New System.Windows.Forms.Label
        Me.aausgabe2 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.aausgabe3 = New System.Windows.Forms.Label
        Me.aausgabe4 = New System.Windows.Forms.Label
        Me.aausgabe5 = New System.Windows.Forms.Label
        Me.aausgabe6 = New System.Windows.Forms.Label
        Me.aausgabe7 = New System.Windows.Forms.Label
        Me.aausgabe8 = New System.Windows.Forms.Label
        Me.aausgabe9 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.toClipboard = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'PictureBox1 (logo, left blank)
        '
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(90, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(498, 24)
        Me.Label1.Text = "DalleLix"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(90, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(498, 32)
        Me.Label2.Text = "License Agreement"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(576, 48)
        Me.Label3.Text = "Please read the following license agreement carefully."
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(576, 160)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 300)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(576, 70)
        Me.Label5.Text = "Do you accept all the terms of the license agreement?"
        '
        'TextBox1 (shown when a text is to be entered)
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 378)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(250, 20)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Visible = False
        '
        'toClipboard (shown in activation key entry)
        '
        Me.toClipboard.Location = New System.Drawing.Point(270, 376)
        Me.toClipboard.Name = "toClipboard"
        Me.toClipboard.Size = New System.Drawing.Size(150, 24)
        Me.toClipboard.TabIndex = 3
        Me.toClipboard.Text = "Code to clipboard"
        Me.toClipboard.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(330, 406)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(125, 26)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "I accept"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(463, 406)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(125, 26)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "I do not accept"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Label6, Label7 and serialVonForm5 (not used: kept hidden)
        '
        Me.Label6.Location = New System.Drawing.Point(12, 406)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 13)
        Me.Label6.Visible = False
        Me.Label7.Location = New System.Drawing.Point(32, 406)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 13)
        Me.Label7.Visible = False
        Me.serialVonForm5.Location = New System.Drawing.Point(52, 406)
        Me.serialVonForm5.Name = "serialVonForm5"
        Me.serialVonForm5.Size = New System.Drawing.Size(16, 13)
        Me.serialVonForm5.Visible = False
        '
        'aausgabe0 to aausgabe9 (hidden, they hold the messages)
        '
        Me.aausgabe0.Location = New System.Drawing.Point(12, 420)
        Me.aausgabe0.Name = "aausgabe0"
        Me.aausgabe0.Size = New System.Drawing.Size(16, 13)
        Me.aausgabe0.Visible = False
        Me.aausgabe1.Location = New System.Drawing.Point(32, 420)
        Me.aausgabe1.Name = "aausgabe1"
        Me.aausgabe1.Size = New System.Drawing.Size(16, 13)
        Me.aausgabe1.Text = "Error while writing activation. Please contact office@vendor.example"
        Me.aausgabe1.Visible = False
        Me.aausgabe2.Location = New System.Drawing.Point(52, 420)
        Me.aausgabe2.Name = "aausgabe2"
        Me.aausgabe2.Size = New System.Drawing.Size(16, 13)
        Me.aausgabe2.Text = "DalleLix has been successfully activated. Please start DalleLix anew."
        Me.aausgabe2.Visible = False
        Me.aausgabe3.Location = New System.Drawing.Point(72, 420)
        Me.aausgabe3.Name = "aausgabe3"
        Me.aausgabe3.Size = New System.Drawing.Size(16, 13)
        Me.aausgabe3.Text = "Sorry, invalid Activation Key!"
        Me.aausgabe3.Visible = False
        Me.aausgabe4.Location = New System.Drawing.Point(92, 420)
        Me.aausgabe4.Name = "aausgabe4"
        Me.aausgabe4.Size = New System.Drawing.Size(16, 13)
        Me.aausgabe4.Text = "Please wait"
        Me.aausgabe4.Visible = False
        Me.aausgabe5.Location = New System.Drawing.Point(112, 420)
        Me.aausgabe5.Name = "aausgabe5"
        Me.aausgabe5.Size = New System.Drawing.Size(16, 13)
        Me.aausgabe5.Text = "seconds."
        Me.aausgabe5.Visible = False
        Me.aausgabe6.Location = New System.Drawing.Point(132, 420)
        Me.aausgabe6.Name = "aausgabe6"
        Me.aausgabe6.Size = New System.Drawing.Size(16, 13)
        Me.aausgabe6.Text = "A c t i v a t i o n   K e y   e n t r y"
        Me.aausgabe6.Visible = False
        Me.aausgabe7.Location = New System.Drawing.Point(152, 420)
        Me.aausgabe7.Name = "aausgabe7"
        Me.aausgabe7.Size = New System.Drawing.Size(16, 13)
        Me.aausgabe7.Visible = False
        Me.aausgabe8.Location = New System.Drawing.Point(172, 420)
        Me.aausgabe8.Name = "aausgabe8"
        Me.aausgabe8.Size = New System.Drawing.Size(16, 13)
        Me.aausgabe8.Visible = False
        Me.aausgabe9.Location = New System.Drawing.Point(192, 420)
        Me.aausgabe9.Name = "aausgabe9"
        Me.aausgabe9.Size = New System.Drawing.Size(16, 13)
        Me.aausgabe9.Visible = False
        '
        'Form4
        '
        Me.ClientSize = New System.Drawing.Size(600, 440)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.toClipboard)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.serialVonForm5)
        Me.Controls.Add(Me.aausgabe0)
        Me.Controls.Add(Me.aausgabe1)
        Me.Controls.Add(Me.aausgabe2)
        Me.Controls.Add(Me.aausgabe3)
        Me.Controls.Add(Me.aausgabe4)
        Me.Controls.Add(Me.aausgabe5)
        Me.Controls.Add(Me.aausgabe6)
        Me.Controls.Add(Me.aausgabe7)
        Me.Controls.Add(Me.aausgabe8)
        Me.Controls.Add(Me.aausgabe9)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Form4"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Agreement"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
End Namespace
