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
End Class
End Namespace
