Imports System.IO

Namespace Experimente2
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shreds each selected file. It first runs the binary engine over the file with a fixed
    ''' passphrase and random values, then renames the file to a random free name in the same
    ''' folder, passes it to versaueZeitEinerDatei and deletes it. Files are taken from the end of
    ''' multi, and anzahl drops by one each time round.
    ''' </summary>
    Private Sub reisswolf()
        Dim AltDat, AndereDat, source1 As String
        Dim Anz As Integer
        Dim i, j As Long
        Dim tString As String
        ' Any runtime error jumps to the cleanup at the end, which shows the error, closes files,
        ' hides the control and drops any files that are left.
        On Error GoTo labelOnerror
        Reset() : FileClose()
        If checkLicense() = 0 Then
            Text = trans(155) : Beep() : GoTo labelOnerror
        End If
        If DalleLixWriter = "schicht" Then
            Text = "To enable the shredder activate DalleLix first!" : Beep() : GoTo labelOnerror
        End If
        If cmdEDS = 3.0! Then
        Else
            source1 = brows(trans(188), 1, ".*", "t.txt")
            If anzahl = 0.0# Then
                Text = trans(105) : Beep() : GoTo labelSchlaufenEnde
            End If
            dateiAttributeNormal(source1)
        End If
LabelkeineDatei:
        ' With anzahl at 3, this takes multi(3) first and leaves 2, so the loop runs from the last
        ' path back to the first.
        AltDat = multi(CInt(anzahl)) : anzahl = anzahl - 1.0#
        ' A path that no longer exists is skipped without a message, and the loop goes on.
        If Dir$(AltDat) = "" Then GoTo labelSchlaufenEnde
        dateiAttributeNormal(AltDat)
        Text = trans(189)
        If Trim(AltDat) = "" Or Dir$(AltDat) = "" Then
            Text = trans(105) : Beep() : GoTo labelSchlaufenEnde
        End If
        ' After this loop tString holds the text after the last backslash, the bare file name, for
        ' example "b.doc" from "C:\a\b.doc".
        For j = 1 To Len(Trim(AltDat))
            If Mid(Trim(AltDat), j, 1) = "\" Then tString = Mid(Trim(AltDat), j + 1, Len(Trim(AltDat)) - j)
        Next j
        positionierenVonAX()  'Ansicht positionieren
        AxBinEngine31vc71.edsmode = 3
        ' Every path given to the control ends in vbNullChar, which marks where the string stops
        ' for the control.
        AxBinEngine31vc71.quelle = Application.StartupPath & "\tooltip.txt" & vbNullChar
        ' A result of -1 for a path over the 890 limit stops the whole run, not just this file.
        If checkPathLen(AltDat, 890, trans(422)) = -1 Then
            Text = "" : GoTo labelOnerror
        End If
        AxBinEngine31vc71.ziel = Trim(AltDat) & vbNullChar
        AxBinEngine31vc71.passwort = "xxxxxxxxxxyyyyyyyyyyxxxxxxxxxxyyyyyyyyyyxx" & vbNullChar
        ' rand1 and rand2 are new for each file, drawn from rnd2 and scaled by 9000000.
        AxBinEngine31vc71.rand1 = rnd2() * 9000000.0#
        AxBinEngine31vc71.rand2 = rnd2() * 9000000.0#
        AxBinEngine31vc71.passcs = 31
        AxBinEngine31vc71.datei = Trim(tString) & vbNullChar
        Text = trans(191) & " " & Trim(tString)
        AxBinEngine31vc71.fehler = 0
        AxBinEngine31vc71.Visible = True
        refreshAX()

        ' All engine properties are set before this call, and the code treats the overwrite as
        ' finished once it returns.
        AxBinEngine31vc71.AboutBox()
