Imports System.Drawing.Printing
Imports System.IO

Namespace DalleLix
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    Function holeSForPCcultureAsVal(ByVal zuKodText) 'als rückgabewert wird der langsy zugehörige key-string zurückgegeben

        Dim charA As New Integer
        Dim langsy_key_alpha As Long = 0

        Sprache = trans(299)


        For [type] As Byte = 0 To 3

            If [type] = 0 Then

                charA = 0
                Do
                    Dim InStr_ As Long = InStr(zuKodText, "ÜüßÔôÇçÊêÎîÓóÑñ¡¿ìÌÒòÐÞðÅåØøÆæþÞ".Chars(charA))

                    If InStr_ <> 0 Then
                        If charA >= 21 And charA < 32 And langsy_key_alpha <> 15 Then langsy_key_alpha = langsy_key_alpha + 15
                        If charA >= 17 And charA < 21 And langsy_key_alpha <> 14 Then langsy_key_alpha = langsy_key_alpha + 14
                        If charA >= 11 And charA < 17 And langsy_key_alpha <> 13 Then langsy_key_alpha = langsy_key_alpha + 13
                        If charA >= 3 And charA < 11 And langsy_key_alpha <> 12 Then langsy_key_alpha = langsy_key_alpha + 12
                        If charA < 3 And langsy_key_alpha <> 11 Then langsy_key_alpha = langsy_key_alpha + 11
                    End If
                    charA = charA + 1
                Loop While charA <= 31

                If langsy_key_alpha > 20 Then langsy_key_alpha = 0

            End If

            If langsy_key_alpha > 0 Then

            Else

                If [type] = 1 Then
                    Sprache = trans(299)
                End If

                If [type] = 2 Then
                    Sprache = Trim(System.Globalization.CultureInfo.CurrentCulture.ToString)
                End If

                If [type] = 3 Then
                    Sprache = Trim(System.Windows.Forms.Application.CurrentCulture.ToString)
                End If

                If Sprache.ToLower = "us" Then langsy_key_alpha = 10
                If Sprache.ToLower = "en" Then langsy_key_alpha = 10

                If Sprache.ToLower = "en-gb" Then langsy_key_alpha = 10
                If Sprache.ToLower = "en-us" Then langsy_key_alpha = 10

                If Sprache.ToLower = "de" Then langsy_key_alpha = 11
                If Sprache.ToLower = "de-de" Then langsy_key_alpha = 11

                If Sprache.ToLower = "nl" Then langsy_key_alpha = 11
                If Sprache.ToLower = "nl-nl" Then langsy_key_alpha = 11

                If Sprache.ToLower = "fr" Then langsy_key_alpha = 12
                If Sprache.ToLower = "fr-fr" Then langsy_key_alpha = 12

                If Sprache.ToLower = "es" Then langsy_key_alpha = 13
                If Sprache.ToLower = "es-es" Then langsy_key_alpha = 13

                If Sprache.ToLower = "it" Then langsy_key_alpha = 14
                If Sprache.ToLower = "it-it" Then langsy_key_alpha = 14

                If Sprache.ToLower = "sv" Then langsy_key_alpha = 15
                If Sprache.ToLower = "sv-se" Then langsy_key_alpha = 11

                If Sprache.ToLower = "no" Then langsy_key_alpha = 15
                If Sprache.ToLower = "fi" Then langsy_key_alpha = 15
                If Sprache.ToLower = "fi-fi" Then langsy_key_alpha = 15
                If Sprache.ToLower = "da" Then langsy_key_alpha = 15
                If Sprache.ToLower = "da-dk" Then langsy_key_alpha = 15

                If InStr(Sprache.ToLower, "us") > 0 Then langsy_key_alpha = 10
                If InStr(Sprache.ToLower, "en") > 0 Then langsy_key_alpha = 10
                If InStr(Sprache.ToLower, "en-ie") > 0 Then langsy_key_alpha = 10

                If InStr(Sprache.ToLower, "de") > 0 Then langsy_key_alpha = 11
                If InStr(Sprache.ToLower, "de-at") > 0 Then langsy_key_alpha = 11
                If InStr(Sprache.ToLower, "de-li") > 0 Then langsy_key_alpha = 11
                If InStr(Sprache.ToLower, "de-lu") > 0 Then langsy_key_alpha = 11
                If InStr(Sprache.ToLower, "de-ch") > 0 Then langsy_key_alpha = 11

                If InStr(Sprache.ToLower, "nl-be") > 0 Then langsy_key_alpha = 11

                If InStr(Sprache.ToLower, "fr") > 0 Then langsy_key_alpha = 12
                If InStr(Sprache.ToLower, "fr-lu") > 0 Then langsy_key_alpha = 12
                If InStr(Sprache.ToLower, "fr-mc") > 0 Then langsy_key_alpha = 12
                If InStr(Sprache.ToLower, "fr-ch") > 0 Then langsy_key_alpha = 12

                If InStr(Sprache.ToLower, "es") > 0 Then langsy_key_alpha = 13

                If InStr(Sprache.ToLower, "it") > 0 Then langsy_key_alpha = 14
                If InStr(Sprache.ToLower, "it-ch") > 0 Then langsy_key_alpha = 14

                If InStr(Sprache.ToLower, "sv") > 0 Then langsy_key_alpha = 15
                If InStr(Sprache.ToLower, "sv-fi") > 0 Then langsy_key_alpha = 15

                If InStr(Sprache.ToLower, "no") > 0 Then langsy_key_alpha = 15
                If InStr(Sprache.ToLower, "nb-no") > 0 Then langsy_key_alpha = 15
                If InStr(Sprache.ToLower, "nn-no") > 0 Then langsy_key_alpha = 15
                If InStr(Sprache.ToLower, "fi") > 0 Then langsy_key_alpha = 15
                If InStr(Sprache.ToLower, "da") > 0 Then langsy_key_alpha = 15
                If InStr(Sprache.ToLower, "da-dk") > 0 Then langsy_key_alpha = 15

            End If

        Next

        Dim ergebnis

        If langsy_key_alpha = 0 Then ergebnis = 10

        If langsy_key_alpha > 0 Then ergebnis = langsy_key_alpha
        Return ergebnis

    End Function

    Private Sub translate_html_templates(ByVal neutraleVorlage, ByVal html_template)

        Dim f As New FileStream(CStr(System.Windows.Forms.Application.StartupPath + "\html\" + neutraleVorlage), FileMode.Open, FileAccess.Read)
        Dim r As New BinaryReader(f)
        Dim flänge As Double = r.BaseStream.Length
        Dim dateiinhalt As String

        For i As Double = 1 To flänge
            dateiinhalt = dateiinhalt & Chr(r.ReadByte())
        Next

        r.Close()

        Dim id As String
        Dim anfang As Double
        Dim ende As Double
        Dim InStart As Integer
        Dim translat As String

        Dim InStr1 As Double
        Dim replacedana As String
        Dim zeile As String

        If Dir(System.Windows.Forms.Application.StartupPath & "\obralio\translations html.txt") = "" Then
            MsgBox("Die Datei mit den Uebersetzungen fuer DalleLix's HTML-Vorlagen fehlt oder hat den falschen Namen! Richtig wäre " & System.Windows.Forms.Application.StartupPath & "\obralio\translations html.txt")
            FileClose()
            Exit Sub
        End If

        FileOpen(13, System.Windows.Forms.Application.StartupPath & "\obralio\translations html.txt", OpenMode.Input)

        Do Until EOF(13)
            zeile = LineInput(13)
            If Trim(zeile) = "" Or Mid(Trim(zeile), 1, 2) = "//" Then GoTo naechsteZeile
            replacedana = replacedana & zeile
naechsteZeile:
        Loop
        FileClose(13)

        replacedana = replacedana & "#trans_id0099#   "

        Do

            InStr1 = InStr(dateiinhalt, "#trans_id00")
            If InStr1 = 0 Then Exit Do

            id = Mid(dateiinhalt, InStr1, 14)
            anfang = InStr(replacedana, id)
            InStart = anfang
            ende = InStr(InStart + 2, replacedana, "#trans_id00")

            If anfang = 0 Then
                MsgBox("Uebersetzung fuer " & id & " nicht vorhanden! Fehler in Datei 'translation html.txt'")
                FileClose()
                GoTo machWeiter
            End If

            translat = Mid(replacedana, anfang + 14, ende - anfang - 14)    ' - 14 für #trans_id00xy#
            zeile = Mid(dateiinhalt, 1, InStr1 - 1) & translat & Mid(dateiinhalt, InStr1 + 14, Len(dateiinhalt) - 14)
            dateiinhalt = zeile
        Loop

        FileOpen(13, System.Windows.Forms.Application.StartupPath + "\html\" + html_template, OpenMode.Output)
        Print(13, dateiinhalt)
        FileClose(13)

        MsgBox("DalleLix's HTML-Vorlage " + html_template + " wurde erfolgreich uebersetzt und in das Verzeichnis \bin\html geschrieben.")

machWeiter:

    End Sub

    Private Sub read_translations_prg()
        translations_prg = DateiRead2(System.Windows.Forms.Application.StartupPath & "\obralio\translations prg.txt")
    End Sub

    Function trans(ByVal id) As String

        Dim anfang As Integer = InStr(translations_prg, "0" & id & "#")
        Dim ende As Integer = InStr(anfang + 5, translations_prg, Chr(13))
        If ende = 0 Then ende = InStr(anfang + 5, translations_prg, Chr(10))
        If ende = 0 Then ende = Len(translations_prg) + 1

        If anfang = 0 Then
            MsgBox("Error in File 'translations prg.txt': Translation 0" & id & " is missing!")
            Return " "
        End If

        Dim ergebnis As String = Trim(Mid(translations_prg, anfang + 5, ende - anfang - 5))
        Return ergebnis

    End Function

    Private Sub tokeyfield_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tokeyfield.Click

        Dim clipboardDaten As System.Windows.Forms.IDataObject = System.Windows.Forms.Clipboard.GetDataObject
        If clipboardDaten IsNot Nothing AndAlso clipboardDaten.GetDataPresent(System.Windows.Forms.DataFormats.Text) Then
            'Textfeld mit Text aus Clipboard füllen, aber vorher Steuerzeichen ausfiltern
            steuerzeichenFiltern(clipboardDaten.GetData(System.Windows.Forms.DataFormats.Text, True))
        End If

        Me.Text = trans(182)

    End Sub

    Private Sub DidUknow()

        'Stelle sicher, daß herausgefunden wird, ob "Tooltip schonmal aktiviert wurde oder nicht

        If Dir(Application_UserAppDataPath() & "\tooltip.txt") = "" Then
            MsgBox(trans(127))
            Exit Sub
        End If

        FileOpen(14, Application_UserAppDataPath() & "\didUknow.txt", OpenMode.Input)
        Dim x As String = LineInput(14)
        FileClose(14)

        If x = "active" Then Exit Sub

        FileOpen(14, Application_UserAppDataPath() & "\didUknow.txt", OpenMode.Output)
        Print(14, "active")
        FileClose(14)

        FileOpen(14, Application_UserAppDataPath() & "\tooltip.txt", OpenMode.Input)
        x = LineInput(14)
        FileClose(14)

        If Trim(x) <> "False" Then Exit Sub

        Dim hilfeFenster As New hilfe

        hilfeFenster.Show()

    End Sub

    Private Sub loadDefaultKey()

        Dim a As Integer = FreeFile()

        On Error GoTo loadDefaultKey_Error

        If Dir(Application_UserAppDataPath() & "\dk ref.txt") = "" Then Exit Sub
        FileOpen(a, Application_UserAppDataPath() & "\dk ref.txt", OpenMode.Input)

        Dim lastdk As String = LineInput(a)

        FileClose(a)

        If Trim(lastdk.ToLower) <> "none" And Dir(lastdk) <> "" Then
            ladeKey(lastdk)
            If Text1.Text <> "" Then Me.Text = "Key loaded:" & lastdk
        End If

        Exit Sub

loadDefaultKey_Error:
        FileClose(a)

    End Sub
    Private Sub saveDefaultKey(ByVal pfad As String)

        On Error GoTo saveDefaultKey_Error

        Dim a As Integer = FreeFile()

        FileOpen(a, Application_UserAppDataPath() & "\dk ref.txt", OpenMode.Output)

        Print(a, pfad)

        FileClose(a)

        Exit Sub

saveDefaultKey_Error:

    End Sub

    Private Sub ladeKey(ByVal datei)

        Dim byte1 As Byte
        Dim prevbyte As Byte
        Dim zustand As Long = 0
        Dim wert As Long
        Dim zeichenPos As Integer
        Dim schritt As Long
        Dim ende As Integer = 0
        Dim erstesLFnachCR As Integer = 0
        Dim str As String
        Dim str_ungekuerzt As String
        Dim decryptionkey As String = "abcdefghijklmnopqrstuvwxyzäöüßABCDEFGHIJKLMNOPQRSTUVWXYZÄÖÜ1234567890£§$%&=+-*^/\()<>[]{}_~#²|@³ ?!:,;.'`´°*1234"
        Dim x As Boolean = -1

        On Error GoTo key2ohne20Fehler

        If Dir(datei) = "" Then Exit Sub

        FileClose()

        FileClose(14)
        FileOpen(14, datei, OpenMode.Binary, OpenAccess.Read)

key2Error:
        prevbyte = byte1
        FileGet(14, byte1)

        wert = byte1
        zustand = ((zustand + schritt + 937) Xor wert) And &H7FFFF
        wert = (wert + (379 + (schritt And &H3FFF) * (zustand And &H7FFF))) And &H7FFFF
        schritt = ((schritt And &H7FFF) * (((zustand Xor wert) + 1) And &H3FFF) Mod &H3FFFF) + 1

        If byte1 > 31 And InStr(decryptionkey, Chr(byte1)) > 0 Then
            str = str & Chr(byte1)
            ende = ende + 1
        End If

        If erstesLFnachCR = 0 And InStr(decryptionkey, Chr(byte1)) < 1 Then erstesLFnachCR = ende

        zeichenPos = (zustand And &H7F) + 1
        If zeichenPos > 109 Then zeichenPos = zeichenPos - 18 ' aus den Steuerzeichen qualitativ hochwertig nutzbare Pseudorandomzeichen machen

        If Len(str_ungekuerzt) < 1024 Then
            str_ungekuerzt = str_ungekuerzt & Mid(decryptionkey, zeichenPos, 1)
        End If

        If EOF(14) <> x And ende < 1025 Then GoTo key2Error
        FileClose(14)

        If (prevbyte <> &HD Or byte1 <> &HA Or erstesLFnachCR <> ende) And rigt(datei, 4).ToLower <> ".txt" And rigt(datei, 5).ToLower <> ".text" And rigt(datei, 5).ToLower <> ".html" And rigt(datei, 4).ToLower <> ".htm" And rigt(datei, 4).ToLower <> ".hta" And rigt(datei, 4).ToLower <> ".zip" Then
            ' Dies soll sicherstellen, daß die Datei kein Klartext ist (keine CR-LF-Zeichen enthält)...
            str = str_ungekuerzt
        End If

        If Len(str) < 32 Then GoTo key2ohne20Fehler

        Text1.Text = str

        Exit Sub

key2ohne20Fehler:

        FileClose()
        FileClose(14)

        MsgBox(trans(425), MsgBoxStyle.Critical, "DalleLix")

    End Sub

End Class
End Namespace
