' Shows an open or save file dialog and returns the chosen path, or returns the preset cmdSRC or
' cmdDEST path without any dialog when the cmdEDS and aktion pair selects one. aktion 1 or 3 runs
' the open dialog and aktion 2 or 4 runs the save dialog. In both, the dirdatei key and the
' extension pick the filter list and the starting folder. A pick with an unexpected extension
' reopens the dialog with a trans(110) prefix on the title. The count field anzahl is shared with
' other code, and the accepted path is handed to StorePath under the same key.
Option Strict Off
Option Explicit On

Namespace DalleLix
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Arguments are late-bound Objects, so headline, endung and dirdatei must be strings; returns
    ''' "" when the dialog is cancelled or no path is accepted.
    ''' </summary>
    Function brows(ByVal headline, ByVal aktion, ByVal endung, ByVal dirdatei) As String


        Dim pfadname As String
        Dim amie As String = Trim("")
        Dim se As System.Windows.Forms.DialogResult


        Dim OpenFileDialog1 As OpenFileDialog = New OpenFileDialog()
        Dim extension As String
        Dim ext_ As Integer
        Dim SaveFileDialog1 As SaveFileDialog = New SaveFileDialog()

        Dim valueid As String = ""

        ' anzahl counts the chosen files; it stays 0 unless a shortcut branch or the listing block
        ' below sets it.
        anzahl = 0


        ' Lower-casing here lets the later literal tests such as "h.txt" or ".zip" match whatever
        ' case the caller passed.
        endung = Trim(endung.tolower)
        dirdatei = Trim(dirdatei.tolower)

        ' These preset branches skip both dialogs and StorePath; only the first one leaves anzahl
        ' at 0.
        If cmdEDS = 1 And aktion = 1 Then
            f_i_l_eF_o_l_d_e_rGen(cmdSRC)

            pfadname = cmdSRC
            GoTo ausgang
        ElseIf cmdEDS = 2 And aktion = 3 Then
            pfadname = cmdSRC
            anzahl = 1
            GoTo ausgang
        ElseIf cmdEDS = 20 And aktion = 3 Then
            pfadname = cmdSRC
            anzahl = 1
            GoTo ausgang
        ElseIf cmdEDS = 3 And aktion = 1 Then
            f_i_l_eF_o_l_d_e_rGen(cmdSRC)
            pfadname = cmdSRC
            anzahl = 1
            GoTo ausgang
        ElseIf cmdEDS = 1 And aktion = 2 Then
            pfadname = cmdDEST
            anzahl = 1
            GoTo ausgang
        ElseIf cmdEDS = 2 And (aktion = 2 Or aktion = 4) Then
            pfadname = cmdDEST
            anzahl = 1
            GoTo ausgang
        End If


        ' aktion 1 and 3 fall through to the open dialog; any other value jumps to the save
        ' section.
        If aktion <> 1 And aktion <> 3 Then GoTo Speichern


Neu:
        With OpenFileDialog1
            .Reset()
            ' A blank FileName clears any earlier name in the dialog; defaultt replaces it when it
            ' is set.
            .FileName = " "
            .Title = valueid + headline
            .AddExtension = True
            .ValidateNames = True
            .ShowHelp = False
            If Trim(defaultt) <> "" Then
                .FileName = defaultt
            End If

            .Multiselect = False
            .CheckPathExists = True
            .CheckFileExists = True
            .FilterIndex = 1
            .DefaultExt = endung
            .Filter = ("(*" + endung + ")|*" + endung)

            If endung <> "" Then
                If InStr(endung, ".") > 0 Then
                    ' DefaultExt takes the text after the first dot, so ".txt" gives Mid(".txt",
                    ' 2, 3) = "txt".
                    .DefaultExt = Mid(endung, InStr(endung, ".") + 1, Len(endung) - InStr(endung, "."))

                End If

            End If


            ' Each matching block replaces the single-extension filter built above; when none
            ' matches, that filter stays.
            If Trim(dirdatei) = "h.txt" And aktion = 3 And Trim(endung) = ".zip" Then
                .Filter = trans(229) + " (*.zip *.hta *.html *.shy)|*.zip;*.html;*.shy;*.htm;*.hta|" + trans(230) + " (*.zip)|*.zip|" + trans(230) + " (*.hta)|*.hta|" + trans(202) + " (*.html)|*.html;*htm|" + trans(112) + " (*.shy)|*.shy"
            End If
            If Trim(dirdatei) = "t.txt" And aktion = 1 And Trim(endung) = ".*" Then
                .Filter = trans(423) + " (*.*)|*.*"
                .Multiselect = True
            End If
            If Trim(dirdatei) = "t.txt" And aktion = 1 And Trim(endung) = ".txt" Then
                .Filter = trans(227) + " (*.txt)|*.txt"
            End If

            If Trim(dirdatei) = "k.txt" And aktion = 1 Then
                .Filter = trans(423) + "  (*.*)|*.*"
            End If

            ' SetPath turns the dirdatei key into the dialog's starting folder.
            .InitialDirectory = SetPath(dirdatei)


            se = .ShowDialog
            Me.Refresh()
            If se = DialogResult.Cancel Or se = DialogResult.Abort Then
                pfadname = ""
                GoTo ausgang
            End If

            valueid = trans(110) + " "
            ' For "C:\a\b.TXT" the last dot sits at position 9, so extension becomes ".txt". A
            ' name with no dot, or with a dot only in first place, skips the extension checks.
            ext_ = InStrRev(Trim(.FileName), ".")
            If Trim(.FileName) = "" Or ext_ < 2 Then
                GoTo antrag
            End If
            extension = Mid(Trim(.FileName), ext_, Len(Trim(.FileName)) - ext_ + 1).toLower

            ' A rejected extension jumps back to Neu and reopens the dialog, now titled with the
            ' trans(110) prefix set above.
            If dirdatei.tolower = "h.txt" And aktion = 3 And Trim(endung).ToLower = ".hta" Then
                If extension.ToLower <> ".hta" And extension.ToLower <> ".html" And extension.ToLower <> ".shy" And extension.ToLower <> ".htm" And extension.ToLower <> ".zip" Then
                    GoTo Neu
                End If
            End If
            If dirdatei.tolower = "t.txt" And aktion = 1 And Trim(endung).ToLower = ".txt" Then
                If extension.ToLower <> ".txt" And extension.ToLower <> ".text" Then
                    GoTo Neu
                End If
            End If

            ' The prefix is cleared once the pick is accepted.
            valueid = ""
        End With

