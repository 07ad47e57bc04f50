Namespace DalleLix
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class s_chat
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.innBox = New System.Windows.Forms.TextBox
        Me.outBox = New System.Windows.Forms.TextBox
        Me.encryptButton = New System.Windows.Forms.Button
        Me.decryptButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Your message / partner's message:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(388, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(250, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Encrypted (copy and send it, or paste one here):"
        '
        'innBox
        '
        Me.innBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.innBox.Location = New System.Drawing.Point(12, 28)
        Me.innBox.Multiline = True
        Me.innBox.Name = "innBox"
        Me.innBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.innBox.Size = New System.Drawing.Size(270, 330)
        Me.innBox.TabIndex = 0
        '
        'outBox
        '
        Me.outBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.outBox.Location = New System.Drawing.Point(388, 28)
        Me.outBox.Multiline = True
        Me.outBox.Name = "outBox"
        Me.outBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.outBox.Size = New System.Drawing.Size(270, 330)
        Me.outBox.TabIndex = 2
        '
        'encryptButton
        '
        Me.encryptButton.Location = New System.Drawing.Point(292, 150)
        Me.encryptButton.Name = "encryptButton"
        Me.encryptButton.Size = New System.Drawing.Size(86, 28)
        Me.encryptButton.TabIndex = 1
        Me.encryptButton.Text = "Encrypt >"
        '
        'decryptButton
        '
        Me.decryptButton.Location = New System.Drawing.Point(292, 190)
        Me.decryptButton.Name = "decryptButton"
        Me.decryptButton.Size = New System.Drawing.Size(86, 28)
        Me.decryptButton.TabIndex = 3
        Me.decryptButton.Text = "< Decrypt"
        '
        's_chat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(670, 370)
        Me.Controls.Add(Me.decryptButton)
        Me.Controls.Add(Me.encryptButton)
        Me.Controls.Add(Me.outBox)
        Me.Controls.Add(Me.innBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.MinimumSize = New System.Drawing.Size(686, 300)
        Me.Name = "s_chat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Secure Private Chat"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents innBox As System.Windows.Forms.TextBox
    Friend WithEvents outBox As System.Windows.Forms.TextBox
    Friend WithEvents encryptButton As System.Windows.Forms.Button
    Friend WithEvents decryptButton As System.Windows.Forms.Button
End Class
End Namespace
