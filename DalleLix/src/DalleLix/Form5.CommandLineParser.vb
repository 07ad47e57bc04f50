Namespace DalleLix
Partial Public Class Form5
    Inherits System.Windows.Forms.Form


    Private Sub commandLineParser()
        Dim org, startPos, endPos, lencmd, edsxx As Integer

        Dim orgStr As String
        FileClose()
        lencmd = Environment.GetCommandLineArgs().Length
        cmdEDS = 0
        If lencmd < 2 Then
            Exit Sub
        End If

        On Error GoTo cmdError

        If Environment.GetCommandLineArgs()(1).ToLower() = "encode" _
                                Then edsxx = 1
        If Environment.GetCommandLineArgs()(1).ToLower() = "encrypt" _
                                Then edsxx = 1
        If Environment.GetCommandLineArgs()(1).ToLower() = "decode" _
                                Then edsxx = 2
        If Environment.GetCommandLineArgs()(1).ToLower() = "decrypt" _
                                Then edsxx = 2
        If Environment.GetCommandLineArgs()(1).ToLower() = "shred" Then
            edsxx = 3
            GoTo shred3
        Else
            orgStr = Environment.CommandLine

            'start by checking if it is a double-click on a .dallelix
            org = InStr(orgStr.ToLower(), ".exe")
            startPos = InStr(orgStr.ToLower(), ".shy")
            If org < 1 Or startPos < 1 Or startPos - org < 6 Or edsxx > 0 Then
                org = 0
                startPos = 0
                orgStr = ""
                GoTo notDoubleClick
            End If

            cmdSRC = Replace(Trim(Mid(Trim(orgStr), org + 5, startPos - org - 1)), """", "")
            cmdEDS = 20

            MsgBox("You double-clicked the file " & cmdSRC & " to be decoded." _
                & Chr(13) + Chr(10) & Chr(13) + Chr(10) & _
                "Next, DalleLix is loaded. For this file to be decoded, enter the matching key into the Key Field and click the Decode button.", vbExclamation, " Decoding secured DalleLix...")
            Me.Text = "Enter the matching key into the Key Field and click the Decode button."

            Exit Sub
shred3:
            'start by checking if it is the start of the shredder
            orgStr = Environment.CommandLine
            edsxx = InStr(orgStr.ToLower(), " shred ")
            If edsxx = 0 Then
                GoTo endofcmd
            End If

            cmdSRC = Replace(Trim(Mid(orgStr, edsxx + 7, Len(orgStr) - edsxx + 1 - 7)), "/", "\")
            cmdDEST = cmdSRC
            If Dir(cmdSRC) = "" And Mid(cmdSRC, _
                    Len(cmdSRC), 1) <> "\" Then
                MsgBox(trans(129) & " " & cmdSRC & " " & trans(130), vbCritical + vbOKOnly, "DalleLix")
                GoTo endofcmd
            End If

            If Not System.IO.Directory.Exists(cmdSRC) _
                    And Mid(cmdSRC, Len(cmdSRC), 1) = "\" Then
                MsgBox(trans(250) & " " & cmdDEST & " " & _
                    trans(141), vbCritical + vbOKOnly, "DalleLix")
                GoTo endofcmd
            End If

            cmdEDS = 3 'starting directly the secure shredder form5 - as if starting with encryption / decoding
            anzahl = 1
            binAnzahl = 1
            If Mid(cmdSRC, _
                    Len(cmdSRC), 1) = "\" AndAlso Not writeAccess(cmdSRC, False, True) Then
                MsgBox("Command line error: You don't have write access to folder '" & cmdSRC & "'. Switch to your user profile folder within Documents and Settings.", vbCritical)
                GoTo endofcmd
            End If
            If Mid(cmdSRC, _
                   Len(cmdSRC), 1) <> "\" AndAlso Not writeAccess(cmdSRC, True, True) Then
                MsgBox("Command line error: You don't have write access to folder '" & cmdSRC & "'. Switch to your user profile folder within Documents and Settings.", vbCritical)
                GoTo endofcmd
            End If

            reisswolfNEU()

            End

notDoubleClick:
        End If

        startPos = 4
        org = InStr(Environment.CommandLine.ToLower(), "src=")
        If org < 2 Then
            org = InStr(Environment.CommandLine.ToLower(), "src =")
            startPos = 5
        End If

        endPos = InStr(Environment.CommandLine.ToLower(), "dest=")
        If endPos < 2 Then
            endPos = InStr(Environment.CommandLine.ToLower(), "dest =")
        End If
        If endPos < org Then
            MsgBox(trans(131), vbCritical, "DalleLix")
            GoTo endofcmd
        End If

        If org > 2 And endPos > 2 Then
            cmdSRC = Replace(Trim(Mid(Environment.CommandLine, org + startPos, endPos - org - startPos)), "/", "\")
        End If

        startPos = 5
        org = InStr(Environment.CommandLine.ToLower(), "dest=")
        If org < 2 Then
            org = InStr(Environment.CommandLine.ToLower(), "dest =")
            startPos = 6
        End If
        endPos = InStr(Environment.CommandLine.ToLower(), "key=")
        If endPos < 2 Then
            endPos = InStr(Environment.CommandLine.ToLower(), "key =")
        End If
        If endPos < org Then
            MsgBox(trans(131), vbCritical, "DalleLix")
            GoTo endofcmd
        End If
        If org > 2 And endPos > 2 Then
            cmdDEST = Replace(Trim(Mid(Environment.CommandLine, org + startPos, endPos - org - startPos)), "/", "\")
        End If
        If Trim(cmdDEST) = "" Then
            MsgBox("Command line error: destination path is missing.", vbCritical, "DalleLix")
            GoTo endofcmd
        End If

        startPos = 4
        org = InStr(Environment.CommandLine.ToLower(), "key=")
        If org < 2 Then
            org = InStr(Environment.CommandLine.ToLower(), "key =")
            startPos = 5
        End If
        endPos = Len(Environment.CommandLine) + 1
        If org > 2 And endPos > 2 Then
            cmdKEY = Replace(Trim(Mid(Environment.CommandLine, org + startPos, endPos - org - startPos)), "/", "\")
        End If
        If Dir(cmdKEY) = "" Then
            MsgBox(trans(133) & " " & cmdKEY & " " & _
                trans(134), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If
        If Trim(cmdKEY) = "" Then
            MsgBox(trans(135), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If

        If edsxx = 0 Then
            MsgBox(trans(136), vbCritical + vbOKOnly, "DalleLix")
            edsxx = 0
            cmdSRC = ""
            cmdDEST = ""
            cmdKEY = ""
            GoTo endofcmd
        End If

        If cmdSRC = "" Or cmdDEST = "" Or cmdKEY = "" Then
            MsgBox(trans(142), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If

        If rigt(cmdSRC, 4) = ".zip" And _
                rigt(cmdDEST, 4) = ".zip" Then
            MsgBox(trans(137), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If

        If rigt(cmdSRC, 4) = ".hta" And _
                rigt(cmdDEST, 4) = ".hta" Then
            MsgBox(trans(237), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If

        If rigt(cmdSRC, 5) = ".html" And _
                rigt(cmdDEST, 5) = ".html" Then
            MsgBox(trans(238), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If

        If rigt(cmdSRC, 4) = ".htm" And _
                rigt(cmdDEST, 4) = ".htm" Then
            MsgBox(trans(239), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If

        If rigt(cmdSRC, 4) = ".shy" And _
                rigt(cmdDEST, 4) = ".shy" Then
            MsgBox(trans(138), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If
        If Trim(cmdSRC) = "" Then
            MsgBox(trans(139), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If

        If Dir(cmdSRC) = "" And Mid(cmdSRC, _
                Len(cmdSRC), 1) <> "\" Then
            MsgBox(trans(140) & " " & cmdSRC & " " & trans(141), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If
        If Not System.IO.Directory.Exists(cmdSRC) _
                And Mid(cmdSRC, Len(cmdSRC), 1) = "\" Then
            MsgBox(trans(250) & " " & cmdSRC & " " & _
                trans(141), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If
        If Not System.IO.Directory.Exists(cmdDEST) _
                And Mid(cmdDEST, Len(cmdDEST), 1) = "\" Then
            MsgBox(trans(250) & " " & cmdDEST & " " & _
                trans(141), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If

        If edsxx = 1 Then
            If (rigt(cmdDEST, 4) = ".zip" Or rigt(cmdDEST, 4) = ".hta" Or rigt(cmdDEST, 5) = ".html" Or rigt(cmdDEST, 4) = ".htm") And (rigt(cmdSRC, 4) <> ".txt" And rigt(cmdSRC, 4) <> ".htm" And rigt(cmdSRC, 5) <> ".html") Then
                MsgBox(trans(143), vbCritical + vbOKOnly, "DalleLix")
                GoTo endofcmd
            End If
        End If


        If edsxx = 2 And rigt(cmdSRC, 4) _
                <> ".shy" And rigt(cmdSRC, 4) _
                <> ".zip" And rigt(cmdSRC, 5) _
                <> ".html" And rigt(cmdSRC, 4) _
                <> ".htm" And rigt(cmdSRC, 4) <> ".hta" Then
            MsgBox("Command line error: source file was not encrypted by DalleLix.", vbCritical, "DalleLix")
            GoTo endofcmd
        End If

        If edsxx = 2 And rigt(cmdSRC, 4) _
                = ".shy" And Not System.IO.Directory.Exists(cmdDEST) Then
            MsgBox("Command line error: destination folder '" & cmdDEST & "' does not exist.", vbCritical, "DalleLix")
            GoTo endofcmd
        End If

        If edsxx = 1 And rigt(cmdDEST, 4) <> _
                ".zip" And rigt(cmdDEST, 4) <> ".hta" And rigt(cmdDEST, 5) <> _
                ".html" And rigt(cmdDEST, 4) <> _
                ".htm" And rigt(cmdDEST, 4) <> ".shy" Then
            MsgBox(trans(144), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If

        If cmdSRC = cmdDEST Then
            MsgBox(trans(145), vbCritical + vbOKOnly, "DalleLix")
            GoTo endofcmd
        End If

        If (edsxx = 1 Or edsxx = 2) And rigt(cmdDEST, 1) <> "\" And rigt(cmdSRC, 4) = ".shy" _
            Then
            MsgBox("Command line error: If you were trying to decode a binary DalleLix (with a .shy extension), make sure to place a backslash character (\) right at the end of the destination folder parameter, for example: dest=c:\myFolder\", vbCritical, "DalleLix")
            GoTo endofcmd
        End If

        If (edsxx = 1 Or edsxx = 2) And rigt(cmdDEST, 1) = "\" And _
                  (rigt(cmdSRC, 4) = ".zip" Or rigt(cmdSRC, 4) = ".hta" Or rigt(cmdSRC, 5) = ".html" Or rigt(cmdSRC, 4) = ".htm") _
        Then
            MsgBox("Command line error: if you are looking to decode a secured webpage (.zip, .hta or .html), you have to specify a complete destination path with destination file, for example: dest=c:\myfolder\myFile.txt", vbCritical, "DalleLix")
            GoTo endofcmd
        End If

        If edsxx = 1 Or edsxx = 2 Then
            If rigt(cmdDEST, 1) = "\" AndAlso Not writeAccess(cmdDEST, False, True) Then
                MsgBox("Command line error: You don't have write access to folder '" & cmdDEST & "'. Switch to your user profile folder within Documents and Settings.", vbCritical)
                GoTo endofcmd
            End If
            If rigt(cmdDEST, 1) <> "\" AndAlso Not writeAccess(cmdDEST, True, True) Then
                MsgBox("Command line error: You don't have write access to folder '" & cmdDEST & "'. Switch to your user profile folder within Documents and Settings.", vbCritical)
                GoTo endofcmd
            End If
        End If

        If edsxx > 0 Then
            cmdEDS = edsxx
            GoTo CommandLineOK
        End If

endofcmd:
        cmdSRC = ""
        cmdDEST = ""
        cmdEDS = 0
        edsxx = 0
        End

CommandLineOK:
        'cmdSRC, cmdDEST, cmdKEY, cmdEDS should be set up correctly
        Call ladeKey(cmdKEY)


        'direct en- or decoding (command line switch - window is never seen by the user)
        If edsxx = 1 And cmdSRC <> "" Then
            encoder()
            End
        End If
        If edsxx = 2 And cmdSRC <> "" Then
            decoder()
            End
        End If

cmdError:
        If Err.Number <> 0 Then MsgBox("Command line error: " & Err.Description, vbCritical, "DalleLix") : Resume endofcmd
    End Sub


    Public Function rigt(ByVal a, ByVal r) As String
        Dim l As Integer
        If Len(Trim(a)) = 0 Then
            rigt = " "
        Else
            l = Len(Trim(a))
            If r > l Then r = l
            rigt = Mid(a, l - r + 1, r)
        End If
    End Function


    Public Function rnd2() As Double
        Dim key As String = "V604-"

        rr = ((rr + seed2 + Int(Rnd(1) * 937)) Xor CLng(seed1)) And 524287

        seed1 = (seed1 + (379 + (CLng(seed2) And 32767) _
        * (CLng(rr) And 65535))) And 524287
        seed2 = (CLng(seed2) And 32767) * ((CLng(rr) Xor _
        CLng(seed1)) + 1 And 32767) Mod 262143 + 1

        rnd2 = rr / 524287

        key = "-"

    End Function

    Function getFolder(ByVal headline) As String
        ' This function opens a standard VB dialog where user can
        ' select a folder. For this we use a Shell object from the
        ' MS Shell Controls And Automation type library
        ' add a reference to this library to your projects
        On Error GoTo blah


        Dim SF As Shell32.Folder
        Dim BF As Shell32.FolderItem
        Dim objShell As New Shell32.Shell()

        If cmdEDS = 0 Or cmdDEST = "" Then
        Else
            If cmdEDS = 1 Then
                getFolder = Mid(cmdSRC, 1, Len(cmdSRC) - 1)
                GoTo endSub
            End If
            If cmdEDS = 2 Then
                getFolder = Mid(cmdDEST, 1, Len(cmdDEST) - 1)
                GoTo endSub
            End If
            If cmdEDS = 3 Then
                getFolder = Mid(cmdSRC, 1, Len(cmdSRC) - 1)
                GoTo endSub
            End If
        End If

        ' This is the API method used to show the browse dialog
        On Error GoTo blah
        SF = objShell.BrowseForFolder(Me.Handle.ToInt32, headline, 2, "")
        If SF Is Nothing Then
        Else
            BF = SF.ParentFolder.ParseName(SF.Title)
            If BF Is Nothing Then
            Else
                getFolder = BF.Path
            End If
        End If

        GoTo endSub
blah:
        If IO.Directory.Exists(Environ("HOMEDRIVE")) = True Then getFolder = Environ("HOMEDRIVE") : Exit Function
        If IO.Directory.Exists(Environ("USERPROFILE") & "\Desktop") = True Then getFolder = Environ("USERPROFILE") & "\Desktop" : Exit Function

        getFolder = ""
        Exit Function

endSub:
        Me.Refresh()
        Exit Function

    End Function


End Class
End Namespace
