Namespace DalleLix
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    ' A key character is written as its place in this alphabet (encoder) and read back by it (decoder).
    Private Shared ReadOnly keyAlphabet As String = "¿¿¿¿¿¿¿¿¿" & vbTab & vbLf & "¿¿" & vbCr & "¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿ !" & Chr(34) & "#$%&'()*+,-./0123456789:;<=>?@ABCDEFGHIJKLMNOPQRSTUVWXYZ[\]^_`abcdefghijklmnopqrstuvwxyz{|}~" & ChrW(127) _
                                & "€ü‚ƒä…á‡ˆ‰Š‹Œ" & ChrW(141) & "Ä" & ChrW(143) & ChrW(144) & "‘’" & Chr(147) & "ö•--˜ÖÜ›œ" & ChrW(157) & "žŸ¿¡¢£¤¥¦§¨©ª«¬" & ChrW(173) _
                                & "®¯°±²³´µ¶·¸¹º»¼½¾¿ÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖ×ØÙÚÛÜÝÞßà¿âãäåæçèéêëìíîïðñòóôõö÷øùúûüýþÿ¿"

    Private Sub encoder()
        Dim pass, z, e, file As String
        killer((Application_UserAppDataPath & "\SF-v618-p_a_s_s_p_h_r_a_s_e.txt"))
        killer((Application_UserAppDataPath & "\SF-v618-f_o_l_d_e_r.txt"))
        killer((Application_UserAppDataPath & "\SF-v618-f_i_l_e.txt"))
        steuerzeichenFiltern("")

        If checkLicense() = 0 Then
            Me.Text = trans(198)
            Beep()
            GoTo ende
        End If

        FileClose()

        Dim outputfile As String
        Dim q As MsgBoxResult
        Dim alf As String
        Dim enh As String
        Dim i2, i3, i4 As Integer
        Dim coding As String
        Dim kar As String
        Dim zahl2 As Long
        Dim binZeil As String
        Dim tagH As String
        Dim offset As Double
        Dim s1 As Integer = 34

        Text1.Text = Trim(LSet(Text1.Text, 1030))

        If DalleLixWriter = "schicht" Then
            Me.Text = "DalleLix is not activated."
            Beep()
            MsgBox("Please purchase a DalleLix license to be eligible to make use of the Encoding feature.", 64, "DalleLix")
            showShop()
            GoTo ende
        End If
        alf = keyAlphabet

        z = ""

        If Len(Trim(Text1.Text)) < 32 Then
            Me.Text = trans(156) & Str(32 - Len(Trim(Text1.Text))) & " " & trans(157)
            Beep()
            GoTo ende
        End If

        If Len(Trim(Textzwei.Text)) > 0 Then
        Else
            q = askFolder((trans(251) & vbCr & vbLf & vbCr & vbLf & trans(252)), trans(253))
            If q = MsgBoxResult.Yes Then
                encFoldTree()
                GoTo ende
            End If
            If q = MsgBoxResult.Cancel Then
                GoTo ende
            End If
            file = brows(trans(199), 1, ".*", "t.txt") 'input source> text
            binAnzahl = anzahl

            If Trim(file) = "" Then 'Benutzer hat abgebrochen
                Me.Text = trans(105)
                Beep()
                GoTo ende
            End If
            dateiAttributeNormal(file)
            enh = trans(165) & " " & file & " "
        End If

        Me.Text = trans(200)

        If Len(Trim(file)) > 3 AndAlso _
           (Not rigt(Trim(file.ToLower), 4) = ".txt" _
           And Not rigt(Trim(file.ToLower), 5) = ".text" _
           And Not rigt(Trim(file.ToLower), 4) = ".htm" _
           And Not rigt(Trim(file.ToLower), 6) = ".shtml" _
           And Not rigt(Trim(file.ToLower), 5) = ".html" _
           Or (anzahl > 1 And cmdEDS = 0)) Then
            outputfile = brows(trans(201), 2, ".shy", "h.txt") 'output complete path
        Else
            If saveafterenc.Checked = False And Not (cmdEDS = 1) Then
                outputfile = Application_UserAppDataPath & "\dest.txt"
                GoTo keinZielnamenAngegeben
            End If
            If saveafterenc.Checked = True Or cmdEDS = 1 Then
                outputfile = brows(trans(226), 2, ".zip", "h.txt") 'output complete path
            End If
        End If

        dateiAttributeNormal(outputfile)

        Dim fi As Integer
        fi = InStr(outputfile.ToLower, ".shy")

        If fi > 0 Then
            If Trim(file) = "" And Mid(outputfile.ToLower, fi, Len(outputfile.ToLower) - fi + 1) = ".shy" Then
                ' Text nur aus aufscarer .shy-Datei in input source, text field entnehmen
                binAnzahl = 1
                anzahl = 1
                file = Application_UserAppDataPath & "\Your decoded text.txt"
                EingabeFeldAlsDatei(file, Textzwei.Text.ToString)
                f_i_l_eF_o_l_d_e_rGen(file)
            End If
        End If

        If Trim(outputfile) = "" Then
            Beep()
            Me.Text = trans(105)
            GoTo ende
        End If

