Namespace DalleLix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form4
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
        FileOpen(14, Application_UserAppDataPath() & "\rndlicreg.txt", OpenMode.Output) 'öffnen
        Print(14, "inactive") 'date schreiben
        FileClose(14) 'datei schliessen
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents serialVonForm5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents aausgabe7 As System.Windows.Forms.Label
    Friend WithEvents aausgabe8 As System.Windows.Forms.Label
    Friend WithEvents aausgabe9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents toClipboard As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents aausgabe0 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents aausgabe1 As System.Windows.Forms.Label
    Friend WithEvents aausgabe2 As System.Windows.Forms.Label
    Friend WithEvents aausgabe3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents aausgabe4 As System.Windows.Forms.Label
    Friend WithEvents aausgabe5 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents aausgabe6 As System.Windows.Forms.Label

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'The texts below are placeholders: Form4_Initialize reads them from 'translations rndlic.txt', and
    'EnterRndLicenseReg sets the aausgabe labels and switches to key entry (TextBox1, Button3, toClipboard).
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.toClipboard = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.serialVonForm5 = New System.Windows.Forms.Label()
        Me.aausgabe0 = New System.Windows.Forms.Label()
        Me.aausgabe1 = New System.Windows.Forms.Label()
        Me.aausgabe2 = New System.Windows.Forms.Label()
        Me.aausgabe3 = New System.Windows.Forms.Label()
        Me.aausgabe4 = New System.Windows.Forms.Label()
        Me.aausgabe5 = New System.Windows.Forms.Label()
        Me.aausgabe6 = New System.Windows.Forms.Label()
        Me.aausgabe7 = New System.Windows.Forms.Label()
        Me.aausgabe8 = New System.Windows.Forms.Label()
        Me.aausgabe9 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(440, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "DalleLix"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(392, 8)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(156, 26)
        Me.Button3.TabIndex = 1
        Me.Button3.Text = "Buy activation key"
        Me.Button3.Visible = False
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Location = New System.Drawing.Point(12, 38)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(536, 2)
        Me.Label8.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(476, 20)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "License agreement"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(496, 44)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(52, 52)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(476, 96)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Please read the license agreement."
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 164)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(536, 150)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "License agreement text"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 316)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(536, 48)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Do you accept the license agreement?"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 368)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(536, 20)
        Me.TextBox1.TabIndex = 8
        Me.TextBox1.Visible = False
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(12, 396)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(536, 2)
        Me.Label6.TabIndex = 9
        '
        'toClipboard
        '
        Me.toClipboard.Location = New System.Drawing.Point(12, 404)
        Me.toClipboard.Name = "toClipboard"
        Me.toClipboard.Size = New System.Drawing.Size(200, 28)
        Me.toClipboard.TabIndex = 10
        Me.toClipboard.Text = "Activate online"
        Me.toClipboard.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(300, 404)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 28)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Accept"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(428, 404)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(120, 28)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "Decline"
        '
        'serialVonForm5
        '
        Me.serialVonForm5.Location = New System.Drawing.Point(4, 436)
        Me.serialVonForm5.Name = "serialVonForm5"
        Me.serialVonForm5.Size = New System.Drawing.Size(4, 4)
        Me.serialVonForm5.TabIndex = 13
        Me.serialVonForm5.Visible = False
        '
        'aausgabe0
        '
        Me.aausgabe0.Location = New System.Drawing.Point(8, 436)
        Me.aausgabe0.Name = "aausgabe0"
        Me.aausgabe0.Size = New System.Drawing.Size(4, 4)
        Me.aausgabe0.TabIndex = 14
        Me.aausgabe0.Visible = False
        '
        'aausgabe1
        '
        Me.aausgabe1.Location = New System.Drawing.Point(12, 436)
        Me.aausgabe1.Name = "aausgabe1"
        Me.aausgabe1.Size = New System.Drawing.Size(4, 4)
        Me.aausgabe1.TabIndex = 15
        Me.aausgabe1.Visible = False
        '
        'aausgabe2
        '
        Me.aausgabe2.Location = New System.Drawing.Point(16, 436)
        Me.aausgabe2.Name = "aausgabe2"
        Me.aausgabe2.Size = New System.Drawing.Size(4, 4)
        Me.aausgabe2.TabIndex = 16
        Me.aausgabe2.Visible = False
        '
        'aausgabe3
        '
        Me.aausgabe3.Location = New System.Drawing.Point(20, 436)
        Me.aausgabe3.Name = "aausgabe3"
        Me.aausgabe3.Size = New System.Drawing.Size(4, 4)
        Me.aausgabe3.TabIndex = 17
        Me.aausgabe3.Visible = False
        '
        'aausgabe4
        '
        Me.aausgabe4.Location = New System.Drawing.Point(24, 436)
        Me.aausgabe4.Name = "aausgabe4"
        Me.aausgabe4.Size = New System.Drawing.Size(4, 4)
        Me.aausgabe4.TabIndex = 18
        Me.aausgabe4.Visible = False
        '
        'aausgabe5
        '
        Me.aausgabe5.Location = New System.Drawing.Point(28, 436)
        Me.aausgabe5.Name = "aausgabe5"
        Me.aausgabe5.Size = New System.Drawing.Size(4, 4)
        Me.aausgabe5.TabIndex = 19
        Me.aausgabe5.Visible = False
        '
        'aausgabe6
        '
        Me.aausgabe6.Location = New System.Drawing.Point(32, 436)
        Me.aausgabe6.Name = "aausgabe6"
        Me.aausgabe6.Size = New System.Drawing.Size(4, 4)
        Me.aausgabe6.TabIndex = 20
        Me.aausgabe6.Visible = False
        '
        'aausgabe7
        '
        Me.aausgabe7.Location = New System.Drawing.Point(36, 436)
        Me.aausgabe7.Name = "aausgabe7"
        Me.aausgabe7.Size = New System.Drawing.Size(4, 4)
        Me.aausgabe7.TabIndex = 21
        Me.aausgabe7.Visible = False
        '
        'aausgabe8
        '
        Me.aausgabe8.Location = New System.Drawing.Point(40, 436)
        Me.aausgabe8.Name = "aausgabe8"
        Me.aausgabe8.Size = New System.Drawing.Size(4, 4)
        Me.aausgabe8.TabIndex = 22
        Me.aausgabe8.Visible = False
        '
        'aausgabe9
        '
        Me.aausgabe9.Location = New System.Drawing.Point(44, 436)
        Me.aausgabe9.Name = "aausgabe9"
        Me.aausgabe9.Size = New System.Drawing.Size(4, 4)
        Me.aausgabe9.TabIndex = 23
        Me.aausgabe9.Visible = False
        '
        'Form4
        '
        Me.ClientSize = New System.Drawing.Size(560, 442)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.toClipboard)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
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
        Me.MinimizeBox = False
        Me.Name = "Form4"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License agreement"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