LabelZurZeile:
        ' This builds a ten-letter name plus ".txt" in place over the template. With rnd2 below 1,
        ' each letter is Chr(97 + Int(rnd2*25)), one of a to y.
        tString = "1234567890.txt"
        For i = 1 To 10
            Mid(tString, i, 1) = Chr(97.0# + Int(rnd2() * 25.0#))
        Next i
        Text = trans(192) & " " & AltDat & " " & trans(193)
        ' Anz ends as the position of the last backslash, so Mid(...,1,Anz) is the folder
        ' including its trailing backslash.
        For i = 1 To Len(AltDat)
            If Mid(AltDat, i, 1) = "\" Then Anz = i
        Next i
        ' If that name is already taken in the folder, a new random name is drawn.
        If Dir$(LSet(Trim(AltDat), Anz) & Trim(tString)) <> "" Then GoTo LabelZurZeile
        AndereDat = Mid(Trim(AltDat), 1, Anz) & Trim(tString)
        If Dir$(AndereDat) <> "" Then Kill(AndereDat)
        Rename(AltDat, AndereDat)
        ' The extra parentheses pass the path as an expression, so the call cannot change
        ' AndereDat before the Kill that follows.
        versaueZeitEinerDatei((AndereDat))
        Kill(AndereDat)
labelSchlaufenEnde:
        ' This goto is the loop. It repeats until every entry counted by anzahl has been handled.
        If anzahl > 0.0# Then GoTo LabelkeineDatei
labelOnerror:
        If Err.Number <> 0 Then MsgBox(AltDat & vbCr & Err.Description, MsgBoxStyle.Critical, "DalleLix")
        FileClose()
        AxBinEngine31vc71.Visible = False
    End Sub

    Private Sub saveafterdecoding_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveafterdecoding.CheckedChanged
        Dim ja As Boolean = 1
        checkers()
        ' ja was set from 1, which converts to True, so this compares with True.
        If saveafterdecoding.Checked = ja Then Text = trans(194)
        If saveafterdecoding.Checked = False Then Text = trans(195)
    End Sub

    ''' <summary>
    ''' Encrypts typed text or a chosen file with the passphrase in Text1. A .shy target hands the
    ''' work to binEnc. Otherwise the passphrase prefix and font header go to dest.txt as
    ''' three-digit codes, the text engine encrypts src.txt into it, and the result is wrapped in an
    ''' HTML template as a page or shown in Textzwei.
    ''' </summary>
    Private Sub encoder()
        Dim source1, source2, dest, temp1, FontSizeUpdate, vorlStr As String
        Dim zaehler, vz As Integer
        Dim sr As StreamReader
        Dim fs As FileStream
        Dim lz As Double
        Dim chars As String
        Dim versionUser As String
        Dim charsPerLine As Integer = Asc(""""), m, smallHTM As Double, html1 As Integer
        Dim amax, rr31st, sichprog As Double
        Dim ja As Boolean = 1
        steuerzeichenFiltern("")
        If checkLicense() = 0 Then Text = trans(198) : Beep() : Exit Sub
        On Error GoTo labelOnerror : FileClose()
        ' The passphrase is cut to at most 1030 characters.
        Text1.Text = Trim(LSet(Text1.Text, 1030))
        If DalleLixWriter = "schicht" Then
            Text = "DalleLix not activated: You are limited to decode!" : Beep() : Exit Sub
        End If
        chars = "¿¿¿¿¿¿¿¿¿" & vbTab & vbLf & "¿¿" & vbCr & "¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿ !" & Chr(34) & "#$%&'()*+,-./0123456789:;<=>?@ABCDEFGHIJKLMNOPQRSTUVWXYZ[\]^_`abcdefghijklmnopqrstuvwxyz{|}~" & Chr(127) & "€ü‚ƒä…á‡ˆ‰Š‹Œ" & ChrW(141) & "Ä" & ChrW(143) & ChrW(144) & "‘’" & Chr(147) & "ö•--˜ÖÜ›œ" & ChrW(157) & "žŸ¿¡¢£¤¥¦§¨©ª«¬" & ChrW(173) & "®¯°±²³´µ¶·¸¹º»¼½¾¿ÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖ×ØÙÚÛÜÝÞßà¿âãäåæçèéêëìíîïðñòóôõö÷øùúûüýþÿ¿"
        source2 = ""
        ' For example, 20 characters gives a message that 12 more are needed.
        If Len(Trim(Text1.Text)) < 32 Then
            Text = trans(156) & Str(32 - Len(Trim(Text1.Text))) & " " & trans(157)
            Beep() : Exit Sub
        End If
        ' Typed text in Textzwei takes priority, and no file is browsed for.
        If Len(Trim(Textzwei.Text)) > 0 Then GoTo labelDirekt
        source1 = brows(trans(199), 1, ".*", "t.txt") : binAnzahl = anzahl
        If Trim(source1) = "" Then Text = trans(105) : Beep() : Exit Sub
        dateiAttributeNormal(source1)
        FontSizeUpdate = trans(165) & " " & source1 & " "
labelDirekt:
        Text = trans(200)

        ' And binds tighter than Or here, so a binary .shy target is offered when the file's
        ' extension is none of txt, htm, shtml or html, or when several files were chosen and
        ' cmdEDS is 0. Typed text leaves source1 empty and always goes to the Else branch.
        If Len(Trim(source1)) > 3 AndAlso (Not (rigt(Trim(LCase(source1)), 4) = ".txt") And Not (rigt(Trim(LCase(source1)), 4) = ".htm") And Not (rigt(Trim(LCase(source1)), 6) = ".shtml") _
        And Not (rigt(Trim(LCase(source1)), 5) = ".html") Or anzahl > 1.0# And cmdEDS = 0.0!) Then
            dest = brows(trans(201), 2, ".shy", "h.txt") 'Ziel für übgedrehten Text bestimmen
        Else
            ' If the result is neither saved nor forced by cmdEDS 1, the output goes only to
            ' dest.txt and the .shy handling is skipped.
            If Not (saveafterenc.Checked) And cmdEDS <> 1.0! Then
                dest = Application.StartupPath & "\dest.txt" : GoTo labelDirekt2
            End If

            If saveafterenc.Checked = ja Or cmdEDS = 1.0! Then dest = brows(trans(226), 2, ".hta", "h.txt") 'Ziel für übgedrehten Text bestimmen
        End If
        dateiAttributeNormal(dest)
        Dim zielMitAlgo As Integer = InStr(dest.ToLower, ".shy")
        If zielMitAlgo > 0 Then
            ' If typed text gets a .shy target, the text is first written to a file, which becomes
            ' the single source for binEnc.
            If Trim(source1) = "" And Mid(dest.ToLower, zielMitAlgo, Len(dest.ToLower) - zielMitAlgo + 1) = ".shy" Then
                binAnzahl = 1.0# : anzahl = 1.0# 'que für Bin defaulten
                multi(1.0#) = Application.StartupPath & "\Plaintext of a DalleLix.txt" 'Quelle sichern und vorerst auf den eigenen Text stellen
                source1 = multi(1.0#)
                EingabeFeldAlsDatei(source1, Textzwei.Text.ToString)  'Ausgabe als Datei
            End If
        End If
        If Trim(dest) = "" Then Beep() : Text = trans(105) : Exit Sub
labelDirekt2:
        If Trim(Text1.Text) = "" Then Text = trans(203) : Beep() : Exit Sub
        source2 = Trim(Text1.Text)
        ' The key length is the largest of 32, 64, 128, 256, 512 or 1024 that the passphrase
        ' reaches. A 100-character passphrase gives rr31st 63, so Mid takes 64 characters.
        rr31st = 31.0#
        If Len(Trim(source2)) > 31 Then rr31st = 31.0!
        If Len(Trim(source2)) > 63 Then rr31st = 63.0!
        If Len(Trim(source2)) > 127 Then rr31st = 127.0!
        If Len(Trim(source2)) > 255 Then rr31st = 255.0!
        If Len(Trim(source2)) > 511 Then rr31st = 511.0!
        If Len(Trim(source2)) > 1023 Then rr31st = 1023.0!
        If Len(dest) > 3 Then ' AndersRum nicht löschen sonst geht .shy-Erkennung nicht
            ' The last four characters of dest decide whether binEnc is used.
            If Mid(Trim(dest), Len(Trim(LCase(dest))) - 3, 4) = ".shy" Then binEnc(Trim(source1), Trim(dest), Trim(Mid(Text1.Text, 1, rr31st + 1))) : Exit Sub
        End If
        Text = trans(200)
        source2 = ""
        If Len(Trim(Textzwei.Text)) <> 0 Then
            ' Typed text is saved with a trailing space to src.txt, the file the engine reads.
            FontSizeUpdate = trans(162) : FileOpen(1, Application.StartupPath & "\src.txt", OpenMode.Output)
            Print(1, Trim(Textzwei.Text) & " ") : FileClose(1)
            source1 = Application.StartupPath & "\src.txt"
            source2 = Trim(Textzwei.Text)
        Else
            Textzwei.Text = "" : FileOpen(1, source1, OpenMode.Input)
            Do
                ' Lines are joined with no separator, so "ab" and "cd" become "abcd " and the line
                ' breaks are lost.
                temp1 = LineInput(1) : source2 = source2 & temp1
                If EOF(1) Then FileClose(1) : source2 = Trim(source2) & " " : GoTo labelBuffer
            Loop
        End If
        GoTo labelBuffer
labelOnerror:
        Beep()
        Text = trans(204) : source2 = ""
        If Len(Trim(Text1.Text)) > 255 Then source2 = vbCr & vbCr & trans(205)
        MsgBox("Encrypting error [An unknown exception occured]" & source2 & "", MsgBoxStyle.Critical, "DalleLix") : FileClose(1) : FileClose(2) : FileClose()
        Exit Sub
labelBuffer: html = 0 : If Trim(source2) <> "" Then html = InStr(LCase(source2), "<html>") + InStr(LCase(source2), "< html>") + InStr(LCase(source2), "<html >") + InStr(LCase(source2), "< html >") + InStr(LCase(source2), "<  html >") + InStr(LCase(source2), "< html  >") + InStr(LCase(source2), "<  html  >")
        If html <> 0 Then html = 1
        CultureInHtm6Hta6 = holeSForPCcultureAsVal(source2)
        ' m keeps the plaintext length for the size limits below.
        m = Len(source2) : source2 = "" : temp1 = "" : vorlStr = Mid(Text1.Text, 1, rr31st + 1)
        ' Name, colour and decoration are padded or cut to 30, 10 and 5 characters, so each field
        ' starts at a fixed offset after the marker.
        source2 = "" : vorlStr = vorlStr & "]sI_nAc_O[" & publicFontSizeStr & Mid(publicFontName & "                              ", 1, 30) & Mid(publicFontColor & "          ", 1, 10) & Mid(publicFontDeco & "xxxxx", 1, 5) 'Design laden
        For zaehler = 1 To Len(vorlStr)
            ' Each character becomes three digits taken from its position in chars plus 999.
            ' Position 5 gives " 1004", whose three digits from the third character are "004". A
            ' character missing from chars counts as position 1 and gives "000".
            source2 = source2 & Mid(Str(Math.Max(InStr(chars, Mid(vorlStr, zaehler, 1)), 1) + 999), 3, 3)  'generate output
        Next zaehler
        ' This prefix is written into dest.txt, the same file the engine is told to write to.
        FileOpen(9, Application.StartupPath & "\dest.txt", OpenMode.Output) : Print(9, Trim(source2)) : FileClose(9) : source2 = ""
        Do
            ' rnd2 is called until rr, the last eDmode, is no longer 11.
            If (rr <> 11.0#) Then Exit Do
            rnd2()
        Loop
        If Trim(source1) <> Trim(Application.StartupPath & "\src.txt") Then
            FileCopy(source1, Application.StartupPath & "\src.txt") : End If
        AxASCengineVC261.aSCsrc = Application.StartupPath & "\src.txt" & vbNullChar
        AxASCengineVC261.aSCdest = Application.StartupPath & "\dest.txt" & vbNullChar
        AxASCengineVC261.fehler = rr : AxASCengineVC261.seed1 = seed1 : AxASCengineVC261.seed2 = seed2
        ' From here on source1 no longer holds a path. It is the template code: "500" with mode 1,
        ' or "600" with mode 11 for texts over 15000 characters.
        html1 = 0 : source1 = "500" : amax = 1.0#
        If m > 15000.0# Then source1 = "600" : amax = 11.0# : html1 = 1
        ladeHtmlVorlagen(source1)
        AxASCengineVC261.eDmode = amax : AxASCengineVC261.fehler = amax
        ' Above 98800 characters in mode 11, html1 is cleared, and the run stops unless the result
        ' is being saved. Above 197600, twice that, it always stops.
        If m > 98800.0# And amax = 11.0# Then 'Größentest
            AxASCengineVC261.fehler = 1 : html1 = 0
            If Not (saveafterenc.Checked) Then
                Beep() : MsgBox(trans(207), MsgBoxStyle.Critical, "DalleLix")
                Exit Sub
            End If
        End If
        If m > 197600.0# Then Beep() : MsgBox(trans(208), MsgBoxStyle.Critical, "DalleLix") : Exit Sub
        AxASCengineVC261.cultureInHtm6Hta6 = CultureInHtm6Hta6 : AxASCengineVC261.AboutBox()
        ' The engine reports failure with fehler 2.
        If AxASCengineVC261.fehler = 2 Then GoTo labelOnerror
        ' Only the first line of dest.txt is taken as the ciphertext.
        FileOpen(1, Application.StartupPath & "\dest.txt", OpenMode.Input) : temp1 = LineInput(1) : FileClose(1)
        seed1 = AxASCengineVC261.seed1 : seed2 = AxASCengineVC261.seed2 : rr = AxASCengineVC261.eDmode : rndToDisc()
        If Not (saveafterenc.Checked) And cmdEDS <> 1.0! Then GoTo labelSkipCode


        If AxASCengineVC261.fehler = 3 Then html1 = 0

        sichprog = 50.0#
        Text = trans(209)
        lz = 1.0# : FileClose() : FileOpen(1, dest, OpenMode.Output)
        chars = "(((((0500" & Trim(temp1) & ")))))"
        source2 = ""
labelTestobSFuellenaufdestlimit:
        ' The ciphertext, wrapped in its markers, is cut into 50-character lines joined by <br>. A
        ' 120-character string gives 50, 50 and 20.
        source2 = source2 & Mid(Trim(chars), 1, sichprog) & "<br>"
        chars = Mid(Trim(chars), sichprog + 1, Len(Trim(chars)) - sichprog)
        If Len(Trim(chars)) > sichprog Then GoTo labelTestobSFuellenaufdestlimit
        source2 = source2 & Trim(chars)
        ' The page is beta1, a DalleLix tag with the culture value, an optional visible listing for
        ' small non-HTML texts, then beta2, the x4xx or x6xx marker with the ciphertext, and
        ' beta3.
        Print(1, Trim(beta1) & "<DalleLix CultureInHtm6Hta6=" & CultureInHtm6Hta6 & ">")
        If Len(temp1) < 15000 And html = 0 And source1 = "500" Then Print(1, trans(210) & " </span><br><a href='" & trans(211) & "' class=lnk>" & trans(212) & "</a></font></form><br><br></th></tr></table><table><tr><th bgcolor='#dadada' align=left><font size='1' color=white face='courier'><span class=courir>" & Trim(source2) & "</span>")
        If CDbl(source1) = 500.0# Then Print(1, Trim(beta2) & "      x4xx" & temp1 & "      " & Chr(34) & ";" & Trim(beta3))
        If CDbl(source1) = 600.0# Then Print(1, Trim(beta2) & "      x6xx" & temp1 & "      " & Chr(34) & ";" & vbCrLf & trans(400 + CultureInHtm6Hta6) & vbCrLf & Trim(beta3))
        FileClose(1)
        ' The template pieces are cleared after writing, so they must be loaded again before the
        ' next page is built.
        chars = "" : versionUser = "" : source2 = "" : beta1 = "" : beta2 = "" : beta3 = "" : smallHTM = 1
labelSkipCode:
        Text = trans(213)
        ' From here on, an error goes to labelDurchlauf. With cmdEDS 1 it exits quietly, and
        ' otherwise it shows a warning that depends on saveafterenc.
        On Error GoTo labelDurchlauf
        If source1 = "500" Then
            Textzwei.Text = ""
            Textzwei.Text = trans(214) & "(((((0500" & temp1 & ")))))" & trans(215)
            Text = FontSizeUpdate & " " & trans(216)
        End If
        If html1 = 0 And amax = 11.0# Then MsgBox(trans(217) & " " & dest & " , " & trans(218), MsgBoxStyle.Exclamation, "DalleLix")
        If html1 = 0 Then GoTo labelban

        ' On this path Textzwei shows the contents of src.txt, read with the system default
        ' encoding, between the same markers.
        fs = New FileStream(Application.StartupPath & "\src.txt", FileMode.Open)
        sr = New StreamReader(fs, System.Text.Encoding.Default, True)
        temp1 = sr.ReadToEnd() : sr.DiscardBufferedData() : sr.Close()
        Textzwei.Text = ""
        Textzwei.Text = trans(214) & "(((((0500" & temp1 & ")))))" & trans(215)
        Text = FontSizeUpdate & " " & trans(216)
        GoTo labelban
labelDurchlauf:
        If cmdEDS = 1.0! Then Exit Sub

        If Not (saveafterenc.Checked) Then
            Beep() : vz = MsgBox(trans(219) & vbCrLf & vbCrLf & trans(220), 48, "DalleLix")
        End If
        If saveafterenc.Checked = ja Then
            Beep() : vz = MsgBox(trans(221), 48, "DalleLix")
        End If
labelban:
        ' The handler goes back to the general error path before the method returns.
        On Error GoTo labelOnerror
    End Sub

    Private Sub EingabeFeldAlsDatei(ByVal source, ByVal Textzwei)
        DalleLix.Form5.EingabeFeldAlsDatei(source, Textzwei)
    End Sub
End Class
End Namespace
