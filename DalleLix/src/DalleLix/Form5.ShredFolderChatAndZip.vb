' Shreds a user-chosen folder through the AxFTEN31 control, opens a chat window keyed from Text1,
' and packs or unpacks an .hta file in a zip through the Chilkat zip component. shreddFolder asks
' for a folder until one has a writable parent or the user cancels, passes that parent to the
' control, then deletes three working text files. zip copies the .hta named like the target zip to
' a fixed entry name, archives it with an instructions text, and deletes both .hta copies. unzip
' accepts only archives holding both fixed names with relative entry paths, and extracts them
' under the app data folder. clearDir runs before and after shredding.
Imports System
Imports System.Drawing.Color
Imports System.Windows.Forms.Form

Imports System.Collections.CollectionBase
Namespace DalleLix
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

#Region " shredder "
    Private Sub shreddFolder()
        ' Makes the app data path the current directory and closes every file opened with FileOpen
        ' before shredding starts.
        clearDir()

        Dim ordner As String
        Dim myDir As String
        Dim ffOrdner As Int32
        ' The loop ends only through Exit While, on cancel or after one attempt, while Continue
        ' While asks for another folder when the parent is not writable.
        While 1 > 0


        ordner = Trim(getFolder(trans(264)))

        If ordner = "" Then
            Beep()
            Me.Text = trans(103) 'cancelled!
            Exit While
        End If

        ' The parent is everything before the last backslash, so "C:\data\docs" gives "C:\data".
        myDir = Mid$(ordner, 1, InStrRev(ordner, "\") - 1)

        If writeAccess(myDir, False, False) = False Then
            Continue While
        End If

        ' Any non-zero result skips the control call entirely, and only zero leads to shredding.
        ffOrdner = wFolderFileEnc(ordner)

        If ffOrdner <> 0 Then

        Else
            ' Source and target are both the parent directory, not the chosen folder, and each
            ' path ends in two null characters.
            AxFTEN31.quellPfad = myDir & Chr(0) & Chr(0)
            AxFTEN31.zielPfad = myDir & Chr(0) & Chr(0)
            AxFTEN31.random1 = 0
            AxFTEN31.appPfad = Application.UserAppDataPath & Chr(0) & Chr(0)
            AxFTEN31.shredd()
            ' The information box appears only when retVal and cmdEDS are both 0.
            If AxFTEN31.retVal = 0 And cmdEDS = 0 Then MsgBox(trans(263), vbInformation, "DalleLix")
        End If

        ' These working files are deleted whether or not the control ran.
        killer(Application.UserAppDataPath & "\SF-v618-p_a_s_s_p_h_r_a_s_e.txt")
        killer(Application.UserAppDataPath & "\SF-v618-f_o_l_d_e_r.txt")
        killer(Application.UserAppDataPath & "\SF-v618-f_i_l_e.txt")
        Exit While
        End While
        clearDir()
    End Sub

    Public Sub clearDir()
        ChDir(Application_UserAppDataPath())

        FileClose()
        Reset()

    End Sub

#End Region

#Region " cpub "
    Private Sub Textzwei_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Textzwei.TextChanged


        ' The counter only grows, so the label hides on exactly the second text change and stays
        ' hidden.
        loadOrTypeIn = loadOrTypeIn + 1

        If loadOrTypeIn = 2 Then
            Label3.Visible = False
        End If

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        Textzwei.Focus()
    End Sub

    Private Sub secure_chat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles secure_chat.Click

        If DalleLixWriter = "schicht" Then
            Me.Text = "DalleLix is not activated."
            Beep()
            MsgBox("Please purchase a DalleLix license to be eligible to make use of the Secure Private Chat.", MsgBoxStyle.Information, "Secure Private Chat")
            showShop()
            Exit Sub
        End If


        ' The key must be at least 64 characters after trimming; a shorter key opens no chat
        ' window.
        If Len(Trim(Text1.Text)) < 64 Then
            MsgBox("At first, please enter the key you and your communication partner(s) have agreed upon (min. 64 characters/384bit.)", MsgBoxStyle.Critical, "Secure Private Chat")
        Else

            Dim myChat As New s_chat
            myChat.key = Text1.Text
            myChat.Show()
            myChat.BringToFront()

            ' The window is already shown when the seeds, fonts and colours are copied into it.
            myChat.rr = rr
            myChat.seed1 = seed1
            myChat.seed2 = seed2
            myChat.seed3 = rr
            myChat.innBox.Font = Textzwei.Font
            myChat.outBox.Font = Textzwei.Font
            myChat.innBox.ForeColor = Textzwei.ForeColor
            myChat.outBox.ForeColor = Textzwei.ForeColor
        End If


    End Sub

#End Region

#Region " frei unter befindliche code-abschnitte "


    ''' <summary>
    ''' Output mode replaces any existing file, and the content is written trimmed through file
    ''' number 9.
    ''' </summary>
    Private Sub temp(ByVal filePath As String, ByVal content As String)
        FileOpen(9, filePath, OpenMode.Output)
        Print(9, Trim(content))
        FileClose(9)
    End Sub


    Private Sub zip(ByVal targetZipFullPath As String)

        Dim pfad As String
        Dim datei As String
        Dim trennsi As Integer
        Dim unveriHta As String
        Dim ordner As String

        Dim zip1 As New ChilkatZip2Lib.ChilkatZip2
        ' For "C:\out\a.zip" this gives unveriHta "C:\out\a.hta", datei "a.hta" and ordner
        ' "C:\out\", which keeps its trailing backslash. Replace changes every ".zip" in the path,
        ' not just the extension.
        unveriHta = targetZipFullPath.Replace(".zip", ".hta").Replace(".ZIP", ".hta")
        pfad = unveriHta
        trennsi = InStrRev(unveriHta, "\")
        datei = Mid$(unveriHta, trennsi + 1)
        ordner = Mid$(unveriHta, 1, trennsi)

        zip1.UnlockComponent("YOUR_CHILKAT_UNLOCK_CODE")


        ' The copy takes the fixed name with a leading space that unzip later searches for, so
        ' both methods must use the same string.
        FileCopy(unveriHta, ordner & " CLICK HERE TO DECODE! .hta")
        unveriHta = ordner & " CLICK HERE TO DECODE! .hta"

        zip1.ExeNoInterface = 1
        zip1.AutoTemp = 1
        zip1.NewZip(targetZipFullPath)
        zip1.AppendOneFileOrDir(unveriHta, 0)
        zip1.AppendOneFileOrDir(Application.StartupPath & "\Obralio\How to open blocked DalleLix.txt", 0)

        Dim rc As Integer
        rc = zip1.WriteZip()
        ' A failed write only shows a message, and the deletions below still run.
        If (rc = 0) Then
            MsgBox("Internal zip error: " & zip1.LastErrorText)
        End If

        ' Both the copy and the original .hta are deleted, so afterwards only the zip holds the
        ' content.
        If Dir(ordner & " CLICK HERE TO DECODE! .hta") <> "" Then Kill(ordner & " CLICK HERE TO DECODE! .hta")

        If Dir(pfad) <> "" Then
            Kill(pfad)
        End If

    End Sub


    Public Function unzip(ByVal sourceZipFullPath As String) As String

        Dim trennsi As Integer
        Dim quellverz As String
        Dim histor As Int32
        Dim unveriHta As String
        Dim success As Boolean


        Dim zip1 As New ChilkatZip2Lib.ChilkatZip2
        unveriHta = sourceZipFullPath.Replace(".zip", ".hta").Replace(".ZIP", ".hta")
        trennsi = InStrRev(sourceZipFullPath, "\")
        quellverz = Mid$(sourceZipFullPath, 1, trennsi - 1)

        success = CBool(zip1.UnlockComponent("YOUR_CHILKAT_UNLOCK_CODE"))
        If Not success Then
            MsgBox(zip1.LastErrorText)

            Exit Function
        End If


        histor = zip1.OpenZip(sourceZipFullPath)
        Dim entry As ChilkatZip2Lib.ChilkatZipEntry2
        ' Both fixed entry names must be present, and a missing one returns an empty string with
        ' the same message.
        entry = zip1.FirstMatchingEntry(" CLICK HERE TO DECODE! .hta")
        If entry Is Nothing Then
            MsgBox("This ZIP archive doesn't carry any files secured by DalleLix; it probably wasn't generated by DalleLix either!", MsgBoxStyle.Exclamation, "DalleLix  -  Source error")
            Return ""
        End If

        entry = zip1.FirstMatchingEntry("How to open blocked DalleLix.txt")
        If entry Is Nothing Then
            MsgBox("This ZIP archive doesn't carry any files secured by DalleLix; it probably wasn't generated by DalleLix either!", MsgBoxStyle.Exclamation, "DalleLix  -  Source error")
            Return ""
        End If

        Dim idx As Integer
        ' Every entry is checked before anything is extracted, so one absolute or ".." name
        ' rejects the whole archive.
        For idx = 0 To zip1.NumEntries - 1
            entry = zip1.GetEntryByIndex(idx)
            If Not entry Is Nothing AndAlso Not isRelativeEntryName(entry.FileName) Then
                MsgBox("This ZIP archive doesn't carry any files secured by DalleLix; it probably wasn't generated by DalleLix either!", MsgBoxStyle.Exclamation, "DalleLix  -  Source error")
                Return ""
            End If
        Next


        Dim rc As Integer
        ' A return of -1 only shows a message, and the code goes on to clean up and return the
        ' path.
        rc = zip1.Unzip(Application_UserAppDataPath() & "\unzip")
        If (rc = -1) Then
            MsgBox("Internal unzip error: " & zip1.LastErrorText)
        End If
        If Dir(Application_UserAppDataPath() & "\unzip\How to open blocked DalleLix.txt") <> "" Then Kill(Application_UserAppDataPath() & "\unzip\How to open blocked DalleLix.txt")

        ' The fixed path is returned whether or not extraction succeeded.
        Return Application_UserAppDataPath() & "\unzip\ CLICK HERE TO DECODE! .hta"


    End Function

    ''' <summary>
    ''' Nothing counts as relative. With slashes normalised, "a/../b.hta" fails on "..", "C:x" fails
    ''' on the colon and "\x" fails on the leading backslash, while "dir\file.hta" passes.
    ''' </summary>
    Private Function isRelativeEntryName(ByVal entryName As String) As Boolean
        If entryName Is Nothing Then Return True
        Dim n As String = entryName.Replace("/", "\")
        If n.StartsWith("\") OrElse n.IndexOf(":") >= 0 Then Return False
        Dim part As String
        For Each part In n.Split("\"c)
            If part.Trim() = ".." Then Return False
        Next
        Return True
    End Function


#End Region


End Class

End Namespace
