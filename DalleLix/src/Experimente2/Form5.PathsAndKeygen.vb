Namespace Experimente2
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the first line of the named file in the startup folder unless that line is "no
    ''' folder"; a missing file or any read error falls through to L0, which builds a folder on the
    ''' startup drive instead.
    ''' </summary>
    Public Function SetPath(ByVal dirdatei) As String
        Dim Filenr As Integer = FreeFile()
        Dim erg As String, log As String
        On Error GoTo L0
        If Dir(Application.StartupPath & "\" & dirdatei) = "" Then GoTo L0
        FileOpen(Filenr, Application.StartupPath & "\" & dirdatei, OpenMode.Input)
        erg = LineInput(Filenr)
        FileClose(Filenr)
        If erg <> "no folder" Then Return erg
L0:
        FileClose(Filenr)
        erg = Application.StartupPath
        ' Filenr is reused here as the position of the drive colon; with no colon in the startup
        ' path, as on a share path, the function exits and returns Nothing.
        Filenr = InStr(erg, ":")
        If Filenr = 0 Then Exit Function
        ' Mid from one before the colon takes three characters, e.g. "C:\App" gives "C:\", to
        ' which trans(114) is appended.
        erg = Mid(erg, Filenr - 1, 3) + trans(114)
        log = "Sorry, invalid Activation Key! -"
        ' MkDir failing, for example because the folder already exists, is ignored and the path is
        ' still returned.
        On Error GoTo L1
        MkDir(erg)
L1:
        Return erg
    End Function
    ''' <summary>
    ''' Writes rr, seed1 and seed2 to ndm.txt in the same order rndFromDisc reads them back;
    ''' FileClose() at L0 closes every open file, so an error cannot leave channel 7 open.
    ''' </summary>
    Public Function rndToDisc()
        On Error GoTo L0
        FileOpen(7, Application.StartupPath & "\ndm.txt", OpenMode.Output)
        Print(7, rr) : Print(7, seed1) : Print(7, seed2) : FileClose(7)
L0:
        FileClose()
        Return Nothing
    End Function
    Public Function rndFromDisc()
        On Error GoTo L0

        If Dir(Application.StartupPath & "\ndm.txt") = "" Then GoTo L0
        FileOpen(7, Application.StartupPath & "\ndm.txt", OpenMode.Input)
        Input(7, rr)
        Input(7, seed1)
        Input(7, seed2)
        FileClose(7)
        ' The rr just read is replaced by the seconds since midnight plus a random offset below
        ' 300000, e.g. 01:00:05 gives 3605 plus the offset.
        rr = Now.Second + Now.Minute * 60 + Now.Hour * 3600 + Int(Rnd() * 300000)
L0:
        FileClose()
        Return Nothing
    End Function
    ''' <summary>
    ''' The mode depends on i: 1 loads a key file into Text1, 2 saves Text1 to a file, and any other
    ''' value generates a random key of i characters, asks for confirmation and then continues as a
    ''' save.
    ''' </summary>
    Public Function keygen(ByVal i)
        Dim kb, pp, keytext As Object
        Dim l As Integer
        Dim d(3) As String
        d(1) = trans(115)
        d(2) = trans(116)

        Select Case i
            Case 2, 1
                pp = Text1.Text
            Case Else
                kb = "abcdefghijklmnopqrstuvwxyzäöüßABCDEFGHIJKLMNOPQRSTUVWXYZÄÖÜ1234567890£§$%&=+-*^/\()<>[]{}_~#²|@³ ?!:,;.'`´°*1234"

                pp = ""
                For l = 1 To i
                    ' zufallsIndex(109) yields 0 to 108, and the +1 converts it to the 1-based
                    ' position Mid expects.
                    pp = pp & Mid(kb, zufallsIndex(109) + 1, 1)
                Next

                Text1.Text = pp
                keytext = pp
                ' Only the message box text is shortened to 256 characters plus a marker; Text1
                ' keeps the full key.
                If Len(keytext) > 256 Then
                    keytext = LSet(Trim(pp), 256) & " [ . . . ]"
                End If

                kb = MsgBox(trans(117) + vbCr + vbCr + keytext + vbCr + vbCr + trans(118) + vbCr + trans(119) + vbCr + trans(120) + vbCr + vbCr + trans(121), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, trans(122))
                If kb <> MsgBoxResult.Yes Then GoTo L0
                ' Switching to mode 2 routes the generated key through the length check and the
                ' save branch below.
                i = 2
        End Select

        ' Keys shorter than 32 characters are never saved; the title shows a hint instead.
        If i = 2 And Len(pp) < 32 Then
            Me.Text = trans(123)
            Beep()
            GoTo L0
        End If

        ' The result is used as the file path; a blank result cancels with a title hint.
        kb = brows(d(i), i, ".key.txt", "k.txt")

        If Trim(kb) = "" Then
            Me.Text = trans(105)
            Beep()
            GoTo L0
        End If

        If i = 2 Then
            FileOpen(9, kb, OpenMode.Output)
            PrintLine(9, pp)
            FileClose(9)
            Me.Text = trans(125)
            GoTo L0
        End If

        If i = 1 Then
            FileOpen(9, kb, OpenMode.Input)
            pp = ""
            If Not EOF(9) Then pp = LineInput(9)
            ' Only the first line of the loaded file is used, and control characters are removed
            ' before it reaches Text1.
            steuerzeichenFiltern(pp)
        End If

        FileClose(9)
        i = 1
        Me.Text = trans(126)
