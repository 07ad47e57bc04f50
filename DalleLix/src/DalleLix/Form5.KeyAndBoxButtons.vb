' Form5 code for processor fingerprinting, clipboard and text-box buttons, a one-time manual
' viewer, key buttons and the shredder entry point. prozessorID joins CPU data from environment
' variables and the registry, folds it into a seven-character number and caches it in pid.txt
' beside the executable. The button handlers move text between Text1, Textzwei and the clipboard,
' or pass fixed modes to keygen. Each handler reports its outcome through Me.Text using a trans
' entry. reisswolfNEU checks the license, then shreds either a special folder or the directory of
' a chosen file through the AxFTEN31 control.
Imports Microsoft.Win32
Namespace DalleLix
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    Public Function prozessorID() As String
        Dim doIt As Boolean = True
        Dim DARTH As Integer = FreeFile()
        Dim vaders As String
        Dim buchs As String
        Dim centa As Microsoft.Win32.RegistryKey
        Dim regis As Microsoft.Win32.RegistryKey
        ' A cached ID is used only when writeAccess returns False and pid.txt holds something
        ' whose Val is not -1; otherwise the ID is computed again.
        If writeAccess(Application.StartupPath, False, True) = False AndAlso _
        Val(DateiRead2(Application.StartupPath & "\pid.txt")) <> -1 Then
            prozessorID = Trim(DateiRead2(Application.StartupPath & "\pid.txt"))
            Exit Function
        End If
        ' Alphabet for the checksum: each character counts by its 1-based position, and characters
        ' not in it count as zero.
        vaders = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ_ .,;()<>+-*/x[]{}|=:?!§%&#@~^°'´`0123456789äöüßÄÖÜ¨©®¡$£€¥¢¤¦«»±²³µ¶·¹º¼½¾"
        centa = Microsoft.Win32.Registry.LocalMachine
        buchs = "604"
        ' Each source has its own Try, so a missing variable or registry value is skipped and the
        ' rest are still appended.
        Try
            buchs = buchs & Environ("processor_architecture") & Environ("number_of_processors") _
                    & Environ("processor_identifier") & Environ("processor_level") _
                    & Environ("processor_revision")
        Catch ex As Exception
        End Try
        Try
            ' Opens the subkey with write access requested; if that fails, regis stays Nothing or
            ' stale and the Catch discards the error.
            regis = centa.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            buchs = buchs + regis.GetValue("~MHz")
        Catch ex As Exception
        End Try
        Try
            regis = centa.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            buchs = buchs + regis.GetValue("ProcessorNameString")
        Catch ex As Exception
        End Try
        Try
            regis = centa.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            buchs = buchs + regis.GetValue("VendorIdentifier")
        Catch ex As Exception
        End Try
        Try
            regis = centa.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            ' Str puts a leading space before a non-negative number, so that space becomes part of
            ' the fingerprint.
            buchs = buchs + Str(regis.GetValue("FeatureSet"))
        Catch ex As Exception
        End Try
        ' When nothing was appended, the raw seed "604" is returned and nothing is written to
        ' pid.txt.
        If buchs = "604" Then GoTo letmego
        Dim summe As Integer = 0
        ' Characters are read in pairs: the first adds its position and the second adds its
        ' position times 128. For example, positions 3 and 5 add 3 + 5*128 = 643. With an odd
        ' length the last character is skipped.
        For i = 1 To Len(buchs) - 1 Step 2
            summe = summe + InStr(vaders, Mid(buchs, i, 1)) + InStr(vaders, Mid(buchs, i + 1, 1)) * 128
        Next i
        ' And 1048575 keeps only the low 20 bits of the sum, and the value is zero-padded before
        ' rigt is applied with width 7.
        prozessorID = rigt("000000000" & (summe And 1048575), 7)
        If writeAccess(Application.StartupPath, False, True) = doIt Then
            ' FileClose() with no argument closes every open file, not only DARTH.
            FileOpen(DARTH, Application.StartupPath & "\pid.txt", OpenMode.Output)
            Print(DARTH, rigt("000000000" & (summe And 1048575), 7))
            FileClose()
        End If
        Exit Function
letmego:
        prozessorID = buchs
    End Function

    Private Sub keytoclip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles keytoclip.Click
        steuerzeichenFiltern("")
        ' The clipboard is emptied before Text1 is copied; the True argument keeps the data after
        ' the application exits.
        Clipboard.SetDataObject("", True)
        Clipboard.SetDataObject(Text1.Text, True)
        Me.Text = trans(183)
    End Sub

    Private Sub toinputbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toinputbox.Click
        Dim iData As IDataObject = Clipboard.GetDataObject()
        ' Only plain-text clipboard content reaches Textzwei; the title is updated even when
        ' nothing was pasted.
        If iData IsNot Nothing AndAlso iData.GetDataPresent(DataFormats.Text) Then
            Textzwei.Text = CType(iData.GetData(DataFormats.Text, True), String)
        End If
        Me.Text = trans(184)
    End Sub

    Private Sub boxtoclip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boxtoclip.Click
        Clipboard.SetDataObject("", True)
        Clipboard.SetDataObject(Textzwei.Text, True)
        Me.Text = trans(185)
    End Sub

    Private Sub clearkey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearkey.Click
        Text1.Text = ""
        Me.Text = trans(186)
    End Sub

    Private Sub clearbox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clearbox.Click
        Textzwei.Text = ""
        Me.Text = trans(187)
    End Sub

    Private Sub readme_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles readme.Click
        Dim dummy As String
        Dim translator As Form2
        Dim backup As String
        ' m.txt acts as a flag. If it is missing or does not read "active", the manual opens and
        ' the flag is set. Because this handler never clears the flag, later clicks do nothing.
        If Dir(Application_UserAppDataPath() & "\m.txt") = "" Then GoTo otherBla
        FileOpen(14, Application_UserAppDataPath() & "\m.txt", OpenMode.Input)
        dummy = LineInput(14)
        FileClose(14)
        If Trim(dummy) = "active" Then GoTo makeACopy
