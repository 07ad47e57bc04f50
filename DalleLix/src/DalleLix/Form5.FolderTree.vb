Imports System.IO


Namespace DalleLix
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


    Public Function wFolderFileEnc(ByVal quellShort) As Integer
        Dim strFolder, strFile, strPasspFolder As String
        Dim newFolderName As Long, strHold(50009) As String
        Dim feedback As Integer = 0
        On Error GoTo listError
        Const cr As String = Chr(0) & Chr(13) & Chr(10)
        strHold(0) = quellShort
        Dim counter As Long, subFolder As Integer
        subFolder = InStrRev(quellShort, "\")
        strPasspFolder = Mid(quellShort, 1, subFolder - 1)
        FileOpen(1, Application.UserAppDataPath & "\SF-v618-f_o_l_d_e_r.txt", OpenMode.Output) 'locates a pseudo-file in a directory allowed for temp-files 
        FileOpen(2, Application.UserAppDataPath & "\SF-v618-f_i_l_e.txt", OpenMode.Output)
        Print(1, "SF-v618" & cr)
        Print(2, Mid(quellShort, subFolder, Len(quellShort) - subFolder + 1) & cr)
        Do
            If strHold(counter) = "" Then Exit Do
            Dim foldStr As String
            For Each foldStr In Directory.GetDirectories(strHold(counter))
                strFolder = foldStr
                newFolderName = newFolderName + 1
                strHold(newFolderName) = strFolder
                If newFolderName > 50000 Then Exit For
                Print(1, strFolder.Replace(strPasspFolder, "") & cr)
            Next
            If newFolderName > 50000 Then
                feedback = -1
                MsgBox("Too many subfolders! DalleLix is not able to process more than 50,000 subfolders.", MsgBoxStyle.Critical, "DalleLix")
                Exit Do
            End If
            Dim fileStr As String
            For Each fileStr In Directory.GetFiles(strHold(counter)) 'files in current directory
                strFile = fileStr
                Print(2, strFile.Replace(strPasspFolder, "") & cr)
                Print(2, File.GetCreationTime(strFile).ToString & cr)
                Print(2, File.GetLastAccessTime(strFile).ToString & cr)
                Print(2, File.GetLastWriteTime(strFile).ToString & cr)
                Print(2, File.GetAttributes(strFile).ToString & cr)
            Next
            counter = counter + 1
        Loop
        Print(2, "eNd*oF*fIlE" & cr)
        FileClose(2)
        Print(1, "eNd*oF*fIlE" & cr)
        FileClose(1)
        Return feedback
listError:
        FileClose(1, 2)
        MsgBox(Err.Description, MsgBoxStyle.Critical, "DalleLix")
        Return -1
    End Function

    Private Sub setAttributes(ByVal destiShort)
        On Error GoTo exit_here
        FileOpen(1, Application.UserAppDataPath & "\SF-v618-f_i_l_e.txt", OpenMode.Input) 'locates a pseudo-file in a directory allowed for temp-files 
        Dim quellShort, timeToCre, timeOfLAc, timeOfLMo, quellAttribut As String
        Do
            quellShort = LineInput(1)
            If EOF(1) Or InStr(quellShort, "eNd*oF*fIlE") > 0 Then FileClose(1) : Exit Do
            timeToCre = LineInput(1)
            timeOfLAc = LineInput(1)
            timeOfLMo = LineInput(1)
            quellAttribut = LineInput(1)
            quellShort = destiShort + quellShort
            quellShort = Mid(quellShort, 1, Len(quellShort) - 1)
            If isInsideFolder(CStr(destiShort), quellShort) Then
                File.SetCreationTime(quellShort, timeToCre)
                File.SetLastAccessTime(quellShort, timeOfLAc)
                File.SetLastWriteTime(quellShort, timeOfLMo)
                Dim attribute As FileAttributes = 0
                If InStr(LCase(quellAttribut), "compressed") > 0 Then attribute = attribute Or FileAttributes.Compressed
                If InStr(LCase(quellAttribut), "device") > 0 Then attribute = attribute Or FileAttributes.Device
                If InStr(LCase(quellAttribut), "directory") > 0 Then attribute = attribute Or FileAttributes.Directory
                If InStr(LCase(quellAttribut), "encrypted") > 0 Then attribute = attribute Or FileAttributes.Encrypted
                If InStr(LCase(quellAttribut), "normal") > 0 Then attribute = attribute Or FileAttributes.Normal
                If InStr(LCase(quellAttribut), "content") > 0 Then attribute = attribute Or FileAttributes.NotContentIndexed
                If InStr(LCase(quellAttribut), "offline") > 0 Then attribute = attribute Or FileAttributes.Offline
                If InStr(LCase(quellAttribut), "reparsepoint") > 0 Then attribute = attribute Or FileAttributes.ReparsePoint
                If InStr(LCase(quellAttribut), "sparsefile") > 0 Then attribute = attribute Or FileAttributes.SparseFile
                If InStr(LCase(quellAttribut), "temporary") > 0 Then attribute = attribute Or FileAttributes.Temporary
                If InStr(LCase(quellAttribut), "system") > 0 Then attribute = attribute Or FileAttributes.System
                If InStr(LCase(quellAttribut), "hidden") > 0 Then attribute = attribute Or FileAttributes.Hidden
                If InStr(LCase(quellAttribut), "archive") > 0 Then attribute = attribute Or FileAttributes.Archive
                If InStr(LCase(quellAttribut), "readonly") > 0 Then attribute = attribute Or FileAttributes.ReadOnly
                File.SetAttributes(quellShort, attribute)
            End If
        Loop
exit_here:
        FileClose(1)
    End Sub

    Private Function isInsideFolder(ByVal baseFolder As String, ByVal target As String) As Boolean
        Dim basePath As String = Path.GetFullPath(baseFolder)
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then basePath = basePath & Path.DirectorySeparatorChar
        Dim fullPath As String = Path.GetFullPath(target)
        Return fullPath.Length > basePath.Length AndAlso String.Compare(fullPath, 0, basePath, 0, basePath.Length, True) = 0
    End Function

    Private Function destFolderError(ByVal zielShort As String) As Boolean 'error control root folder
        Dim stringHold As String
        Const exist As Boolean = True
        Reset()
        FileClose()
        Dim freeNum As Integer = FreeFile()
        Dim foldFile As String = Application.UserAppDataPath & "\SF-v618-f_o_l_d_e_r.txt"
        FileOpen(freeNum, foldFile, OpenMode.Input)
        Input(freeNum, stringHold)
        Input(freeNum, stringHold)
        FileClose(freeNum)
        If InStr(stringHold, "eNd*oF*fIlE") > 0 Then Return False
        If Directory.Exists(Trim(zielShort) & Trim(stringHold) & "\") = exist Then
            MsgBox("Destination folder '" & zielShort & stringHold & "' already exists." & vbCrLf & _
                    "Please select a different destination folder or delete subfolder '" & stringHold & "'" & vbCrLf & "Decoding aborted.", _
                     MsgBoxStyle.Critical, vbNullString)
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub decFoldTree(ByVal quell)
        Const exist As Boolean = True
        clearDir()
        If Dir(quell) <> vbNullString Then dateiAttributeNormal(quell)
        key2File()
        AxFTEN31.quellPfad = Trim(quell) & vbNullChar & vbNullChar
        AxFTEN31.zielPfad = Application.UserAppDataPath & vbNullChar & vbNullChar
        AxFTEN31.appPfad = Application.UserAppDataPath & vbNullChar & vbNullChar
        AxFTEN31.dec(1)
        If AxFTEN31.retVal <> 20 Then
            If AxFTEN31.retVal = 1 Or AxFTEN31.retVal = 3 Then
                criticalBox(quell)
            Else
                Dim zielFolder As String
                zielFolder = Trim(getFolder(trans(256)))
                If Trim(zielFolder) = "" Then
                    Me.Text = "Browsing for destination folder aborted." 'in case of cancel = ""
                ElseIf destFolderError(zielFolder) <> exist Then 'error control root folder
                    key2File()
                    AxFTEN31.quellPfad = quell + Chr(0) + Chr(0)
                    AxFTEN31.zielPfad = ""
                    AxFTEN31.zielPfad = zielFolder & vbNullChar & vbNullChar
                    AxFTEN31.appPfad = Application.UserAppDataPath & vbNullChar & vbNullChar
                    AxFTEN31.dec(0)
                    Dim retCode As Integer = AxFTEN31.retVal
                    If retCode <> 20 Then
                        setAttributes(zielFolder) 'folder + file attributes
                        If retCode Then
                            criticalBox(quell)
                        ElseIf cmdEDS <> 2 Then
                            Me.Text = trans(258) & " " & Trim(quell) & " " & trans(107) & " " & zielFolder
                            MsgBox(trans(258) & " " & Trim(quell) & " " & trans(107) & " " & zielFolder, MsgBoxStyle.Information, "DalleLix ")
                        End If
                    End If
                End If
            End If
        End If
        killer(Application.UserAppDataPath & "\SF-v618-p_a_s_s_p_h_r_a_s_e.txt")
        killer(Application.UserAppDataPath & "\SF-v618-f_o_l_d_e_r.txt")
        FileClose()
        killer(Application.UserAppDataPath & "\SF-v618-f_i_l_e.txt")
        clearDir()
    End Sub

    Public Sub criticalBox(ByVal quell)
        Beep()
        Me.Text = trans(101) + " " + Trim(quell) + " " + trans(102)
        Textzwei.Text = ""
        MsgBox(trans(101) + " " + Trim(quell) + " " + trans(102), MsgBoxStyle.Critical, "DalleLix")
    End Sub

    Private Sub killer(ByVal datei)
        On Error GoTo errorVorlag
        AxFTEN31.appPfad = datei + Chr(0) + Chr(0)
        AxFTEN31.quellPfad = datei + Chr(0) + Chr(0)
        If Dir(datei) <> vbNullString Then 'security-switch
            AxFTEN31.zielPfad = datei + Chr(0) + Chr(0)
            AxFTEN31.random1 = 1
            AxFTEN31.shredd()
            Kill(datei)
        End If
errorVorlag:
        If Dir(datei) <> vbNullString Then Kill(datei)
    End Sub

    Private Sub key2File()
        Dim byt2Char As String = "¿¿¿¿¿¿¿¿¿" + Chr(9) + Chr(10) + "¿¿" + Chr(13) + "¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿ !""#$%&'()*+,-./0123456789:;<=>?@ABCDEFGHIJKLMNOPQRSTUVWXYZ[\]^_`abcdefghijklmnopqrstuvwxyz{|}~" + Chr(127) + "€ü‚ƒä…á‡ˆ‰Š‹Œ" + ChrW(141) + "Ä" + ChrW(143) + ChrW(144) + "‘’" + Chr(147) + "ö•--˜ÖÜ›œ" + ChrW(157) + "žŸ¿¡¢£¤¥¦§¨©ª«¬" + ChrW(173) + "®¯°±²³´µ¶·¸¹º»¼½¾¿ÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖ×ØÙÚÛÜÝÞßà¿âãäåæçèéêëìíîïðñòóôõö÷øùúûüýþÿ¿"
        Dim quelle, passwdHold As String
        quelle = Trim(Text1.Text)
        If Len(quelle) > 1024 Then quelle = Mid(quelle, 1, 1024)
        passwdHold = ""
        Dim loop1 As Integer
        For loop1 = 1 To Len(quelle)
            passwdHold = passwdHold + Mid(Str(Math.Max(InStr(byt2Char, Mid(quelle, loop1, 1)), 1) + 999), 3, 3)
        Next
        FileOpen(9, Application.UserAppDataPath & "\SF-v618-p_a_s_s_p_h_r_a_s_e.txt", OpenMode.Output)
        Print(9, Trim(passwdHold))
        FileClose(9)
        passwdHold = "1234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234"
    End Sub

    Private Sub encFoldTree() 'Behandlung einer Folder-Datei
        clearDir()
        Dim quellPfad As String = Trim(getFolder(trans(255)))
        If Trim(quellPfad) = "" Then
            Beep()
            Me.Text = trans(103)
        Else
            Dim zielDatei As String
            zielDatei = brows(trans(254), 2, ".shy", "h.txt")
            If Dir(zielDatei) <> vbNullString Then dateiAttributeNormal(zielDatei)
            If Trim(zielDatei) = "" Then
                Beep()
                Me.Text = trans(105)
            Else
                'during encfoldertree a general passwordstring is necessary.
                key2File()
                Dim feedback As Integer = wFolderFileEnc(quellPfad)
                If feedback = 0 Then
                    AxFTEN31.quellPfad = quellPfad + vbNullChar + vbNullChar
                    AxFTEN31.zielPfad = zielDatei + vbNullChar + vbNullChar
                    AxFTEN31.random1 = CInt(seed1)
                    AxFTEN31.random2 = CInt(seed2)
                    AxFTEN31.appPfad = Application.UserAppDataPath & vbNullChar & vbNullChar
                    AxFTEN31.enc(0)
                    feedback = AxFTEN31.retVal
                    seed1 = AxFTEN31.random1
                    seed2 = AxFTEN31.random2
                    rndToDisc()
                    If feedback = 0 And cmdEDS <> 1 Then 'special feature triggered by sendto-function
                        Me.Text = trans(257) & " " & zielDatei & "."
                        MsgBox(trans(257) & " " & zielDatei & "." & vbCrLf & _
                                vbCrLf & trans(152) & " " & zielDatei + " " + trans(153) & vbCrLf & _
                                vbCrLf & trans(154), MsgBoxStyle.Information, "DalleLix")
                    End If
                End If
            End If
        End If
        killer(Application.UserAppDataPath & "\SF-v618-p_a_s_s_p_h_r_a_s_e.txt") 'die pseudo-file will be deleted using killing process
        killer(Application.UserAppDataPath & "\SF-v618-f_o_l_d_e_r.txt")
        killer(Application.UserAppDataPath & "\SF-v618-f_i_l_e.txt")
        clearDir()
    End Sub

    Public Function askFolder(ByVal question, ByVal headline) As MsgBoxResult 'security query to avoid harm of folder contents
        Dim answer As MsgBoxResult
        If cmdEDS <> 0 Then 'if launched with cmd-option then...
            answer = MsgBoxResult.No
            If Mid(cmdSRC, Len(cmdSRC), 1) = "\" Then answer = MsgBoxResult.Yes
        Else
            answer = MsgBox(question, vbYesNoCancel + vbQuestion, headline)
            If answer = vbCancel Then Me.Text = trans(103) : Beep()
        End If
        Return answer
    End Function

    Private Sub binEncII(ByVal qu, ByVal ziel)
        clearDir()
        If Dir(ziel) <> vbNullString Then dateiAttributeNormal(ziel)
        Dim logistHead As String
        logistHead = Mid(qu, 1, InStrRev(qu, "\") - 1)
        key2File()
        AxFTEN31.quellPfad = logistHead + "\dummy" + vbNullChar + vbNullChar
        AxFTEN31.zielPfad = ziel + vbNullChar + vbNullChar
        AxFTEN31.random1 = CInt(seed1)
        AxFTEN31.random2 = CInt(seed2)
        AxFTEN31.appPfad = Application.UserAppDataPath & vbNullChar & vbNullChar
        AxFTEN31.enc(0)
        Dim feedback As Integer = AxFTEN31.retVal 'assign feedback of coding process
        seed1 = AxFTEN31.random1
        seed2 = AxFTEN31.random2
        rndToDisc()
        If feedback = 0 And cmdEDS <> 1 Then 'special feature triggered by sendto-function
            Me.Text = binAnzahl & " " & trans(151) & " " & ziel & "."
            MsgBox(binAnzahl & " " & trans(151) & " " & ziel + vbCrLf + vbCrLf + _
                    trans(153) & vbCrLf & _
                    vbCrLf & trans(154), MsgBoxStyle.Information, _
                    "File(s) successfully secured")
        End If
        killer(Application.UserAppDataPath & "\SF-v618-p_a_s_s_p_h_r_a_s_e.txt") 'die pseudo-file will be deleted using killing process
        killer(Application.UserAppDataPath & "\SF-v618-f_o_l_d_e_r.txt")
        killer(Application.UserAppDataPath & "\SF-v618-f_i_l_e.txt")
        clearDir()
    End Sub

End Class
End Namespace
