Namespace Experimente2
    Partial Public Class Form5
        Inherits System.Windows.Forms.Form


        ''' <summary>
        ''' Returns a language code from 10 to 15. Pass 0 scores special characters in zuKodText.
        ''' Any pass that still has no score maps Sprache to a code: passes 0 and 1 use the
        ''' trans(299) entry, pass 2 the thread culture, pass 3 the application culture. The first
        ''' pass that sets a nonzero score stops the later passes, and a result of 0 becomes 10.
        ''' </summary>
        Public Function holeSForPCcultureAsVal(ByVal zuKodText)
            Dim i As Byte
            Dim sind_zeichen_in_a1es As Long 'zaehle in welchem der 4 Blöcke schwerpunktmäßig die nationalsprache zu finden ist
            Dim DafuerVerwendeteSprache_und_Tabelle As Object
            Dim y As Byte
            Dim positionLetzterString As Long
            sind_zeichen_in_a1es = 0

            Sprache = trans(299)

            For y = 0 To 3
                If y = 0 Then
                    ' The 32 characters at indices 0 to 31 fall into five index ranges with
                    ' weights 11 to 15. A weight is skipped only when the running total already
                    ' equals it exactly, so repeats from one range count once. Two German
                    ' characters give 11. A German one and then a French one give 11 + 12 = 23.
                    For i = 0 To 31
                        positionLetzterString = InStr(zuKodText, "ÜüßÔôÇçÊêÎîÓóÑñ¡¿ìÌÒòÐÞðÅåØøÆæþÞ".Chars(i))
                        If positionLetzterString = 0 Then GoTo weiter ' nächsten buchstaben probieren
                        If i >= 21 And i < 32 And Not sind_zeichen_in_a1es = 15 Then sind_zeichen_in_a1es += 15 'es befindet sich mind. 1 skandinavischer buchstabe im kode
                        If i >= 17 And i < 21 And Not sind_zeichen_in_a1es = 14 Then sind_zeichen_in_a1es += 14 'es befindet sich mind. 1 italienischer buchstabe im kode
                        If i >= 11 And i < 17 And Not sind_zeichen_in_a1es = 13 Then sind_zeichen_in_a1es += 13 'es befindet sich mind. 1 spanischer buchstabe im kode
                        If i >= 3 And i < 11 And Not sind_zeichen_in_a1es = 12 Then sind_zeichen_in_a1es += 12 'es befindet sich mind. 1 französischer buchstabe im kode
                        If i < 3 And Not sind_zeichen_in_a1es = 11 Then sind_zeichen_in_a1es += 11 'es befindet sich mind. 1 deutscher buchstabe im kode