keinZielnamenAngegeben:
        If Trim(Text1.Text) = "" Then 'no pass-phrase
            Me.Text = trans(203)
            Beep()
            GoTo ende
        End If
        pass = Trim(Text1.Text)

        i3 = 31

        If Len(Trim(pass)) > 31 Then i3 = 31
        If Len(Trim(pass)) > 63 Then i3 = 63
        If Len(Trim(pass)) > 127 Then i3 = 127
        If Len(Trim(pass)) > 255 Then i3 = 255
        If Len(Trim(pass)) > 511 Then i3 = 511
        If Len(Trim(pass)) > 1023 Then i3 = 1023

        If Len(outputfile) > 3 Then
            If Mid(Trim(outputfile.ToLower), Len(Trim(outputfile.ToLower)) - 3, 4) = ".shy" Then
                binEncII(Trim(file), Trim(outputfile))
                GoTo ende
            End If
        End If

        Me.Text = trans(200)
        z = ""
        If Len(Trim(Textzwei.Text)) <> 0 Then
            enh = trans(162)
            FileOpen(1, Application_UserAppDataPath & "\src.txt", OpenMode.Output)
            Print(1, Trim(Textzwei.Text) & " ")
            FileClose(1) 'closing
            file = (Application_UserAppDataPath & "\src.txt") 'input  (Temppuffer)
            z = Trim(Textzwei.Text)

        Else
            Textzwei.Text = ""
            FileOpen(1, file, OpenMode.Input)
            Do While Not EOF(1)
                kar = LineInput(1)
                z = z & kar
            Loop
            FileClose(1)
            z = Trim(z) & " "
        End If
        GoTo weiter
fehler:
        Beep()
        Me.Text = trans(204)
        z = ""
        If Len(Trim(Text1.Text)) > 255 Then
            z = vbCr & vbCr & trans(205)
        End If
        MsgBox("Encrypting error [An unknown exception occured]" & z & "", 16, "DalleLix")
        FileClose(1)
        FileClose(2)
        FileClose()
        GoTo ende