L0:
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns an unbiased value from 0 to anzahl-1 by rejection sampling: values at or above the
    ''' largest multiple of anzahl that fits in a UInteger are drawn again, so the modulo favours no
    ''' index.
    ''' </summary>
    Private Shared Function zufallsIndex(ByVal anzahl As Integer) As Integer
        Dim puffer(3) As Byte
        Dim grenze As UInteger = UInteger.MaxValue - (UInteger.MaxValue Mod CUInt(anzahl))
        Dim wert As UInteger
        Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
            Do
                rng.GetBytes(puffer)
                wert = BitConverter.ToUInt32(puffer, 0)
            Loop While wert >= grenze
        End Using
        Return CInt(wert Mod CUInt(anzahl))
    End Function
    Private Sub Text1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        Dim r, ln, rr2
        Dim s2 As Object
        Dim s1 As Integer

        If Trim(Text1.Text) = "" Then GoTo L0
        ' Removes every CR and LF so a pasted multi-line key becomes one line before its length is
        ' judged.
        rr2 = "" : s2 = Text1.Text

        If Len(s2) = 0 Then GoTo L1

        For s1 = 1 To Len(s2)

            r = AscW(Mid(s2, s1, 1))
            If r <> 10 And r <> 13 Then rr2 = rr2 + ChrW(r)

        Next
        s2 = rr2 : Text1.Text = rr2

L1:
        ln = Len(Trim(Text1.Text))

        ' The title shows how far the trimmed length is from the next band: under 32 it counts the
        ' missing characters, e.g. 20 gives 12, and from 32 it counts up to the next of 64, 128,
        ' 256, 512 or 1024, e.g. 40 gives 24.
        If ln < 32 Then Me.Text = 32 - ln & " " + trans(301) : GoTo L0
        If ln > 31 And ln < 64 Then Me.Text = trans(302) + Str(64 - ln) & " " & trans(303) : GoTo L0
        If ln > 63 And ln < 128 Then Me.Text = trans(304) + Str(128 - ln) & " " & trans(305) : GoTo L0
        If ln > 127 And ln < 256 Then Me.Text = trans(306) + Str(256 - ln) & " " & trans(307) : GoTo L0
        If ln > 255 And ln < 512 Then Me.Text = trans(308) + Str(512 - ln) & " " & trans(309) : GoTo L0
        If ln > 511 And ln < 1024 Then Me.Text = trans(310) + Str(1024 - ln) & " " & trans(311) : GoTo L0
        If ln > 1023 Then Me.Text = trans(312) + Str(ln)

L0:
        s1 = 3
    End Sub
    ''' <summary>
    ''' Filters stri if it holds any non-blank text, otherwise the trimmed Text1 text, keeping only
    ''' characters with a code above 31, so tabs are dropped too.
    ''' </summary>
    Private Sub steuerzeichenFiltern(ByVal stri)
        Dim i As Integer
        Dim r, pp As String, n As String
        r = ""
        pp = Trim(Text1.Text)
        If Len(Trim(pp)) = 0 And Len(stri) = 0 Then Exit Sub

        n = Trim(Text1.Text)
        If Len(Trim(stri)) > 0 Then n = stri


        For i = 1 To Len(n)
            If Asc(Mid(n, i, 1)) > 31 Then r = r + Mid(n, i, 1)
        Next

        Text1.Text = r
    End Sub
    ''' <summary>
    ''' Chooses the template file from html (0 or 1) and algo ("500" or "600").
    ''' </summary>
    Private Sub ladeHtmlVorlagen(ByVal algo)
        Dim a, t As String, Filenr As Integer
        Dim r As String, i As Double

        FileClose()
        '0html-modus: 0=htas&hta6 1=htms,htm6
        If html = 0 And algo = "500" Then a = Application.StartupPath & "\html\hta5.htb"
        If html = 1 And algo = "500" Then a = Application.StartupPath & "\html\htm5.htb"
        If html = 0 And algo = "600" Then a = Application.StartupPath & "\html\hta6.htb"
        If html = 1 And algo = "600" Then a = Application.StartupPath & "\html\htm6.htb"

        Filenr = FreeFile()
        FileOpen(Filenr, a, OpenMode.Input)
        i = 1 : r = ""
        t = "- DalleLix has been successfully activated. "
