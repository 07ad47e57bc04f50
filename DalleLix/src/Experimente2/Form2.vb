Namespace Experimente2
Public Class Form2

    ''' <summary>
    ''' InitializeComponent creates Text1 and the flag pictures, so it must run before any handler
    ''' uses them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Hinzufügen von Initialisierungen nach dem InitializeComponent()-Aufruf

    End Sub

    ''' <summary>
    ''' Keeps Text1 a fixed margin inside the window: a 500 by 400 form gives a 474 by 320 text box.
    ''' </summary>
    Private Sub Form2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim w2 As Integer = Me.Width
        Dim h2 As Integer = Me.Height
        'Größe textbox
        Me.Text1.Width = w2 - 26
        Me.Text1.Height = h2 - 80 'oben beim draufziehen offset
    End Sub

    Private Sub ger_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ger.Click
        loadreadme("translations anleitung.txt")
        ' The clicked flag goes behind the other one.
        Me.usa.BringToFront()
        Me.ger.SendToBack()
    End Sub

    ''' <summary>
    ''' The file's first line becomes the window title and also starts the text after four blank
    ''' lines.
    ''' </summary>
    Private Sub loadreadme(ByVal anleitungsdatei As Object)
        Dim txt As String
        Dim lesen As String
        FileOpen(6, Application.StartupPath + "\" + anleitungsdatei, OpenMode.Input, OpenAccess.Default)
        Me.Text = LineInput(6)
        txt = vbCrLf & vbCrLf & vbCrLf & vbCrLf & Me.Text & vbCr & vbLf
        Do Until EOF(6)
            lesen = LineInput(6)
            ' Whitespace-only lines are kept as empty lines.
            If Trim(lesen) = "" Then
                txt = txt & vbCr & vbLf
            Else
                txt = txt & lesen & vbCr & vbLf
            End If
            ' File number 6 is freed here, so a later flag click can open it again.
            If EOF(6) Then
                FileClose(6)
                Exit Do
            End If
        Loop
        FileClose(6)
        Me.Text1.Text = txt
    End Sub

    Private Sub usa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usa.Click
        loadreadme("obralio\translations manual.txt")
        Me.ger.BringToFront()
        Me.usa.SendToBack()
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
