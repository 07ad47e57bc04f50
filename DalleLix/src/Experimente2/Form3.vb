Namespace Experimente2
Public Class Form3
    Public key As String

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Hinzufügen von Initialisierungen nach dem InitializeComponent()-Aufruf

    End Sub

    ''' <summary>
    ''' Sizes TextBox1 to the window with fixed margins: a 500 by 400 form gives a 400 by 333 box.
    ''' </summary>
    Private Sub Form3_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' A scale factor of 1 leaves the form's size unchanged.
        Me.Scale(1)
        Me.SetAutoScrollMargin(0, 0)
        Dim w2 As Integer
        Dim h2 As Integer
        w2 = Me.Width
        h2 = Me.Height

        'Größe textbox
        Me.TextBox1.Width = w2 - 100
        Me.TextBox1.Height = h2 - 67 'oben beim draufziehen offset
    End Sub
End Class
End Namespace