otherBla:
        FileOpen(14, Application_UserAppDataPath() & "\m.txt", OpenMode.Output)
        Print(14, "active")
        FileClose(14)
        translator = New Form2
        translator.Show()
        translator.Scale(1)
        translator.SetAutoScrollMargin(0, 0)
        translator.Text1.ResetText()
        translator.BringToFront()
        ' Channel 6 is closed first so FileOpen cannot fail on a channel that is still open.
        FileClose(6)
        FileOpen(6, Application.StartupPath & "\obralio\translations manual.txt", OpenMode.Input)
        ' The ger and usa controls stay visible only when Sprache contains "us" or "en", ignoring
        ' case.
        If (InStr(Sprache.ToLower, "us") = 0) And (InStr(Sprache.ToLower, "en") = 0) Then
            translator.ger.Visible = False
            translator.usa.Visible = False
        End If
        translator.Text = LineInput(6)
        ' The manual's first line becomes the window title and is repeated after four blank lines;
        ' lines with only whitespace become empty lines.
        backup = vbCrLf & vbCrLf & vbCrLf & vbCrLf & translator.Text & Chr(13) & Chr(10)
        Do Until EOF(6)
            dummy = LineInput(6)
            If Trim(dummy) = "" Then
                backup = backup & Chr(13) & Chr(10)
            Else
                backup = backup & dummy & Chr(13) & Chr(10)
            End If
        Loop
        FileClose(6)
        translator.Text1.Text = backup
makeACopy:
    End Sub

    Private Sub loadkey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles loadkey.Click
        DidUknow()
        keygen(1)
    End Sub

    Private Sub savekey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles savekey.Click
        steuerzeichenFiltern("")
        keygen(2)
    End Sub
    Private Sub generateRND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles generateRND.Click
        keygen(1024 * 1)
        rndToDisc()
    End Sub
    Private Sub reisswolfNEU()
        Dim SAS As Microsoft.VisualBasic.MsgBoxResult
        Dim dateiDaten As String
        Dim verzeichnis As String
        ' Any runtime error, such as a path with no backslash making Mid fail, jumps to the final
        ' FileClose.
        On Error GoTo shredderEnde
        clearDir()
        If checkLicense() = 0 Then
            Me.Text = trans(155)
            Beep()
            GoTo glasklar
        End If
        If DalleLixWriter = "schicht" Then
            Me.Text = trans(259)
            Beep()
            MsgBox("Please purchase a DalleLix license to be eligible to make use of the Shredder.", MsgBoxStyle.Information, "DalleLix's Shredder")
            showShop()
            GoTo glasklar
        End If
        SAS = Me.askFolder(trans(261) & Chr(13) & Chr(10) & Chr(13) & _
                      Chr(10) & trans(262), trans(260))
        ' Yes shreds the special folder, Cancel ends, and any other answer continues to the file
        ' browser.
        If SAS = vbYes Then GoTo derSpecialFolder
        If SAS = vbCancel Then GoTo shredderEnde
        dateiDaten = brows(trans(188), 1, ".*", "t.txt")
        ' An anzahl of zero means no file was selected.
        If anzahl = 0 Then
            Me.Text = trans(105)
            Beep()
            GoTo glasklar
        End If
        clearDir()
        If Dir(dateiDaten) <> "" Then dateiAttributeNormal(dateiDaten)
        Reset()
        FileClose()
        ' The directory is everything before the last backslash of the chosen path.
        verzeichnis = Mid(dateiDaten, 1, InStrRev(dateiDaten, "\") - 1)
        ' Paths passed to the control end with two null characters.
        AxFTEN31.quellPfad = verzeichnis & "\dummy" & _
                Chr(0) & Chr(0)
        AxFTEN31.zielPfad = verzeichnis & Chr(0) & Chr(0)
        AxFTEN31.random1 = 0
        AxFTEN31.appPfad = Application.UserAppDataPath & Chr(0) & Chr(0)
        AxFTEN31.shredd()
        ' The success message appears only when the control reports 0 and cmdEDS is 0.
        If AxFTEN31.retVal = 0 And cmdEDS = 0 Then
            MsgBox(trans(263), MsgBoxStyle.Information + _
                    MsgBoxStyle.ApplicationModal, "DalleLix")
        End If
        ' The three files in UserAppDataPath are deleted after every file-mode run, whatever
        ' retVal was.
        killer(Application.UserAppDataPath & "\SF-v618-p_a_s_s_p_h_r_a_s_e.txt")
        killer(Application.UserAppDataPath & "\SF-v618-f_o_l_d_e_r.txt")
        killer(Application.UserAppDataPath & "\SF-v618-f_i_l_e.txt")
        clearDir()
        GoTo glasklar
derSpecialFolder:
        shreddFolder()
glasklar:
shredderEnde:
        FileClose()
    End Sub

    Private Sub shredder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shredder.Click
        reisswolfNEU()
    End Sub

    Private Sub saveafterdecoding_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveafterdecoding.CheckedChanged
        Dim doIt As Boolean = True
        checkers()
        If saveafterdecoding.Checked = doIt Then
            Me.Text = trans(194)
        End If
        ' Two separate tests cover both checkbox states, so the title always follows the current
        ' value after checkers runs.
        If saveafterdecoding.Checked = False Then
            Me.Text = trans(195)
        End If
    End Sub
End Class
End Namespace
