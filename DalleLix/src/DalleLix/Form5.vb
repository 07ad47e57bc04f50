' Defines the application's main form and the sequence it runs on load. Form5_Load calls
' MKuserFolder and read_translations_prg, sets the English prompt texts, and seeds the random
' generator. It then overwrites three files in the user data folder and reads a license string
' from z.txt to choose between EnterRndLicenseReg(0) and DidUknow. Next it restores two checkbox
' states from check.txt, loads the font and key, and sets the title. It ends by calling
' commandLineParser, so command-line handling sees all of that state.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Drawing

Namespace DalleLix
Partial Public Class Form5
	Inherits System.Windows.Forms.Form
	Friend WithEvents toinputbox As System.Windows.Forms.Button
    Friend WithEvents secure_chat As System.Windows.Forms.Button
    Friend WithEvents shadow As System.Windows.Forms.Button
    Friend WithEvents AxFTEN31 As AxFTEN3Lib.AxFTEN3
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents AxASCengineVC261 As AxASCengineVC26Lib.AxASCengineVC26
    Friend WithEvents saveafterenc As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents fontTaste As System.Windows.Forms.Button
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents verschl As System.Windows.Forms.PictureBox
    Friend WithEvents entschl As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for dialogs, the clipboard and COM-based
    ''' controls; Run blocks until this form closes, which ends the program.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form5())
    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim marker As String
        MKuserFolder()
        read_translations_prg()
        CultureInHtm6Hta6 = holeSForPCcultureAsVal("nothing")
        ausgabe3 = "For a further use, DalleLix needs to be activated. However, without activation you are still able to decode your previously encoded DalleLixs. "
        ausgabe4 = "Your individual Installation Code is as follows:"
        ausgabe5 = "Once received, enter your Activation Key here to enable the full version of DalleLix:"
        ausgabe6 = "Activation Key entry"
        ' html stays 255 for the whole load sequence and drops to 0 only after the title is set,
        ' so any method reading it during loading sees 255.
        html = 255
        ' Randomize seeds Rnd from the timer; the fixed seed1, seed2 and rr values are set
        ' afterwards, before rndFromDisc runs.
        Randomize()
        seed1 = 4323
        seed2 = 3434
        rr = 343423
        rndFromDisc()
        demoOrFullversion()
        ' OpenMode.Output creates or truncates each file, so after the loop all three contain just
        ' the text inactive, whatever they held before.
        For Each marker In New String() {"\about.txt", "\rndlicreg.txt", "\m.txt"}
            FileOpen(14, Application_UserAppDataPath() & marker, OpenMode.Output)
            Print(14, "inactive")
            FileClose(14)
        Next
        ' Input reads one delimited field into the shared lizens; if z.txt does not exist,
        ' FileOpen throws and the remaining load steps do not run.
        FileOpen(13, Application_UserAppDataPath() & "\z.txt", OpenMode.Input)
        Input(13, lizens)
        FileClose(13)
        ' The Else branch is a nested single-line If, so DidUknow runs only when the trimmed
        ' license is not "nicht ok" and GetCommandLineArgs has length 1, meaning only the
        ' executable path was passed.
        If Trim(lizens) = "nicht ok" Then EnterRndLicenseReg(0) Else If Environment.GetCommandLineArgs.Length = 1 Then DidUknow()
        readFont()
        FileOpen(14, Application_UserAppDataPath() & "\check.txt", OpenMode.Input)
        ' marker is reused here to hold the first line of check.txt.
        marker = LineInput(14)
        FileClose(14)
        ' Mid returns an empty string past the end, so a short or empty line leaves the boxes
        ' unchecked; for example, "TF" checks saveafterdecoding and clears saveafterenc.
        saveafterdecoding.Checked = (Mid(marker, 1, 1) = "T")
        saveafterenc.Checked = (Mid(marker, 2, 1) = "T")
        loadDefaultKey()
        Me.Text = trans(128)
        html = 0
        ' This runs last, after the checkboxes, font and default key are in place.
        commandLineParser()
    End Sub

#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents druck As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents saveafterdecoding As System.Windows.Forms.CheckBox
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents shredder As System.Windows.Forms.Button
    Friend WithEvents Textzwei As System.Windows.Forms.TextBox
    Friend WithEvents activateButton As System.Windows.Forms.Button
    Friend WithEvents generateRND As System.Windows.Forms.Button
    Friend WithEvents tokeyfield As System.Windows.Forms.Button
    Friend WithEvents keytoclip As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents savekey As System.Windows.Forms.Button
    Friend WithEvents boxtoclip As System.Windows.Forms.Button
    Friend WithEvents clearkey As System.Windows.Forms.Button
    Friend WithEvents loadkey As System.Windows.Forms.Button
    Friend WithEvents clearbox As System.Windows.Forms.Button
    Friend WithEvents readme As System.Windows.Forms.Button

    'Erforderlich für Windows Form-Designer
    Private components As System.ComponentModel.IContainer

#End Region
    Public PublicRNDidBase As String
    ''' <summary>
    ''' Shared fields are common to every Form5 instance rather than held per form.
    ''' </summary>
    Public Shared fragile As Integer
    Public Shared demoversion As Double

    ''' <summary>
    ''' Form5_Load sets these to fixed values after Randomize and before rndFromDisc.
    ''' </summary>
    Public seed1 As Double
    Public seed2 As Double
    Public rr As Double
    Public direk As String
    Public HTMvorlage As String
    Public manuall As String
    Private Shared DalleLixWriter As String
    Public Shared lizens As String

    Public Sprache As String
    Public defaultt As String
    Public html As Long

    Public dirBoxCommand As String
    Public dbcSRC As String
    Public dbcDEST As String
    Public dbcKIE As String


    Public anzahl As Double
    Public binAnzahl As Double
    Public cmdSRC As String
    Public cmdDEST As String
    Public cmdKEY As String
    Public cmdEDS As Single 'expandierteDateiSumme
    Public publicFontSizeVal As String
    Public publicFontSizeStr As String
    Public publicFontName As String
    Public publicFontColor As String
    Public publicFontDeco As String
    Public schrift As Font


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
    ''' <summary>
    ''' Of these, Form5_Load assigns only ausgabe3 through ausgabe6.
    ''' </summary>
    Public ausgabe0 As String
    Public ausgabe1 As String
    Public ausgabe2 As String
    Public ausgabe3 As String
    Public ausgabe4 As String
    Public ausgabe5 As String
    Public ausgabe6 As String
    Public ausgabe7 As String
    Public ausgabe8 As String
    Public ausgabe9 As String
    Public prozessFileKennung As String
    Public translations_prg As String
    ''' <summary>
    ''' Form5_Load sets this from holeSForPCcultureAsVal("nothing").
    ''' </summary>
    Public CultureInHtm6Hta6 As Integer

    Public loadOrTypeIn As Integer

End Class
End Namespace