L1:
        ' Lines are collected with CRLF until one contains #enigma#; the text before the marker
        ' closes the piece and the rest of that line is dropped, so "A" then "B#enigma#x" gives
        ' "A" CRLF "B".
        a = LineInput(Filenr)
        If InStr(a, "#enigma#") <= 0 Then r += a + vbCr + vbLf : GoTo L0
        r += Mid(a, 1, (InStr(a, "#enigma#") - 1))
        If i = 3 Then beta3 = r
        If i = 2 Then beta2 = r
        If i = 1 Then beta1 = r
        r = "" : i += 1
L0:
        ' Reading stops after the third piece or at end of file, so pieces that are never closed
        ' leave their beta field unchanged.
        If EOF(Filenr) = True Or i = 4 Then GoTo L2
        GoTo L1
L2:
        FileClose(Filenr)
    End Sub

    Private Sub Form5_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Scale(1)
        Me.SetAutoScrollMargin(0, 0)
        Dim l, b, w As Long
        ' b and w are the outer form size; when b is above 985, w is raised by 88 first, which
        ' moves every height-based position below as well.
        b = Me.Width : w = Me.Height

        ' For b = 1000, l is (1000-470)/2-3 = 262.
        l = (b - 470) / 2 - 3

        If b > 985 Then
            w += 88
            GroupBox3.Location = New System.Drawing.Point(l, w - 210)
        Else
            GroupBox3.Location = New System.Drawing.Point(l, w - 120)
        End If

        Text1.Width = b - 148
        Textzwei.Width = b - 85
        Textzwei.Height = w - 388
        Label1.Width = b - 66
        Label2.Width = b - 66
        Label1.Height = w - 355

        toinputbox.Width = b - 46
        ' Division gives a Double that is rounded when stored in the Long, so b = 801 gives 378.5
        ' and then 378; each of the two box buttons is 4 pixels narrower than its half.
        l = (b - 44) / 2
        boxtoclip.Width = l - 4
        boxtoclip.Location = New System.Drawing.Point(20, w - 252)
        clearbox.Width = l - 4
        clearbox.Location = New System.Drawing.Point(l + 21, w - 252)

        GroupBox1.Location = New System.Drawing.Point(32, w - 219)
        GroupBox2.Location = New System.Drawing.Point(b - 262, w - 219)
        ' The six key buttons form two rows of three at y 13 and 65, placed at x 20, l+20 and
        ' 2l+20.
        l = (b - 44) / 3
        tokeyfield.Width = l - 4
        loadkey.Width = l - 4
        loadkey.Location = New System.Drawing.Point(l + 20, 13)
        generateRND.Width = l - 4
        generateRND.Location = New System.Drawing.Point(l * 2 + 20, 13)
        keytoclip.Width = l - 4
        savekey.Width = l - 4
        savekey.Location = New System.Drawing.Point(l + 20, 65)
        clearkey.Width = l - 4
        clearkey.Location = New System.Drawing.Point(l * 2 + 20, 65)
    End Sub

End Class
End Namespace
