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
End Class
End Namespace