weiter:
        html = 0
        If Trim(z) <> "" Then
            html = InStr(z.ToLower, "<html>") + InStr(z.ToLower, "< html>") + InStr(z.ToLower, "<html >") + InStr(z.ToLower, "< html >") + InStr(z.ToLower, "<  html >") + InStr(z.ToLower, "< html  >") + InStr(z.ToLower, "<  html  >")
        End If
        If html <> 0 Then html = 1

        CultureInHtm6Hta6 = holeSForPCcultureAsVal(z)

        offset = Len(z)
        z = ""
        kar = ""
        coding = Trim(Text1.Text) 'pass-phrase
        If Len(coding) > 1024 Then coding = Mid(coding, 1, 1024)

        ' Konfiguration del Texto Escondido:
        coding = coding & "]sI_nAc_O[" & publicFontSizeStr & _
            Mid(publicFontName & "                              ", 1, 30) & _
            Mid(publicFontColor & "          ", 1, 10) & _
            Mid(publicFontDeco & "xxxxx", 1, 5)

        z = ""
        For i2 = 1 To Len(coding) ' Erste Key-Chiffrieren
            z = z & _
            Mid(Str((Math.Max(InStr(alf, Mid(coding, i2, 1)), 1) + 999)), 3, 3)
        Next
        i4 = 0
        e = "700"
        zahl2 = 1
        If offset > 15000 Then
            e = "622"
            zahl2 = 11
            i4 = 1
        End If
        z = z & e
        FileOpen(9, Application_UserAppDataPath & "\dest.txt", OpenMode.Output)
        Print(9, Trim(z))
        FileClose(9)

        z = ""

        Do ' Hauptdurchlauf
            If rr <> 11 Then Exit Do
            rnd2()
        Loop
        FileClose()

        If Trim(file) <> Trim(Application_UserAppDataPath & "\src.txt") Then
            FileCopy(file, Application_UserAppDataPath & "\src.txt")
        End If

        AxASCengineVC261.aSCsrc = Application_UserAppDataPath & "\src.txt" & vbNullChar
        AxASCengineVC261.aSCdest = Application_UserAppDataPath & "\dest.txt" & vbNullChar
        AxASCengineVC261.fehler = rr
        AxASCengineVC261.seed1 = seed1
        AxASCengineVC261.seed2 = seed2
        AxASCengineVC261.eDmode = zahl2
        AxASCengineVC261.fehler = zahl2
        If offset > 98800 And zahl2 = 11 Then
            AxASCengineVC261.fehler = 1
            i4 = 0
            If saveafterenc.Checked = False Then
                Beep()
                MsgBox(trans(207), 16, "DalleLix")
                GoTo ende
            End If
        End If
        If offset > 197600 Then
            Beep()
            MsgBox(trans(208), 16, "DalleLix")
            GoTo ende
        End If
        ' Übergabe der Encoding Parameter:
        AxASCengineVC261.cultureInHtm6Hta6 = CultureInHtm6Hta6
        AxASCengineVC261.AboutBox()
        If AxASCengineVC261.fehler = 2 Then GoTo fehler
        ' Abruf Deskriptor:
        FileOpen(1, Application_UserAppDataPath & "\dest.txt", OpenMode.Input)
        kar = LineInput(1)
        FileClose(1)
        seed1 = AxASCengineVC261.seed1
        seed2 = AxASCengineVC261.seed2
        rr = AxASCengineVC261.eDmode

        rndToDisc()

        If saveafterenc.Checked = False And Not (cmdEDS = 1) Then
        Else
            If AxASCengineVC261.fehler = 3 Then
                i4 = 0 'Datei zu groß
            End If
            Dim anzahl2 As Double
            Dim splitter As Double
            splitter = 50
            Me.Text = trans(209)
            anzahl2 = 1
            FileClose() ' alle Dateien schliessen
            z = ""
            ladeHtmlVorlagen2(e, html)
            FileOpen(1, outputfile.Replace(".zip", ".hta"), OpenMode.Output)
            tagH = "(((((0700" & Trim(kar) & ")))))"
            z = ""