weiter:             Next i
                    ' Any two different ranges add up to at least 11 + 12 = 23, so a mix of
                    ' languages clears the score, and the culture passes below decide instead.
                    If sind_zeichen_in_a1es > 20 Then sind_zeichen_in_a1es = 0
                End If
                If Not sind_zeichen_in_a1es > 0 Then
                    If y = 1 Then Sprache = trans(299)
                    If y = 2 Then Sprache = Trim(Globalization.CultureInfo.CurrentCulture.ToString)
                    If y = 3 Then Sprache = Trim(System.Windows.Forms.Application.CurrentCulture.ToString)
                    ' The exact-match lines run first and the substring lines below run
                    ' afterwards, so the last matching line wins. For "es-us", "us" gives 10 and
                    ' then "es" gives 13, so the result is 13.
                    If Sprache.ToLower = "us" Then sind_zeichen_in_a1es = 10
                    If Sprache.ToLower = "en" Then sind_zeichen_in_a1es = 10
                    If Sprache.ToLower = "en-gb" Then sind_zeichen_in_a1es = 10
                    If Sprache.ToLower = "en-us" Then sind_zeichen_in_a1es = 10
                    If Sprache.ToLower = "de" Then sind_zeichen_in_a1es = 11
                    If Sprache.ToLower = "de-de" Then sind_zeichen_in_a1es = 11
                    If Sprache.ToLower = "nl" Then sind_zeichen_in_a1es = 11
                    If Sprache.ToLower = "nl-nl" Then sind_zeichen_in_a1es = 11
                    If Sprache.ToLower = "fr" Then sind_zeichen_in_a1es = 12
                    If Sprache.ToLower = "fr-fr" Then sind_zeichen_in_a1es = 12
                    If Sprache.ToLower = "es" Then sind_zeichen_in_a1es = 13
                    If Sprache.ToLower = "es-es" Then sind_zeichen_in_a1es = 13
                    If Sprache.ToLower = "it" Then sind_zeichen_in_a1es = 14
                    If Sprache.ToLower = "it-it" Then sind_zeichen_in_a1es = 14
                    If Sprache.ToLower = "sv" Then sind_zeichen_in_a1es = 15
                    If Sprache.ToLower = "sv-se" Then sind_zeichen_in_a1es = 11
                    If Sprache.ToLower = "no" Then sind_zeichen_in_a1es = 15
                    If Sprache.ToLower = "fi" Then sind_zeichen_in_a1es = 15
                    If Sprache.ToLower = "fi-fi" Then sind_zeichen_in_a1es = 15
                    If Sprache.ToLower = "da" Then sind_zeichen_in_a1es = 15
                    If Sprache.ToLower = "da-dk" Then sind_zeichen_in_a1es = 15

                    'VARIANTE MIT KONKRETEN LF AUS WINDOWS.
                    If InStr(Sprache.ToLower, "us") > 0 Then sind_zeichen_in_a1es = 10
                    If InStr(Sprache.ToLower, "en") > 0 Then sind_zeichen_in_a1es = 10
                    If InStr(Sprache.ToLower, "en-ie") > 0 Then sind_zeichen_in_a1es = 10
                    If InStr(Sprache.ToLower, "de") > 0 Then sind_zeichen_in_a1es = 11
                    If InStr(Sprache.ToLower, "de-at") > 0 Then sind_zeichen_in_a1es = 11
                    If InStr(Sprache.ToLower, "de-li") > 0 Then sind_zeichen_in_a1es = 11
                    If InStr(Sprache.ToLower, "de-lu") > 0 Then sind_zeichen_in_a1es = 11
                    If InStr(Sprache.ToLower, "de-ch") > 0 Then sind_zeichen_in_a1es = 11
                    If InStr(Sprache.ToLower, "nl-be") > 0 Then sind_zeichen_in_a1es = 11
                    If InStr(Sprache.ToLower, "fr") > 0 Then sind_zeichen_in_a1es = 12
                    If InStr(Sprache.ToLower, "fr-lu") > 0 Then sind_zeichen_in_a1es = 12
                    If InStr(Sprache.ToLower, "fr-mc") > 0 Then sind_zeichen_in_a1es = 12
                    If InStr(Sprache.ToLower, "fr-ch") > 0 Then sind_zeichen_in_a1es = 12
                    If InStr(Sprache.ToLower, "es") > 0 Then sind_zeichen_in_a1es = 13
                    If InStr(Sprache.ToLower, "it") > 0 Then sind_zeichen_in_a1es = 14
                    If InStr(Sprache.ToLower, "it-ch") > 0 Then sind_zeichen_in_a1es = 14
                    If InStr(Sprache.ToLower, "sv") > 0 Then sind_zeichen_in_a1es = 15
                    If InStr(Sprache.ToLower, "sv-fi") > 0 Then sind_zeichen_in_a1es = 15
                    If InStr(Sprache.ToLower, "no") > 0 Then sind_zeichen_in_a1es = 15
                    If InStr(Sprache.ToLower, "nb-no") > 0 Then sind_zeichen_in_a1es = 15
                    If InStr(Sprache.ToLower, "nn-no") > 0 Then sind_zeichen_in_a1es = 15
                    If InStr(Sprache.ToLower, "fi") > 0 Then sind_zeichen_in_a1es = 15
                    If InStr(Sprache.ToLower, "da") > 0 Then sind_zeichen_in_a1es = 15
                    If InStr(Sprache.ToLower, "da-dk") > 0 Then sind_zeichen_in_a1es = 15
                End If
            Next y

            If sind_zeichen_in_a1es = 0 Then DafuerVerwendeteSprache_und_Tabelle = 10
            If sind_zeichen_in_a1es > 0 Then DafuerVerwendeteSprache_und_Tabelle = sind_zeichen_in_a1es
            Return DafuerVerwendeteSprache_und_Tabelle
        End Function

        ''' <summary>
        ''' Reads the template neutraleVorlage from the html folder byte by byte, with each byte
        ''' turned into a character by Chr. Every 14-character marker such as "#trans_id0012#" is
        ''' replaced with its text from translations html.txt, and the result is written to
        ''' html_template in the same folder. A missing translation file or a missing id shows a
        ''' message and writes nothing.
        ''' </summary>
        Private Sub translate_html_templates(ByVal neutraleVorlage, ByVal html_template)
            Dim translating_html As String
            Dim id As String
            Dim html_template_zu_uebersetzen As String
            Dim pos1 As Double
            Dim pos2 As Double
            Dim pos3 As Double
            Dim start_pos As Integer
            Dim uebersetzung As String
            Dim neue As String
            Dim fs As New System.IO.FileStream(System.Windows.Forms.Application.StartupPath & "\html\" & neutraleVorlage, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim br As New System.IO.BinaryReader(fs)
            Dim laenge As Double
            laenge = br.BaseStream.Length
            For i As Double = 1 To laenge
                html_template_zu_uebersetzen += Chr(br.ReadByte)
            Next
            br.Close()

            If Dir(System.Windows.Forms.Application.StartupPath & "\obralio\translations html.txt") = "" Then
                MsgBox("Die Datei mit den Uebersetzungen fuer DalleLix's HTML-Vorlagen fehlt oder hat den falschen Namen! Richtig wäre " & _
                        System.Windows.Forms.Application.StartupPath & "\obralio\translations html.txt")
                FileClose()
                Exit Sub
            End If

            FileOpen(13, System.Windows.Forms.Application.StartupPath & "\obralio\translations html.txt", OpenMode.Input)

            ' Lines are joined with no separator, and blank lines and lines starting with "//" are
            ' dropped. Each entry is therefore a marker followed directly by its text, running up
            ' to the next marker.
            Do While Not EOF(13) ' loop until end of file.
                neue = LineInput(13) ' read line of data.
                If Trim(neue) = "" Or Mid(Trim(neue), 1, 2) = "//" Then GoTo continue_input 'empty lines and comment lines are useless
                translating_html += neue
continue_input:
            Loop
            FileClose(13)

            ' This end marker gives the last real entry a following "#trans_id00" for pos3, so its
            ' text length can be measured.
            translating_html += "#trans_id0099#   "

            ' Each pass replaces the first marker left in the template, and the loop ends when no
            ' marker remains. Example: translations "#trans_id0012#Hallo#trans_id0013#…" give pos2
            ' = 1 and pos3 = 20, so Mid(…, 15, 5) = "Hallo", and "a#trans_id0012#b" becomes
            ' "aHallob".
            Do
                pos1 = InStr(html_template_zu_uebersetzen, "#trans_id00")
                If pos1 = 0 Then GoTo words_translated
                id = Mid(html_template_zu_uebersetzen, pos1, 14)
                pos2 = InStr(translating_html, id)
                start_pos = pos2
                pos3 = InStr(start_pos + 2, translating_html, "#trans_id00")
                ' pos3 was computed before this check, but it is only used once pos2 is known to
                ' be nonzero.
                If pos2 = 0 Then MsgBox("Uebersetzung fuer " & id & " nicht vorhanden! Fehler in Datei 'translation html.txt'") : FileClose() : Exit Sub
                uebersetzung = Mid(translating_html, pos2 + 14, pos3 - pos2 - 14)
                ' The length Len - 14 reaches at least to the end of the string, and Mid stops at
                ' the end, so the whole tail after the marker is kept.
                neue = Mid(html_template_zu_uebersetzen, 1, pos1 - 1) & uebersetzung & Mid(html_template_zu_uebersetzen, pos1 + 14, Len(html_template_zu_uebersetzen) - 14)
                html_template_zu_uebersetzen = neue
            Loop

words_translated:
            FileOpen(13, System.Windows.Forms.Application.StartupPath & "\html\" & html_template, OpenMode.Output)
            Print(13, html_template_zu_uebersetzen)
            FileClose(13)

            MsgBox("DalleLix's HTML-Vorlage " & html_template & " wurde erfolgreich uebersetzt und in das Verzeichnis \bin\html geschrieben.")

        End Sub


        ''' <summary>
        ''' Loads the whole file in the system's default ANSI encoding, unless a byte order mark
        ''' shows another encoding. This must run before any trans call.
        ''' </summary>
        Private Sub read_translations_prg()
            Dim fs As New System.IO.FileStream(System.Windows.Forms.Application.StartupPath & "\obralio\translations prg.txt", System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim sr As New System.IO.StreamReader(fs, System.Text.Encoding.Default, True)
            translations_prg = sr.ReadToEnd()
            sr.DiscardBufferedData()
            sr.Close()
        End Sub


        ''' <summary>
        ''' Finds the entry written as "0" &amp; id &amp; "#", for example "0182#" for id 182. The
        ''' text starts five characters later, which fits three-digit ids, and ends at the next
        ''' carriage return, or at the next line feed if there is no carriage return, or else at the
        ''' end of the file. Surrounding spaces are trimmed. A missing entry shows a message and
        ''' returns a single space.
        ''' </summary>
        Public Function trans(ByVal id) As String
            Dim positionBeginn0 As Integer
            Dim positionEnde0 As Integer
            Dim antwort As String

            positionBeginn0 = InStr(translations_prg, "0" & id & "#")
            positionEnde0 = InStr(positionBeginn0 + 5, translations_prg, vbCr)
            If positionEnde0 = 0 Then positionEnde0 = InStr(positionBeginn0 + 5, translations_prg, vbLf)
            If positionEnde0 = 0 Then positionEnde0 = Len(translations_prg) + 1

            If positionBeginn0 = 0 Then
                MsgBox("Error in File 'translations prg.txt': Translation 0" & id & " is missing!")
                antwort = " "
            Else
                antwort = Mid(translations_prg, positionBeginn0 + 5, positionEnde0 - positionBeginn0 - 5)
                antwort = Trim(antwort)
            End If
            Return antwort
        End Function


        ''' <summary>
        ''' Sends the clipboard text to steuerzeichenFiltern. A clipboard without text skips the
        ''' call, but the title bar is still updated.
        ''' </summary>
        Private Sub tokeyfield_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tokeyfield.Click
            Dim iData As IDataObject
            iData = Clipboard.GetDataObject
            If iData.GetDataPresent(DataFormats.Text) Then
                steuerzeichenFiltern(iData.GetData(DataFormats.Text))
            End If
            Me.Text = trans(182)
        End Sub


        ''' <summary>
        ''' Builds a short ID from CPU 0 registry values: clock speed, name, vendor and FeatureSet.
        ''' Opening with write access (True) can fail without elevated rights. Each failed read
        ''' resets CPUId to "604", and later successful reads append to that value. The short cut to
        ''' "604" happens only when the final value is exactly "604".
        ''' </summary>
        Public Function prozessorID() As String
            Dim reg As Microsoft.Win32.RegistryKey
            Dim key As Microsoft.Win32.RegistryKey
            Dim Fertig As String
            Dim CPUId As String 'Hier wird die Prozessor-ID gebildet
            Dim zeichen_liste As String = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ_ .,;()<>+-*/x[]{}|=:?!§%&#@~^°'´`0123456789äöüßÄÖÜ¨©®¡$£€¥¢¤¦«»±²³µ¶·¹º¼½¾"
            Dim i As Integer
            reg = Microsoft.Win32.Registry.LocalMachine

            Try
                key = reg.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
                CPUId = key.GetValue("~MHz")
            Catch ex As Exception
                CPUId = "604"
            End Try

            Try
                key = reg.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
                CPUId = CPUId & key.GetValue("ProcessorNameString")
            Catch ex As Exception
                CPUId = "604"
            End Try

            Try
                key = reg.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
                CPUId = CPUId & key.GetValue("VendorIdentifier")
            Catch ex As Exception
                CPUId = "604"
            End Try

            Try
                key = reg.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
                ' Str puts a leading space before non-negative numbers, so that space becomes part
                ' of the hashed text.
                CPUId = CPUId & Str(key.GetValue("FeatureSet"))
            Catch ex As Exception
                CPUId = "604"
            End Try

            If CPUId = "604" Then
                Fertig = "604"
                GoTo avoid_error
            End If
            Dim blah As Integer = 0
            ' The text is hashed in pairs as pos(first) + 128 * pos(second), where pos is the
            ' position in zeichen_liste and 0 for unlisted characters. With an odd length the last
            ' character is skipped. Example: "ab" gives 1 + 2 * 128 = 257.
            For i = 1 To Len(CPUId) - 1 Step 2
                blah = blah + InStr(zeichen_liste, Mid(CPUId, i, 1)) + InStr(zeichen_liste, Mid(CPUId, i + 1, 1)) * 128
            Next

            ' The sum is masked to its low 20 bits, prefixed with five zeros and passed to rigt
            ' with length 4. For example, 257 becomes "00000257".
            Fertig = rigt("00000" & (blah And 1048575), 4)

