Namespace Experimente2
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    Friend WithEvents druck As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents saveafterdecoding As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Entry point: it starts the message loop with a new Form5 on a single-threaded apartment
    ''' thread. Windows Forms needs that thread model for the clipboard and for common dialogs such
    ''' as FontDialog and PrintDialog.
    ''' </summary>
    <STAThread()> Shared Sub Main()
        Application.Run(New Form5)
    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents AxBinEngine31vc71 As AxBinEngine31vc7Lib.AxBinEngine31vc7
    Friend WithEvents AxASCengineVC261 As AxASCengineVC26Lib.AxASCengineVC26
    Friend WithEvents saveafterenc As System.Windows.Forms.CheckBox
    Friend WithEvents fontTaste As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents Textzwei As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Image4 As System.Windows.Forms.Button
    Friend WithEvents tokeyfield As System.Windows.Forms.Button
    Friend WithEvents keytoclip As System.Windows.Forms.Button
    Friend WithEvents shadow As System.Windows.Forms.Button
    Friend WithEvents toinputbox As System.Windows.Forms.Button
    Friend WithEvents boxtoclip As System.Windows.Forms.Button
    Friend WithEvents clearkey As System.Windows.Forms.Button
    Friend WithEvents clearbox As System.Windows.Forms.Button
    Friend WithEvents verschl As System.Windows.Forms.PictureBox
    Friend WithEvents readme As System.Windows.Forms.Button
    Friend WithEvents loadkey As System.Windows.Forms.Button
    Friend WithEvents savekey As System.Windows.Forms.Button
    Friend WithEvents entschl As System.Windows.Forms.PictureBox
    Friend WithEvents generateRND As System.Windows.Forms.Button
    Friend WithEvents shredder As System.Windows.Forms.Button

    Public Shared demoversion As Double
    Public seed1, seed2, rr As Double
    Public direk, beta1, beta2, beta3, manuall As String
    Public Shared lizens As String
    Public Sprache As String
    Public defaultt As String
    Public html As Long
    Public dirBoxCommand As String
    Public dbcSRC As String
    Public dbcDEST As String
    Public dbcKIE As String
    Public Shared fragile As Integer
    Public Shared mem As Integer
    ''' <summary>
    ''' multi holds 501 strings, indices 0 to 500, because a VB array declaration gives the upper
    ''' bound rather than the count.
    ''' </summary>
    Public multi(500) As String
    Public anzahl As Double
    Public binAnzahl As Double
    Public cmdSRC As String
    Public cmdDEST As String
    Public cmdKEY As String
    Public cmdEDS As Single
    Public publicFontSizeVal As String
    Public publicFontSizeStr As String
    Public publicFontName As String
    Public publicFontColor As String
    Public publicFontDeco As String
    Public schrift As System.Drawing.Font
    Private startpp As Long
    Private laengepp As Long
    Private zeilepp As Integer
    Private ipp As Integer
    Private tpp As Integer
    Private zeichProzeilpp As Double
    Private landscapepp As Double
    Private texpp As String
    Private oudpp As String
    Private zpp As String
    Public prozessFile As String
    Public prozessFileKennung As String
    Public translations_prg As String
    Public CultureInHtm6Hta6 As Integer
    Public PublicRNDidBase As String
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The constructor builds all controls through InitializeComponent. Until it runs, Text1 and
    ''' Textzwei are Nothing, and Dispose writes to both of them.
    ''' </summary>
    Sub New()
        MyBase.New()
        '
        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        '
        InitializeComponent()
        '
        'Fügen Sie Initialisierungen nach dem Aufruf von InitializeComponent() hinzu.
        '
    End Sub

    'Die Form überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        '-------------------------------------------------------------------------------------------------------------------------------
        '                                     clean up on the heap, to remove possible RAM-Leftovers
        '-------------------------------------------------------------------------------------------------------------------------------
        Dim bla As String
        Dim lock As String
        Dim fifi As String
        Dim rr As Double
        ' The clipboard check is skipped entirely when lizens equals "nicht ok". The text fields
        ' are still overwritten below either way.
        If lizens = "nicht ok" Then : Else
            ' Any error while reading or writing the clipboard jumps straight to no_clip, so the
            ' field wipe and the component disposal still run.
            On Error GoTo no_clip
            ' lock starts as "1" so that, when no prompt is shown, the Yes test below fails and
            ' the clipboard stays untouched.
            lock = "1"
            Dim iData As IDataObject = Windows.Forms.Clipboard.GetDataObject()
            If (iData.GetDataPresent(DataFormats.Text)) Then : bla = CStr(iData.GetData(DataFormats.Text)) : End If
            ' Only the preview text is shortened here. Text over 200 characters keeps its first
            ' 200 plus " [...]", so a 500-character clipboard becomes 206 characters.
            If Len(bla) > 200 Then : bla = Mid(bla, 1, 200) + " [...]" : End If

            ' The prompt appears only for non-blank clipboard text. MsgBox returns the chosen
            ' button as a number, which is stored in the string lock.
            If Trim(bla) <> "" Then : lock = MsgBox(trans(231) & vbCr & vbCr & _
                                  bla & vbCr & vbCr & trans(232) & vbCr & vbCr & trans(233), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, trans(234))

            End If
            ' 6 is the Yes result, and No or Cancel leave the clipboard as it is. On Yes the
            ' clipboard is first set to as many x characters as bla holds (at most 206), then to
            ' two spaces, so blank text is what remains.
            If CDbl(lock) = 6 Then : fifi = "" : For rr = 1 To Len(bla) : fifi = fifi + "x" : Next rr : Clipboard.SetDataObject(CObj(fifi)) : Clipboard.SetDataObject("  ") : End If
        End If
' Reached both after the clipboard step and on any error raised inside it.
no_clip:
        bla = ""
        ' Both text boxes receive 1024 x characters, replacing their content before the components
        ' are disposed further down.
        For rr = 1 To 1024 : bla = bla + "x" : Next rr
        Text1.Text = bla : Textzwei.Text = bla
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public ausgabe0, ausgabe1, ausgabe2, ausgabe3, ausgabe4, ausgabe5, ausgabe6, ausgabe7 As String
    Public ausgabe8, ausgabe9 As String
    ''' <summary>
    ''' Stores the two save-after checkboxes as a two-character line in check.txt in the program's
    ''' startup folder.
    ''' </summary>
    Private Sub checkers()
        On Error GoTo error_html
        ' Nothing is written when html equals 255.
        If html = 255 Then : Else
            FileOpen(14, System.Windows.Forms.Application.StartupPath & "\check.txt", OpenMode.Output)
            ' Each Checked value turns into "True" or "False" and only its first letter is kept,
            ' decoding first. For example, decoding checked and encoding unchecked gives "TF".
            PrintLine(14, Mid(Trim(CStr(saveafterdecoding.Checked)), 1, 1) & Mid(Trim(CStr(saveafterenc.Checked)), 1, 1))
            FileClose(14)
        End If
' FileClose without arguments closes every file opened with FileOpen, so file number 14 is
' released even when PrintLine fails.
error_html:
        FileClose()
    End Sub

End Class
End Namespace
