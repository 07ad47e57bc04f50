Imports System
Imports Microsoft.Win32
Imports Microsoft.Win32.RegistryKey
Imports System.Runtime.InteropServices
Imports ASCengineVC26Lib
Imports BinEngine31vc7Lib
Imports System.IO
Imports System.ComponentModel
Imports System.Net.Sockets
Imports System.DirectoryServices
Imports System.Messaging

Namespace Experimente2
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Runs once when the form loads and prepares the window for either interactive use or a
    ''' one-shot command-line job. It closes stray file handles, loads translations, sets up message
    ''' texts and activation state, and overwrites three status files with "inactive". Without
    ''' arguments, it applies translated captions, handles the licence result or shows a random tip,
    ''' and restores font and save options. With arguments, it parses a shred, encrypt or decrypt
    ''' request, validates paths and extensions, and runs reisswolf, encoder or decoder before
    ''' ending the process. Any rejected request also ends the process, and normal interactive start
    ''' falls through to raus2.
    ''' </summary>
    Sub Form5_Initialize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'lokale variablen initialisierung
        Dim dnk As String, hil As hilfe, zeile As String, zz As Integer

        CultureInHtm6Hta6 = 10

        Me.Scale(1)
        Me.AutoScrollMargin = New Size(0, 0)

        ' With no argument, FileClose closes every file opened through FileOpen, so the fixed
        ' numbers 13, 14 and 5 used below are free.
        FileClose()

        read_translations_prg()

        ' CultureInHtm6Hta6 keeps the value 10 only while read_translations_prg runs; it is
        ' replaced here.
        CultureInHtm6Hta6 = holeSForPCcultureAsVal("nothing")


        ' The ausgabe texts are kept in English here for later activation and evaluation messages.
        ausgabe0 = (Microsoft.VisualBasic.Environ("windir") & "\system\")
        ausgabe1 = "Error while verifying activation. Please contact office@vendor.example"
        ausgabe2 = "An error occured while checking activation."
        ausgabe3 = "For a further use, DalleLix needs to be activated. " & _
                   "However, without activation you are still able to decode your previously encoded DalleLixs. "
        ausgabe4 = "Your individual Installation Code is as follows:"
        ausgabe5 = "To obtain an Activation Key, please go online and visit www.vendor.example" _
                   & " ; hit the 'Activation' button in the upper yellow bar and inform us about your Installation Code as mentioned above." _
                   & " Customers who already have paid for a DalleLix license will obtain an Activation Key at no further cost. " & _
                   "Once received, enter your Activation Key here to enable the full version of DalleLix:"
        ausgabe6 = "A c t i v a t i o n   K e y   e n t r y"
        ausgabe7 = "V609-"
        ausgabe8 = "DalleLix's evaluation period will expire shortly." & vbCr & "Though all documents previously encoded by DalleLix " & _
                   "still can be decoded when the evaluation period has expired." & vbCr & vbCr & "Please visit our website " & _
                   "www.vendor.example to order your Activation Key for an unlimited use of DalleLix."
        ausgabe9 = "O n l y   2   s e s s i o n s   l e f t !"

        DalleLixWriter = "ok"

        ' Starts as 1 and is replaced by the result of rwActivation once rndFromDisc has run with
        ' the seeds set just above.
        demoversion = 1

        html = 255
        Randomize()

        seed1 = 4323
        seed2 = 3434
        rr = 343423

        rndFromDisc()
        demoversion = rwActivation()

        ' These three status files are overwritten with "inactive" on every start, whatever their
        ' earlier content.
        FileOpen(14, (Application.StartupPath() & "\about.txt"), OpenMode.Output)
        Print(14, "inactive")
        FileClose(14)

        FileOpen(14, (Application.StartupPath() & "\rndlicreg.txt"), OpenMode.Output)
        Print(14, "inactive")
        FileClose(14)

        FileOpen(14, (Application.StartupPath() & "\m.txt"), OpenMode.Output)
        Print(14, "inactive")
        FileClose(14)

        ' Captions are translated only for a language that contains neither "en" nor "us" and only
        ' in interactive mode; otherwise the designer captions stay.
        If InStr(Sprache.ToLower, "en") > 0 Or InStr(Sprache.ToLower, "us") > 0 Or _
                                          Environment.GetCommandLineArgs.Length <> 1 Then
        Else
            If Dir(Application.StartupPath() & "\mediaphor\translations button.txt") = "" Then
                MsgBox("File 'translations button.txt' is missing!'")
            Else

                ' The file is read strictly in order, mostly a caption line followed by its
                ' tooltip line, so adding or removing a line shifts every later control.
                FileOpen(14, (Application.StartupPath() & "\mediaphor\translations button.txt"), OpenMode.Input)

                tokeyfield.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(tokeyfield, Trim(LineInput(14)))

                loadkey.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(loadkey, Trim(LineInput(14)))
                generateRND.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(generateRND, Trim(LineInput(14)))

                Label5.Text = Trim(LineInput(14))
                ' One tooltip line is shared by Label5 and Text1.
                dnk = Trim(LineInput(14))
                ToolTip1.SetToolTip(Label5, Trim(dnk))
                ToolTip1.SetToolTip(Text1, Trim(dnk))


                keytoclip.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(keytoclip, Trim(LineInput(14)))
                savekey.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(savekey, Trim(LineInput(14)))
                clearkey.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(clearkey, Trim(LineInput(14)))

                'ausgang
                toinputbox.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(toinputbox, Trim(LineInput(14)))
                boxtoclip.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(boxtoclip, Trim(LineInput(14)))
                clearbox.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(clearbox, Trim(LineInput(14)))

                saveafterenc.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(saveafterenc, Trim(LineInput(14)))
                saveafterdecoding.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(saveafterdecoding, Trim(LineInput(14)))

                fontTaste.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(fontTaste, Trim(LineInput(14)))

                shredder.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(shredder, Trim(LineInput(14)))

                druck.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(druck, Trim(LineInput(14)))

                readme.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(readme, Trim(LineInput(14)))

                ' The two group boxes take captions only, with no tooltip lines.
                GroupBox1.Text = Trim(LineInput(14))
                GroupBox2.Text = Trim(LineInput(14))

                Image4.Text = Trim(LineInput(14))
                ToolTip1.SetToolTip(Image4, Trim(LineInput(14)))

                ToolTip1.SetToolTip(PictureBox1, Trim(LineInput(14)))
                ToolTip1.SetToolTip(Textzwei, Trim(LineInput(14)))

                ToolTip1.SetToolTip(verschl, Trim(LineInput(14)))
                ToolTip1.SetToolTip(entschl, Trim(LineInput(14)))

                FileClose(14)

            End If
        End If

        ' z.txt must exist here, since the error handler is only set further down; Input reads its
        ' first field into lizens.
        FileOpen(13, (Application.StartupPath() & "\z.txt"), OpenMode.Input)
        Input(13, lizens)
        FileClose(13)

        ' "nicht ok" sends the user to licence entry and skips the tip of the day.
        If Trim(lizens) = "nicht ok" Then
            EnterRndLicenseReg(0)
        Else
            ' The tip is shown only with no arguments and only when the first line of tooltip.txt
            ' is "False".
            If Environment.GetCommandLineArgs.Length <> 1 Then
            ElseIf Dir(Application.StartupPath() & "\tooltip.txt") = "" Then
                MsgBox(trans(127))
            Else
                FileOpen(14, Application.StartupPath() & "\tooltip.txt", OpenMode.Input)
                dnk = LineInput(14)
                FileClose(14)
                If Trim(dnk) = "False" Then
                    hil = New hilfe
                    hil.Show()
                    ' Rnd(1) is in [0,1), so the value runs from 1.00001 to just under 18 and
                    ' rounds to an integer from 1 to 18; for example 0.5 gives 9.50001, stored as
                    ' 10.
                    zz = (Rnd(1) * 17) + 1.00001
                    FileOpen(13, (Application.StartupPath() & "\mediaphor\translations did u know.txt"), OpenMode.Input)
                    hil.Text = LineInput(13)
                    hil.CheckBox1.Text = LineInput(13)
                    Dim cc As Integer
                    ' The first two lines are the window title and checkbox text, so tip zz is
                    ' line zz+2; only the last line read is kept.
                    For cc = 1 To zz
                        zeile = LineInput(13)
                    Next

                    hil.Label1.Text = zeile

                    FileClose(13)

                End If

            End If
        End If

        readFont()

        FileClose(14)

        ' The first two characters of check.txt restore the options: position 1 is save after
        ' decoding and position 2 is save after encoding, so "TF" ticks only the first.
        FileOpen(14, (Application.StartupPath() & "\check.txt"), OpenMode.Input)
        saveafterdecoding.Checked = False
        saveafterenc.Checked = False
        dnk = LineInput(14)
        If Mid(dnk, 1, 1) = "T" Then
            saveafterdecoding.CheckState = CheckState.Checked
        End If
        If Mid(dnk, 2, 1) = "T" Then
            saveafterenc.CheckState = CheckState.Checked
        End If
        FileClose(14)

        Me.Text = trans(128)
        html = 0

        Dim Anzzz As Integer

        Anzzz = Environment.GetCommandLineArgs.Length

        ' cmdEDS records the job: 0 none, 1 encrypt, 2 decrypt, 3 shred.
        cmdEDS = 0
        If Anzzz < 2 Then GoTo raus2

        ' From here any runtime error is shown at fehlerCmd and then ends the program at raus.
        On Error GoTo fehlerCmd
        Dim ii As Integer

        ii = 0
        If Environment.GetCommandLineArgs(1).ToLower = "encode" Then
            ii = 1
        End If
        If Environment.GetCommandLineArgs(1).ToLower = "encrypt" Then
            ii = 1
        End If
        If Environment.GetCommandLineArgs(1).ToLower = "decode" Then
            ii = 2
        End If
        If Environment.GetCommandLineArgs(1).ToLower = "decrypt" Then
            ii = 2
        End If

        ' Every verb but shred continues at weiter with ii set to 0, 1 or 2.
        If Environment.GetCommandLineArgs(1).ToLower = "shred" Then


            ii = 3
        Else
            GoTo weiter
        End If

        Dim xdnk As String = Environment.CommandLine
        ii = InStr(xdnk.ToLower, " shred ")
        If ii = 0 Then GoTo raus

        ' For "app.exe shred C:\a.txt", " shred " is found at 8, so Mid takes from 15 with length
        ' 22-8+1-7 = 8, giving "C:\a.txt".
        multi(1) = Trim(Mid(xdnk, ii + 7, Len(xdnk) - ii + 1 - 7))

        If Dir(multi(1)) = "" Then

            MsgBox(trans(129) & " " & _
                multi(1) & " " & trans(130), 16, "DalleLix")
            GoTo raus
        End If

        cmdEDS = 3


        anzahl = 1
        binAnzahl = 1
        ' Shreds the one named file, then End stops the program without showing the form.
        reisswolf()

        End

weiter:

        Dim quelle As Integer, ziel As Integer

        ' start is the length of the key word, 4 for "src=" and 5 for "src =", so Mid begins right
        ' after it.
        Dim start As Integer = 4
        quelle = InStr(Environment.CommandLine.ToLower, "src=")
        If quelle < 2 Then
            quelle = InStr(System.Environment.CommandLine.ToLower, "src =")
            start = 5
        End If
        ziel = InStr(Environment.CommandLine.ToLower, "dest=")
        If ziel < 2 Then
            ziel = InStr(System.Environment.CommandLine.ToLower, "dest =")
        End If
        ' src must come before dest on the command line.
        If ziel < quelle Then
            MsgBox(trans(131), 16, "DalleLix")
            GoTo raus
        End If

        If quelle > 2 And ziel > 2 Then
            ' The source is the text between "src=" and "dest="; for "app.exe encrypt src=a.txt
            ' dest=b.shy key=k.txt", quelle is 17 and ziel is 27, so Mid(…, 21, 6) trimmed gives
            ' "a.txt". Paths come from the lower-cased command line.
            cmdSRC = Trim(Mid(Environment.CommandLine.ToLower, quelle + start, ziel - quelle - start))
        End If

        start = 5
        quelle = InStr(Environment.CommandLine.ToLower, "dest=")
        If quelle < 2 Then
            quelle = InStr(System.Environment.CommandLine.ToLower, "dest =")
            start = 6
        End If
        ziel = InStr(Environment.CommandLine.ToLower, "key=")
        If ziel < 2 Then
            ziel = InStr(System.Environment.CommandLine.ToLower, "key =")
        End If
        If ziel < quelle Then
            MsgBox(trans(131), 16, "DalleLix")
            GoTo raus
        End If
        If quelle > 2 And ziel > 2 Then
            cmdDEST = Trim(Mid(Environment.CommandLine.ToLower, quelle + start, ziel - quelle - start))
        End If
        If Trim(cmdDEST) = "" Then
            MsgBox("Command line error: destination path is missing.", 16, "DalleLix")
            GoTo raus
        End If

        start = 4
        quelle = InStr(Environment.CommandLine.ToLower, "key=")
        If quelle < 2 Then
            quelle = InStr(System.Environment.CommandLine.ToLower, "key =")
            start = 5
        End If
        ' Setting ziel one past the end makes the key path run to the end of the command line.
        ziel = Len(Environment.CommandLine) + 1

        If quelle > 2 And ziel > 2 Then
            cmdKEY = Trim(Mid(Environment.CommandLine.ToLower, quelle + start, ziel - quelle - start))
        End If

        ' The key path must name an existing file.
        If Dir(cmdKEY) = "" Then
            MsgBox(trans(133) & " " & _
                cmdKEY & " " & trans(134), 16, "DalleLix")
            GoTo raus
        End If

        If Trim(cmdKEY) = "" Then
            MsgBox(trans(135), 16, "DalleLix")
            GoTo raus
        End If
        ' ii is 0 when the verb is none of encode, encrypt, decode or decrypt.
        If ii = 0 Then
            MsgBox(trans(136), 16, "DalleLix")
            ii = 0
            cmdSRC = "" : cmdDEST = "" : cmdKEY = ""
            GoTo raus
        End If

        ' Source and destination may not share the .hta or the .shy extension.
        If rigt(cmdSRC, 4) = ".hta" And rigt(cmdDEST, 4) = ".hta" Then
            MsgBox(trans(137), 16, "DalleLix")
            GoTo raus
        End If

        If rigt(cmdSRC, 4) = ".shy" And rigt(cmdDEST, 4) = ".shy" Then
            MsgBox(trans(138), 16, "DalleLix")
            GoTo raus
        End If

        If Trim(cmdSRC) = "" Then
            MsgBox(trans(139), 16, "DalleLix")
            GoTo raus
        End If

        If Dir(cmdSRC) = "" Then
            MsgBox(trans(140) & " " & _
                cmdSRC & " " & trans(141), 16, "DalleLix")
            GoTo raus
        End If

        If cmdSRC = "" Or cmdDEST = "" Or cmdKEY = "" Then
            MsgBox(trans(142), 16, "DalleLix")
            GoTo raus
        End If

        ' Encrypting into .hta, .htm or .html is allowed only from a .txt, .htm or .html source.
        If ii = 1 AndAlso ((rigt(cmdDEST, 4) = ".hta" Or rigt(cmdDEST, 4) = ".htm" _
                    Or rigt(cmdDEST, 5) = ".html") And _
                    (rigt(cmdSRC, 4) <> ".txt" _
                    And rigt(cmdSRC, 4) <> ".htm" _
                    And rigt(cmdSRC, 5) <> ".html")) Then

            MsgBox(trans(143), 16, "DalleLix")
            GoTo raus

        End If

        ' Decryption accepts only sources with one of the encrypted output extensions.
        If ii = 2 And rigt(cmdSRC, 4) <> ".shy" And _
            rigt(cmdSRC, 4) <> ".hta" And rigt(cmdSRC, 5) <> ".html" And _
            rigt(cmdSRC, 4) <> ".htm" And rigt(cmdSRC, 6) <> ".shtml" Then
            MsgBox("Command line error: source file was not encrypted by DalleLix.", 16, "DalleLix")
            GoTo raus
        End If

        If ii = 1 And rigt(cmdDEST, 4) <> ".hta" And _
            rigt(cmdDEST, 4) <> ".htm" And rigt(cmdDEST, 5) <> ".html" And _
            rigt(cmdDEST, 6) <> ".shtml" And rigt(cmdDEST, 4) <> ".shy" Then
            MsgBox(trans(144), 16, "DalleLix")
            GoTo raus
        End If

        ' The comparison is plain text, so two spellings of one path pass.
        If cmdSRC = cmdDEST Then
            MsgBox(trans(145), 16, "DalleLix")
            GoTo raus
        End If

        ' On a single-line If the statements after the colon run only when ii is above 0.
        If ii > 0 Then cmdEDS = ii : GoTo ausfuehren
' Every rejected request lands here, clears the parsed values and ends the program.
raus:
        cmdSRC = "" : cmdDEST = "" : cmdEDS = 0
        ii = 0
        End

fehlerCmd:
        FileClose(5)
        MsgBox("Command line error: " & Err.Description, 16, "DalleLix")
        GoTo raus

ausfuehren:

        ' The first line of the key file becomes the text of Text1 before encoder or decoder runs;
        ' either call is followed by End.
        FileOpen(5, cmdKEY, OpenMode.Input)
        Text1.Text = Trim(LineInput(5))
        FileClose(5)

        If ii = 1 And cmdSRC <> "" Then encoder() : End
        If ii = 2 And cmdSRC <> "" Then decoder() : End

raus2:
        ' Reached on normal interactive start; both text boxes start with Chr(0).
        Textzwei.Text = Chr(0)
        Text1.Text = Chr(0)


    End Sub

#End Region

End Class

End Namespace