avoid_error:
            Return Fertig

        End Function

        ''' <summary>
        ''' The key field doubles as a command line. The exact phrase "translate html templates"
        ''' rebuilds the four HTML templates. Text starting with the fixed 32-character prefix is
        ''' replaced with the result of AKgen. Any other text is copied to the clipboard.
        ''' </summary>
        Private Sub keytoclip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keytoclip.Click
            'FUNKTION ZUR UEBERSETZUNG DER HTML-VORLAGEN------------------------------------------------------------------------------------------------------------------
            If Trim(Text1.Text.ToLower) = "translate html templates" Then
                translate_html_templates("hta5_neutral.htb", "hta5.htb")
                translate_html_templates("hta6_neutral.htb", "hta6.htb")
                translate_html_templates("htm5_neutral.htb", "htm5.htb")
                translate_html_templates("htm6_neutral.htb", "htm6.htb")
            ElseIf Mid(Trim(Text1.Text), 1, 32) = "123456789Ac_34X_tey00371NVZ >>>:" Then
                ' AKgen gets the last seven characters and the 20 characters from position 33. The
                ' x padding makes sure those 20 characters always exist, even for short input.
                Text1.Text = AKgen(rigt(Trim(Text1.Text), 7), Mid(Trim(Text1.Text & "xxxxxxxxxxxxxxxxxxxx"), 33, 20))
            Else 'Z U M   K L I P------------------------------------------------------------------------------------------------------------
                ' steuerzeichenFiltern("") runs before the copy, as it does in savekey_Click. The
                ' clipboard is then emptied and set to the key text.
                steuerzeichenFiltern("")
                Clipboard.SetDataObject("")
                Clipboard.SetDataObject(Text1.Text)
                Me.Text = trans(183)
            End If
        End Sub

        Private Sub toinputbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toinputbox.Click
            Dim iData As IDataObject
            iData = Clipboard.GetDataObject
            ' Unlike the key field, the box takes the clipboard text directly, with no call to
            ' steuerzeichenFiltern.
            If iData.GetDataPresent(DataFormats.Text) Then Textzwei.Text = iData.GetData(DataFormats.Text)
            Me.Text = trans(184)
        End Sub

        Private Sub boxtoclip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boxtoclip.Click
            ' The clipboard is emptied first and then set to the box text. Only the title, taken
            ' from trans(185), confirms the copy.
            Clipboard.SetDataObject("")
            Clipboard.SetDataObject(Textzwei.Text)
            Me.Text = trans(185)
        End Sub

        Private Sub clearkey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearkey.Click
            Dim iData As IDataObject
            ' Only the key field is cleared here. The clipboard keeps whatever it held.
            Text1.Text = ""
            Me.Text = trans(186)
            iData = Clipboard.GetDataObject
        End Sub

        Private Sub clearbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearbox.Click
            ' Clearing the box leaves the key field and the clipboard untouched. The new title
            ' comes from trans(187).
            Textzwei.Text = ""
            Me.Text = trans(187)
        End Sub


        ''' <summary>
        ''' m.txt works as an open-manual marker. If it already reads "active", nothing happens.
        ''' Otherwise "active" is written before the manual window opens, so later clicks skip.
        ''' </summary>
        Private Sub readme_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles readme.Click
            Dim buffermmm As String
            Dim Form2display As Form2

            If Dir(System.Windows.Forms.Application.StartupPath & "\m.txt") = "" Then
            Else
                FileOpen(14, System.Windows.Forms.Application.StartupPath & "\m.txt", OpenMode.Input)
                buffermmm = LineInput(14)
                FileClose(14)
                If Trim(buffermmm) = "active" Then GoTo zulaut_vorhanden
            End If
            FileOpen(14, System.Windows.Forms.Application.StartupPath & "\m.txt", OpenMode.Output)
            Print(14, "active")
            FileClose(14)

            Form2display = New Form2
            Form2display.Show()
            Form2display.Scale(1)
            Form2display.SetAutoScrollMargin(0, 0)
            Form2display.Text1.ResetText()
            Form2display.BringToFront()


            ' File number 6 is closed first so the FileOpen below does not fail if that number was
            ' left open.
            FileClose(6)
            FileOpen(6, System.Windows.Forms.Application.StartupPath & "\obralio\translations manual.txt", OpenMode.Input)
            ' The ger and usa controls stay visible only when Sprache contains "us" or "en".
            If InStr(Sprache.ToLower, "us") = 0 And InStr(Sprache.ToLower, "en") = 0 Then
                Form2display.ger.Visible = False
                Form2display.usa.Visible = False
            End If

            ' The manual's first line becomes the window title. It is also repeated after four
            ' blank lines at the top of the text. Blank lines in the file are kept as empty lines.
            Form2display.Text = LineInput(6)
            Dim Antwort As String
            Antwort = vbCrLf & vbCrLf & vbCrLf & vbCrLf & Form2display.Text & vbCr & vbLf
            Do While Not EOF(6)

                buffermmm = LineInput(6)

                If Trim(buffermmm) = "" Then
                    Antwort = Antwort & vbCr & vbLf
                Else
                    Antwort = Antwort & buffermmm & vbCr & vbLf
                End If
            Loop
            FileClose(6)
            Form2display.Text1.Text = Antwort
zulaut_vorhanden:
        End Sub

        Private Sub loadkey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loadkey.Click
            ' Load hands mode 1 to keygen.
            keygen(1)
        End Sub

        ''' <summary>
        ''' Save runs steuerzeichenFiltern("") before handing mode 2 to keygen.
        ''' </summary>
        Private Sub savekey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles savekey.Click
            steuerzeichenFiltern("")
            keygen(2)
        End Sub

        ''' <summary>
        ''' keygen(1024) runs first, and rndToDisc is called only after keygen returns.
        ''' </summary>
        Private Sub generateRND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles generateRND.Click
            keygen(1024)
            rndToDisc()

        End Sub


        Private Sub shredder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shredder.Click
            ' The shredder button passes control straight to reisswolf.
            reisswolf()
        End Sub

    End Class
End Namespace