bloxliner:
            z = z & (Mid(Trim(tagH), 1, splitter) & "<br>")
            tagH = Mid(Trim(tagH), (splitter + 1), (Len((Trim(tagH))) - splitter))
            If Len(Trim(tagH)) > splitter Then GoTo bloxliner
            z = z & Trim(tagH)

            HTMvorlage = HTMvorlage.Replace("<##culture##>", "<DalleLix CultureInHtm6Hta6=" & CultureInHtm6Hta6 & ">")

            If Len(kar) < 15000 And html = 0 And e = "700" Then
                HTMvorlage = HTMvorlage.Replace("<##courierblock##>", trans(210) & " </span><br><a href='" & trans(211) & "' class=lnk>" & trans(212) & "</a></font></form><br><br></th></tr></table><table><tr><th bgcolor='#dadada' align=left><font size='1' color=white face='courier'><span class=courir>" & Trim(z) & "</span>")
            End If

            If e = "700" Then
                HTMvorlage = HTMvorlage.Replace("<##cypher##>", "x" & e & kar)
            End If

            If e = "622" Then
                HTMvorlage = HTMvorlage.Replace("<##cypher##>", "x" & e & kar)
                HTMvorlage = HTMvorlage.Replace("<##cultureCSA##>", trans(400 + CultureInHtm6Hta6) & vbCr & vbLf)
            End If

            HTMvorlage = HTMvorlage.Replace("<##courierblock##>", " ")
            HTMvorlage = HTMvorlage.Replace("<##cultureCSA##>", " ")

            Print(1, Trim(HTMvorlage))
            FileClose(1)

            If InStr(outputfile.ToLower, ".zip") > 0 Then
                zip(outputfile)
                If cmdEDS <> 1 Then
                    MsgBox("In most cases, Windows will block files that have the potential to harm your computer if they come to you through e-mail or other communication programs. Ask the recipient of your secured file to comply with the following instructions to unblock your zipped DalleLix:" & vbCrLf & vbCrLf & "1. Right-click the file that you saved, and then click Properties." & vbCrLf & vbCrLf & "2. Click Unblock near the bottom of the dialog box.", 64, "Successfully secured and zipped")
                End If
            End If

            z = ""
            tagH = ""
            binZeil = ""
            HTMvorlage = ""
            fi = 1
        End If

        Me.Text = trans(213)
        If e = "700" Then
            Textzwei.Text = ""
            Textzwei.Text = trans(214) & "(((((0700" & kar & ")))))" & trans(215)
            Me.Text = enh & " " & trans(216)
        End If

        If i4 = 0 And zahl2 = 11 Then

            MsgBox(trans(217) & " " & outputfile & " , " & trans(218), 64, "DalleLix")

        End If
        If i4 = 0 Then GoTo ende

        kar = DateiRead2(Application_UserAppDataPath & "\src.txt")

        Textzwei.Text = ""
        Textzwei.Text = trans(214) & "(((((0700" & kar & ")))))" & trans(215)
        Me.Text = enh & " " & trans(216)
ende:
    End Sub

    Public Function checkLicense()
        On Error GoTo fehler
        If Application_UserAppDataPath & "\z.txt" = "" Then Exit Function
        checkLicense = 0
        FileOpen(9, Application_UserAppDataPath & "\z.txt", OpenMode.Input)
        If Trim(LineInput(9)) = "ok" Then checkLicense = 1
        FileClose(9)
        Exit Function
