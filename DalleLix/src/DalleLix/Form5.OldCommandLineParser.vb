' Reads the program's own command line at start-up and then does one of three things: it returns
' to the normal window, runs a single shred, encode or decode job and ends the process, or shows
' an error and ends. The first argument picks the verb as x. Without a verb, a command line naming
' both .exe and .shy is treated as a double-clicked .shy file. Results go into the shared fields
' cmdSRC, cmdDEST, cmdKEY and cmdEDS, which are filled before reisswolfNEU, ladeKey, encoder or
' decoder is called. Failure paths jump to rapsaKablam, which clears those fields and ends the
' program, and caught runtime errors reach it through Label4.
Namespace DalleLix
Partial Public Class Form5

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns to the caller when there are no arguments or a .shy file was double-clicked; the job
    ''' paths and rejections end the process with End.
    ''' </summary>
    Private Sub XXcommandLineParser()

        ' FileClose with no arguments closes every file opened through FileOpen, so no handle is
        ' left over when parsing starts.
        FileClose()

        cmdEDS = 0
        Dim CmDCntr As Integer, a, b, x As Integer
        ' Element 0 is the program path, so a count below 2 means no arguments and the window
        ' opens as usual with cmdEDS still 0.
        CmDCntr = System.Environment.GetCommandLineArgs().Length
        If CmDCntr < 2 Then
            Exit Sub
        End If

        ' Any runtime error jumps to Label4, which says so and ends the program.
        On Error GoTo Label4

        x = 0
        ' Only the first argument is tested, lowercased; any other word leaves x at 0, which later
        ' fails the verb check unless a .shy file was double-clicked.
        If System.Environment.GetCommandLineArgs(1).ToLower = "encode" Then x = 1
        If System.Environment.GetCommandLineArgs(1).ToLower = "encrypt" Then x = 1
        If System.Environment.GetCommandLineArgs(1).ToLower = "decode" Then x = 2
        If System.Environment.GetCommandLineArgs(1).ToLower = "decrypt" Then x = 2


        If System.Environment.GetCommandLineArgs(1).ToLower = "shred" Then
            x = 3


        Else
            Dim CmdLine As String
            CmdLine = System.Environment.CommandLine
            a = InStr(CmdLine.ToLower, ".exe")
            b = InStr(CmdLine.ToLower, ".shy")
            ' A double-click is assumed only when no verb was given and .shy appears at least six
            ' characters after .exe; otherwise parsing moves on to the src=/dest=/key= form.
            If a < 1 Or b < 1 Or b - a < 6 Or x > 0 Then
                a = 0
                b = 0
                CmdLine = ""
                GoTo label0
            End If

            ' Takes the text from two characters after ".exe" up to the end of ".shy", without
            ' quotes. Example: the text "C:\P\shy.exe" "D:\x.shy" gives D:\x.shy.
            cmdSRC = Replace(Trim(Mid(Trim(CmdLine), a + 5, b - a - 1)), """", "")
            ' Value 20 marks the double-click case, and Exit Sub keeps the program running instead
            ' of ending it.
            cmdEDS = 20

            MsgBox("You double-clicked the file " & cmdSRC & " to be decoded." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & trans(426), 48, " Opening secure DalleLix...")
            Me.Text = trans(426)
            Exit Sub
        End If

        Dim CmdLine1 As String
        Dim pos As Integer

        CmdLine1 = System.Environment.CommandLine
        ' The surrounding spaces require shred to stand as its own word; if it is not found, the
        ' code reaches the GoTo below and the program ends.
        pos = InStr(CmdLine1.ToLower, " shred ")

        If pos > 0 Then
            ' Start pos + 7 skips the seven characters of " shred ", and the length takes
            ' everything after it, so the rest of the line, spaces included, is one path. Example:
            ' in "d.exe shred C:\a b.txt", pos is 6 and cmdSRC becomes "C:\a b.txt".
            cmdSRC = Trim(Mid(CmdLine1, pos + 7, Len(CmdLine1) - pos + 1 - 7))
            cmdDEST = cmdSRC
            ' A trailing backslash marks a folder; without one, the path must name an existing
            ' file.
            If Dir(cmdSRC) = "" And Mid(cmdSRC, Len(cmdSRC), 1) <> "\" Then
                MsgBox(trans(129) & " " & cmdSRC & " " & trans(130), 16, "DalleLix")
                GoTo rapsaKablam
            ElseIf Not System.IO.Directory.Exists(cmdSRC) And Mid(cmdSRC, Len(cmdSRC), 1) = "\" Then
                MsgBox(trans(250) & " " & cmdDEST & " " & trans(141), 16, "DalleLix")
                GoTo rapsaKablam
            End If
            ' These shared values are set before reisswolfNEU, which takes no arguments, and End
            ' follows it so the form never opens.
            cmdEDS = 3
            anzahl = 1 : binAnzahl = 1
            ' The second writeAccess argument is False for a folder path and True for a file path;
            ' a False result stops before anything is shredded.
            If Mid(cmdSRC, Len(cmdSRC), 1) = "\" AndAlso writeAccess(cmdSRC, False, True) = False Then
                MsgBox("Command line error: You don't have write access to folder '" & cmdSRC & "'. Switch to your user profile folder within Documents and Settings.", 16)
                GoTo rapsaKablam
            End If
            If Mid(cmdSRC, Len(cmdSRC), 1) <> "\" AndAlso writeAccess(cmdSRC, True, True) = False Then
                MsgBox("Command line error: You don't have write access to folder '" & cmdSRC & "'. Switch to your user profile folder within Documents and Settings.", 16)
                GoTo rapsaKablam
            End If
            reisswolfNEU()
            End
        End If
        ' Reached only by a shred verb whose path text could not be located.
        GoTo rapsaKablam

        Dim swap As Integer

label0:
        ' swap is the length of the matched tag, 4 for "src=" or 5 for "src =", so the value
        ' starts right after it; a position below 2 counts as not found.
        swap = 4

        a = InStr(System.Environment.CommandLine.ToLower, "src=")
        If a < 2 Then
            a = InStr(System.Environment.CommandLine.ToLower, "src =")
            swap = 5
        End If
        b = InStr(System.Environment.CommandLine.ToLower, "dest=")
        If b < 2 Then
            b = InStr(System.Environment.CommandLine.ToLower, "dest =")
        End If
        ' src must come before dest; a found src with a missing dest (position 0) also lands here.
        If b < a Then
            MsgBox(trans(131), 16, "DalleLix")
            GoTo rapsaKablam
        End If
        If a > 2 And b > 2 Then
            ' Example: in "p.exe encode src=a.txt dest=b.hta key=k.txt", a is 14 and b is 24, so
            ' Mid takes 6 characters from position 18, giving "a.txt". The text is lowercased, and
            ' if either tag is missing, cmdSRC keeps whatever it held before.
            cmdSRC = Trim(Mid(System.Environment.CommandLine.ToLower, a + swap, b - a - swap))
        End If

        swap = 5
        a = InStr(System.Environment.CommandLine.ToLower, "dest=")
        If a < 2 Then
            a = InStr(System.Environment.CommandLine.ToLower, "dest =")
            swap = 6
        End If
        b = InStr(System.Environment.CommandLine.ToLower, "key=")
        If b < 2 Then
            b = InStr(System.Environment.CommandLine.ToLower, "key =")
        End If
        If b < a Then
            MsgBox(trans(131), 16, "DalleLix")
            GoTo rapsaKablam
        End If
        If a > 2 And b > 2 Then
            ' Same slicing as for src, ending where the key tag starts.
            cmdDEST = Trim(Mid(System.Environment.CommandLine.ToLower, a + swap, b - a - swap))
        End If

        If Trim(cmdDEST) = "" Then
            MsgBox("Command line error: destination path is missing.", 16, "DalleLix")
            GoTo rapsaKablam
        End If

        swap = 4
        a = InStr(System.Environment.CommandLine.ToLower, "key=")
        If a < 2 Then
            a = InStr(System.Environment.CommandLine.ToLower, "key =")
            swap = 5
        End If
        ' b is one past the end, so the key takes the rest of the line.
        b = Len(System.Environment.CommandLine) + 1
        If a > 2 And b > 2 Then
            cmdKEY = Trim(Mid(System.Environment.CommandLine.ToLower, a + swap, b - a - swap))
        End If

        ' The key must name an existing file before any other rule is checked.
        If Dir(cmdKEY) = "" Then
            MsgBox(trans(133) & " " & cmdKEY & " " & trans(134), 16, "DalleLix")
            GoTo rapsaKablam
        End If

        If Trim(cmdKEY) = "" Then
            MsgBox(trans(135), 16, "DalleLix")
            GoTo rapsaKablam
        End If

        ' x is still 0 here when no recognised verb was given.
        If x = 0 Then
            MsgBox(trans(136), 16, "DalleLix")
            x = 0
            cmdSRC = ""
            cmdDEST = ""
            cmdKEY = ""
            GoTo rapsaKablam
        End If

        ' Only the first failing rule in this chain shows a message, and each of them falls
        ' through to rapsaKablam; only the Else branch goes on to danach.
        If cmdSRC = "" Or cmdDEST = "" Or cmdKEY = "" Then
            MsgBox(trans(142), 16, "DalleLix")
        ElseIf rigt(cmdSRC, 4) = ".hta" And rigt(cmdDEST, 4) = ".hta" Then
            MsgBox(trans(137), 16, "DalleLix")
        ElseIf (rigt(cmdSRC, 4) = ".shy") And (rigt(cmdDEST, 4) = ".shy") Then
            MsgBox(trans(138), 16, "DalleLix")
        ElseIf Trim(cmdSRC) = "" Then
            MsgBox(trans(139), 16, "DalleLix")
        ElseIf Dir(cmdSRC) = "" And Mid(cmdSRC, Len(cmdSRC), 1) <> "\" Then
            MsgBox(trans(140) & " " & cmdSRC & " " & trans(141), 16, "DalleLix")
        ElseIf Not System.IO.Directory.Exists(cmdSRC) And Mid(cmdSRC, Len(cmdSRC), 1) = "\" Then
            MsgBox(trans(250) & " " & cmdSRC & " " & trans(141), 16, "DalleLix")
        ElseIf Not System.IO.Directory.Exists(cmdDEST) And Mid(cmdDEST, Len(cmdDEST), 1) = "\" Then
            MsgBox(trans(250) & " " & cmdDEST & " " & trans(141), 16, "DalleLix")
        ElseIf x = 1 And (rigt(cmdDEST, 4) = ".hta" Or rigt(cmdDEST, 4) = ".htm" Or rigt(cmdDEST, 5) = ".html") And Not (rigt(cmdSRC, 4) = ".txt" Or rigt(cmdSRC, 4) = ".htm" Or rigt(cmdSRC, 5) = ".html") Then
            MsgBox(trans(143), 16, "DalleLix")
        ElseIf x = 2 And rigt(cmdSRC, 4) <> ".shy" And rigt(cmdSRC, 4) <> ".hta" And rigt(cmdSRC, 5) <> ".html" And rigt(cmdSRC, 4) <> ".htm" And rigt(cmdSRC, 6) <> ".shtml" Then
            MsgBox("Command line error: source file was not encrypted by DalleLix.", 16, "DalleLix")
        ElseIf x = 2 And rigt(cmdSRC, 4) = ".shy" And Not System.IO.Directory.Exists(cmdDEST) Then
            MsgBox("Command line error: destination folder '" & cmdDEST & "' does not exist.", 16, "DalleLix")
        ElseIf x = 1 And rigt(cmdDEST, 4) <> ".hta" And rigt(cmdDEST, 4) <> ".htm" And rigt(cmdDEST, 5) <> ".html" And rigt(cmdDEST, 6) <> ".shtml" And rigt(cmdDEST, 4) <> ".shy" Then
            MsgBox(trans(144), 16, "DalleLix")
        ElseIf (cmdSRC = cmdDEST) Then
            MsgBox(trans(145), 16, "DalleLix")

        ElseIf (x = 1 Or x = 2) And rigt(cmdDEST, 1) <> "\" And rigt(cmdSRC, 4) = ".shy" Then
            MsgBox("Command line error: If you were trying to decode a binary DalleLix (with a .shy extension), make sure to place a backslash character (\) right at the end of the destination folder parameter, for example: dest=c:\myFolder\", 16, "DalleLix")
        ElseIf (x = 1 Or x = 2) And rigt(cmdDEST, 1) = "\" And rigt(cmdSRC, 4) = ".hta" Then
            MsgBox("Command line error: if you are looking to decode a secured webpage (.hta or .html), you have to specify a destination folder and a destination file, for example: dest=c:\myfolder\myFile.txt", 16, "DalleLix")
        Else
            If x = 1 Or x = 2 Then

                ' Write access to the destination is checked the same way as for shred: as a
                ' folder when it ends in a backslash, as a file otherwise.
                If rigt(cmdDEST, 1) = "\" AndAlso writeAccess(cmdDEST, False, True) = False Then
                    MsgBox("Command line error: You don't have write access to folder '" & cmdDEST & "'. Switch to your user profile folder within Documents and Settings.", 16)
                    GoTo rapsaKablam
                End If
                If rigt(cmdDEST, 1) <> "\" AndAlso writeAccess(cmdDEST, True, True) = False Then
                    MsgBox("Command line error: You don't have write access to folder '" & cmdDEST & "'. Switch to your user profile folder within Documents and Settings.", 16)
                    GoTo rapsaKablam
                End If

            End If
            If x > 0 Then
                ' cmdEDS takes the verb number only on this fully validated path.
                cmdEDS = x
                GoTo danach
            End If

        End If
rapsaKablam:
        ' Clears the parsed values and ends the process; rejected command lines and caught runtime
        ' errors arrive here.
        cmdSRC = ""
        cmdDEST = ""
        cmdEDS = 0
        x = 0
        End
danach:

        ' The key is loaded before encoder or decoder runs; x is 1 or 2 at this point, and the
        ' process ends after the job.
        ladeKey(cmdKEY)
        If x = 1 And cmdSRC <> "" Then
            encoder()
            End
        End If
        If x = 2 And cmdSRC <> "" Then
            decoder()
            End
        End If
Label4:
        ' Resume rapsaKablam also clears the error state, so cleanup and End run just as after any
        ' other rejection.
        If Err.Number <> 0 Then MsgBox("Command line error: " & Err.Description, vbCritical, "DalleLix") : Resume rapsaKablam
    End Sub

End Class
End Namespace
