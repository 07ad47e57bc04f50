Namespace Experimente2
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
        On Error Resume Next
        FileOpen(14, Application.StartupPath & "\m.txt", OpenMode.Output, OpenAccess.Default)
        Print(14, "inactive")
        FileClose(14)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents usa As System.Windows.Forms.PictureBox
    Friend WithEvents about As System.Windows.Forms.Button
    Friend WithEvents ger As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.usa = New System.Windows.Forms.PictureBox
        Me.about = New System.Windows.Forms.Button
        Me.ger = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'ger (German manual; on top of usa at the start, as the English one is shown first)
        '
        Me.ger.BackColor = System.Drawing.Color.Gold
        Me.ger.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ger.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ger.Location = New System.Drawing.Point(5, 6)
        Me.ger.Name = "ger"
        Me.ger.Size = New System.Drawing.Size(36, 24)
        Me.ger.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ger, "German")
        '
        'usa (English manual)
        '
        Me.usa.BackColor = System.Drawing.Color.RoyalBlue
        Me.usa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.usa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.usa.Location = New System.Drawing.Point(5, 6)
        Me.usa.Name = "usa"
        Me.usa.Size = New System.Drawing.Size(36, 24)
        Me.usa.TabStop = False
        Me.ToolTip1.SetToolTip(Me.usa, "English")
        '
        'Text1
        '
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Location = New System.Drawing.Point(5, 36)
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.ReadOnly = True
        Me.Text1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text1.Size = New System.Drawing.Size(474, 320)
        Me.Text1.TabIndex = 0
        '
        'about (no handler: kept hidden)
        '
        Me.about.Location = New System.Drawing.Point(404, 6)
        Me.about.Name = "about"
        Me.about.Size = New System.Drawing.Size(75, 24)
        Me.about.TabIndex = 1
        Me.about.Text = "About"
        Me.about.Visible = False
        '
        'TextBox1 (not used: kept hidden)
        '
        Me.TextBox1.Location = New System.Drawing.Point(48, 8)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.Visible = False
        '
        'Form2
        '
        Me.ClientSize = New System.Drawing.Size(484, 361)
        Me.Controls.Add(Me.ger)
        Me.Controls.Add(Me.usa)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.about)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "Form2"
        Me.Text = "Manual"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
End Namespace