fehler:
    End Function

    Private Sub entschl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles entschl.Click
        Label3.Visible = False
        decoder()
        AxASCengineVC261.aSCsrc = Application_UserAppDataPath & "\z.txt" & vbNullChar
        AxASCengineVC261.aSCdest = Application_UserAppDataPath & "\src.txt" & vbNullChar
        AxASCengineVC261.eDmode = 33
        AxASCengineVC261.AboutBox()
        AxASCengineVC261.aSCsrc = Application_UserAppDataPath & "\z.txt" & vbNullChar
        AxASCengineVC261.aSCdest = Application_UserAppDataPath & "\dest.txt" & vbNullChar
        AxASCengineVC261.eDmode = 33
        AxASCengineVC261.AboutBox()
    End Sub

    Private Sub verschl_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles verschl.Click
        Label3.Visible = False
        encoder()
        AxASCengineVC261.aSCsrc = Application_UserAppDataPath & "\z.txt" & vbNullChar
        AxASCengineVC261.aSCdest = Application_UserAppDataPath & "\src.txt" & vbNullChar
        AxASCengineVC261.eDmode = 33
        AxASCengineVC261.AboutBox()
        AxASCengineVC261.aSCsrc = Application_UserAppDataPath & "\z.txt" & vbNullChar
        AxASCengineVC261.aSCdest = Application_UserAppDataPath & "\dest.txt" & vbNullChar
        AxASCengineVC261.eDmode = 33
        AxASCengineVC261.AboutBox()
    End Sub

    Private Sub shadow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shadow.Click
        Me.Text = "DalleLix is not activated. "
        MsgBox("Please purchase a DalleLix license to be eligible to make use of the Encoding feature.", 64, "DalleLix")
        showShop()
    End Sub

    Private Sub fontTaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fontTaste.Click
        Dim pLu As Integer, ps As Integer
        Dim acid As String
        On Error GoTo fehler
        FontDialog1.FontMustExist = True
        FontDialog1.ShowDialog()
        acid = FontDialog1.Font.ToString
        pLu = InStr(acid, "Name=")
        If pLu = 0 Then GoTo fehler ' found no Name
        ps = pLu + 5 '+ = start
        ' Search for end of NAME=: ",", ...
        Dim endPos As Integer = 0
        Do While endPos = 0 And ps <= (Len(acid))
            If Mid(acid, ps, 1) = "," Then
                endPos = ps : Exit Do
            End If
            ps = ps + 1 'One Char. up
        Loop
        If endPos = 0 Then GoTo fehler

        publicFontName = Mid(acid, pLu + 5, endPos - pLu - 5)

        ' Search for Size
        pLu = InStr(acid, "Size=")
        If pLu = 0 Then GoTo fehler ' found no Size
        ps = pLu + 5 '+ = start
        ' Search for end of SIZE  ",", ...
        endPos = 0
        Do While endPos = 0 And ps <= (Len(acid))
            If Mid(acid, ps, 1) = "," Then
                endPos = ps : Exit Do
            End If
            ps = ps + 1 'One Char. up
        Loop
        If endPos = 0 Then GoTo fehler

        publicFontSizeVal = (Int(Val(Mid(acid, pLu + 5, endPos - pLu - 5)) + 0.49999))

        publicFontSizeStr = Mid("00000", 1, 5 - Len(publicFontSizeVal)) & publicFontSizeVal

        Textzwei.Font = FontDialog1.Font
        Textzwei.ForeColor = FontDialog1.Color

        ' Search for Color bei ','....
        acid = FontDialog1.Color.ToString
        pLu = InStr(acid, "Color [")
        If pLu = 0 Then GoTo fehler
        ps = pLu + 7 '+ = start
        endPos = 0
        Do While endPos = 0 And ps <= (Len(acid))
            If Mid(acid, ps, 1) = "]" Then
                endPos = ps : Exit Do
            End If
            ps = ps + 1
        Loop
        If endPos = 0 Then GoTo fehler

        ' derzeitige Farbe wird in Variable publicFontColor eingetragen.
        publicFontColor = Mid(acid, pLu + 7, endPos - pLu - 7)

        publicFontDeco = "xxxxx"

        If FontDialog1.Font.Bold = False Then publicFontDeco = "xxxxx"
        If FontDialog1.Font.Bold = True Then publicFontDeco = "bxxxx"
        If FontDialog1.Font.Italic = False Then publicFontDeco = Mid(publicFontDeco, 1, 1) & "xxxx"
        If FontDialog1.Font.Italic = True Then publicFontDeco = Mid(publicFontDeco, 1, 1) & "ixxx"
        writeFont()
        readFont()
        Exit Sub
fehler:
    End Sub

End Class
End Namespace