antrag:

        ' Only these two headlines write the listing files.
        If headline = trans(199) Or headline = trans(188) Then


            Dim file As Integer
            file = FreeFile() ' Get unused file number.
            FileOpen(file, Application.UserAppDataPath + "\" + "SF-v618" + "-f_i_l_e.txt", OpenMode.Output) ' Open file.

            ' Each selected file adds five lines to the listing: name, creation time, last access
            ' time, last write time and attributes.
            For anzahl = 1 To OpenFileDialog1.FileNames.Length

                pfadname = Replace(OpenFileDialog1.FileNames.GetValue(CInt(anzahl - 1)), "/", "\")
                ' Mid starts at the last backslash, so "C:\a\b.txt" is written as "\b.txt". Print
                ' adds no line break, so each line ends with an explicit null character and CRLF.
                Print(file, Mid(pfadname, InStrRev(pfadname, "\"), Len(pfadname) - InStrRev(pfadname, "\") + 1) + vbNullChar + vbCr + vbLf)
                Print(file, System.IO.File.GetCreationTime(pfadname).ToString + vbNullChar + vbCr + vbLf)
                Print(file, System.IO.File.GetLastAccessTime(pfadname).ToString + vbNullChar + vbCr + vbLf)
                Print(file, System.IO.File.GetLastWriteTime(pfadname).ToString + vbNullChar + vbCr + vbLf)
                Print(file, System.IO.File.GetAttributes(pfadname).ToString + vbNullChar + vbCr + vbLf)


            Next anzahl
            ' The marker line ends the list of files.
            Print(file, "eNd*oF*fIlE" + vbNullChar + vbCr + vbLf)

            FileClose(file)


            file = FreeFile() ' Get unused file number.
            FileOpen(file, Application.UserAppDataPath + "\" + "SF-v618" + "-f_o_l_d_e_r.txt", OpenMode.Output) ' Open file.
            Print(file, "SF-v618" + vbNullChar + vbCr + vbLf)
            Print(file, "eNd*oF*fIlE" + vbNullChar + vbCr + vbLf)
            FileClose(file)

            amie = Mid(pfadname, 1, InStrRev(pfadname, "\") - 1)
            ' After the loop anzahl is one past the count, so it is set back to the real number of
            ' selected files.
            binAnzahl = UBound(OpenFileDialog1.FileNames) + 1

            anzahl = binAnzahl


        End If
        ' The returned path is the dialog's main FileName with slashes turned into backslashes.
        amie = Replace(OpenFileDialog1.FileName, "/", "\")


Speichern:
        ' When an open dialog ran, aktion is 1 or 3, so this block is skipped and control goes on
        ' to endzeit.
        If aktion = 2 Or aktion = 4 Then
            ' reserve für neue dateinamen-eingabe
Neu2:
            With SaveFileDialog1
                .Reset()
                .FileName = " "
                .AddExtension = True
                .ShowHelp = False
                .CheckPathExists = False
                .CheckFileExists = False
                .ValidateNames = True
                .CheckFileExists = False
                .FilterIndex = 1
                .DefaultExt = endung
                If Trim(defaultt) <> "" Then
                    .FileName = defaultt
                End If
                .DefaultExt = endung

                .Filter = ("(*" + endung + ")|*" + endung)

                .Title = valueid + headline


                ' Later matching blocks overwrite the filter set earlier. For h.txt with ".shy",
                ' the ".shy"-only filter replaces the four-type list.
                If dirdatei = "h.txt" And aktion = 4 Then
                    .Filter = ("(*" + endung + ")|*" + endung)
                    If endung = ".html" Then .FilterIndex = 1
                End If


                If dirdatei = "t.txt" And aktion = 2 And endung = ".txt" Then
                    .Filter = trans(227) + " (*.txt)|*.txt"
                    If endung = ".html" Then .FilterIndex = 1
                End If
                If dirdatei = "t.txt" And aktion = 2 And endung = ".html" Then
                    .Filter = "HTML (*.html)|*.html|HTM (*.htm)|*.htm|SHTML (*.shtml)|*.shtml"
                    If endung = ".html" Then .FilterIndex = 1
                End If

                If dirdatei = "h.txt" And aktion = 2 Then
                    .Filter = trans(111) + " (*.zip)|*.zip|" + trans(230) + " (*.hta)|*.hta|" + trans(202) + " (*.html)|*.html|" + trans(112) + " (*.shy)|*.shy"
                    .FilterIndex = 1

                End If

                If dirdatei = "h.txt" And aktion = 2 And endung = ".shy" Then
                    .Filter = trans(112) + " (*.shy)|*.shy"
                    .FilterIndex = 1
                End If
                If dirdatei = "k.txt" And aktion = 2 Then
                    .Filter = trans(423) + " (*.*)|*.*|GIF (.gif)|*.gif|JPEG (*.jpg)|*.jpg|Bitmap (*.bmp)|*.bmp|Word (*.doc)|*.doc|Excel (*.xls)|*.xls|MP3 (*.mp3)|*.mp3|AVI (*.avi)|*.avi|MOV (*.mov)|*.mov|WAV (*.wav)|*.wav|XML (*.xml)|*.xml"
                    .FilterIndex = 1
                End If


                .InitialDirectory = SetPath(dirdatei)


                se = .ShowDialog
                Me.Refresh()

                If se = DialogResult.Cancel Or se = DialogResult.Abort Then
                    pfadname = ""
                    GoTo ausgang
                End If

                ' From here on, any retry of the save dialog shows the trans(110) prefix in its
                ' title.
                valueid = trans(110) + " "
                ext_ = InStrRev(Trim(SaveFileDialog1.FileName), ".")
                If Trim(SaveFileDialog1.FileName) = "" Or ext_ < 2 Then
                    GoTo Zugriff
                End If
                extension = Mid(Trim(SaveFileDialog1.FileName), ext_, Len(Trim(SaveFileDialog1.FileName)) - ext_ + 1).ToLower


                ' With a ".txt" or ".text" request, both ".txt" and ".html" names are accepted.
                If dirdatei.toLower = "t.txt" And aktion = 2 And (Trim(endung).ToLower = ".txt" Or Trim(endung).ToLower = ".text") Then
                    If extension.ToLower <> ".txt" And extension.ToLower <> ".html" Then
                        GoTo Neu2
                    End If
                End If

                If dirdatei.toLower = "t.txt" And aktion = 2 And Trim(endung).ToLower = ".html" Then
                    If extension.ToLower <> ".html" And extension.ToLower <> ".htm" And extension.ToLower <> ".shtml" Then
                        GoTo Neu2
                    End If

                End If

                ' h.txt saves need one of the five listed types; a ".shy" request then also
                ' requires ".shy" itself.
                If dirdatei.toLower = "h.txt" And aktion = 2 Then
                    If extension.ToLower <> ".hta" And extension.ToLower <> ".html" And extension <> ".shy" And extension <> ".htm" And extension <> ".zip" Then
                        GoTo Neu2
                    End If
                End If

                If dirdatei.toLower = "h.txt" And aktion = 2 And Trim(endung).ToLower = ".shy" Then
                    If extension.ToLower <> ".shy" Then
                        GoTo Neu2
                    End If
                End If


                valueid = ""
            End With
Zugriff:
            amie = Replace(SaveFileDialog1.FileName, "/", "\")


            ' If writeAccess fails for the chosen path, the save dialog is shown again until it
            ' succeeds or the user cancels.
            If writeAccess(amie, True, False) Then GoTo endzeit

            GoTo Neu2
        End If

endzeit:
        ' se is only OK after an accepted dialog. An aktion such as 5 runs neither dialog, se
        ' keeps its default None, and the result is "".
        If se <> DialogResult.OK Then amie = Trim("")
        If Trim(amie) <> "" Then

            StorePath(dirdatei, amie)

        End If

        pfadname = amie
ausgang:

        ' Both dialogs are created on every call, so both are disposed on every exit path, the
        ' shortcut branches included.
        SaveFileDialog1.Dispose()
        OpenFileDialog1.Dispose()

        brows = pfadname
    End Function
End Class
End Namespace
