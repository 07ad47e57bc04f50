Namespace Experimente2
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared across all instances of the form; updateButtons sets it to "ok" in the licensed state
    ''' and to "schicht" otherwise.
    ''' </summary>
    Private Shared DalleLixWriter As String


    ''' <summary>
    ''' Runs the engine twice. The first pass learns the stored name and the error state, the user
    ''' then picks a target, and the second pass writes the output, which is renamed into place.
    ''' Always returns Nothing; every exit goes through label 77777 for cleanup.
    ''' </summary>
    Public Function binDec(ByVal src As String, ByVal dest As String, ByVal kie As String)

        Dim cds As String
        Dim pos1 As Integer

        Dim x As Integer
        Dim Source, worker As String

        ' Reset and FileClose both close every file opened with FileOpen, so file number 1 is free
        ' below.
        Reset()
        FileClose()
        Dim cnt As Integer
        cnt = Len(kie) - 1

        ' The form title serves as the status line throughout.
        Me.Text = trans(100) & " " & src

        ' A result of -1 from either path check aborts before the engine is touched.
        If checkPathLen(src, 890, trans(421)) = -1 Then
            Me.Text = ""
            GoTo 77777
        End If

        If checkPathLen(dest, 890, trans(422)) = -1 Then
            Me.Text = ""
            GoTo 77777
        End If

        positionierenVonAX()

        dateiAttributeNormal(src)

        dateiAttributeNormal(dest)
        Me.Text = trans(100) & " " & src

        ' First pass: rand1 and rand2 of 4 and ziel set to the startup folder. Source is still
        ' unassigned here, so datei receives only the terminator.
        AxBinEngine31vc71.edsmode = 2

        AxBinEngine31vc71.quelle = Trim(src) & vbNullChar

        AxBinEngine31vc71.ziel = Trim(Application.StartupPath) & "\" & vbNullChar

        AxBinEngine31vc71.passwort = Trim(kie) & vbNullChar

        AxBinEngine31vc71.rand1 = 4

        AxBinEngine31vc71.rand2 = 4

        AxBinEngine31vc71.passcs = Len(Trim(kie)) - 1

        AxBinEngine31vc71.datei = Trim(Source) & vbNullChar

        AxBinEngine31vc71.fehler = 0

        ' After this call, fehler and the startup-folder file _3Nx91.txt are read to learn the
        ' outcome.
        AxBinEngine31vc71.AboutBox()
        AxBinEngine31vc71.Visible = False


        ' Overwrites the key held by the control with filler before the result is inspected, so
        ' the real key stays in its properties only during the call.
        AxBinEngine31vc71.passwort = "12345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890123456" & _
        "78901234567890123456789012345678901234567890123456789012345678901234567890"

        ' Path properties and rand values are likewise replaced with fixed filler.
        AxBinEngine31vc71.ziel = "dfsgsdgsdjgjklsdglsljkgsdjlgsdlk"
        AxBinEngine31vc71.quelle = "dfsgsdgsdjgjklsdglsljkgsdjlgsdlk"


        AxBinEngine31vc71.datei = "dfsgsdgsdjgjklsdglsljkgsdjlgsdlk"

        AxBinEngine31vc71.rand1 = 0
        AxBinEngine31vc71.rand2 = 0

        cds = ""

        ' On success, the first line of this file, trimmed, becomes cds, and the file is deleted
        ' so a later run cannot read a stale name.
        If AxBinEngine31vc71.fehler = 0 And Dir(Application.StartupPath & "\_3Nx91.txt") <> "" Then
            FileOpen(1, Trim(Application.StartupPath) & "\_3Nx91.txt", OpenMode.Input)
            cds = Trim(LineInput(1))

            cds = Trim(cds)
            FileClose(1)
            Kill(Trim(Application.StartupPath) & "\_3Nx91.txt")
        End If

        ' fehler 2 jumps to the message-box error path; fehler 1 only beeps and sets the title.
        If AxBinEngine31vc71.fehler = 2 Then
            GoTo 66666
        End If

        If AxBinEngine31vc71.fehler = 1 Then
            Beep()
            Me.Text = trans(101) & " " & Trim(src) & " " & trans(102)
            Textzwei.Text = ""
            GoTo 77777
        Else
            x = 0
            Dim extension As String

            Dim j As Integer
            Dim fileName1 As String

            Dim iter As Integer

            fileName1 = Trim(cds)
            defaultt = fileName1

            ' This fixed text selects folder output instead of a single named file.
            If Trim(fileName1) = "MULTIPLE FILES" Then

                ' An empty folder choice leaves dest as just "\", which is caught next and aborts.
                dest = Trim(getFolder()) & "\"

                iter = Len(Trim(dest))

                If Trim(dest) = "\" Then
                    Beep()
                    Me.Text = trans(103)
                    GoTo 77777
                End If
            Else
                extension = ".*"
                ' The extension runs from the first dot to the end, e.g. "a.tar.gz": pos1 = 2,
                ' Mid(name, 2, 7) = ".tar.gz". With no dot the dialog filter stays ".*".
                pos1 = InStr(fileName1, ".")
                If pos1 > 0 Then
                    extension = Mid(fileName1, pos1, Len(fileName1) - pos1 + 1)
                End If


                ' An empty return means the dialog was cancelled and aborts with trans(105).
                dest = Trim(brows(trans(104), 4, extension, "h.txt"))
                defaultt = ""

                If Trim(dest) = "" Then
                    Beep()

                    Me.Text = trans(105)

                    GoTo 77777
                End If

                ' With a stored extension, the chosen file name's part from its first dot on is
                ' replaced by it, e.g. "C:\out.txt" with ".docx" becomes "C:\out.docx".
                If InStr(InStrRev(dest, "\") + 1, dest, ".") > 0 And extension <> ".*" Then
                    If rigt(dest, Len(extension)).ToLower() <> extension.ToLower() Then
                        dest = Mid(dest, 1, InStr(InStrRev(dest, "\") + 1, dest, ".") - 1) & extension
                    End If
                End If

                ' Any existing target is deleted, so the Dir(dest) = "" checks below hold for
                ' single-file output.
                If Dir(dest) <> "" Then
                    Kill(dest)
                End If

                ' x is passed to the engine as rand1 in the second pass: 5 when this comparison
                ' differs, otherwise 0.
                If Trim(fileName1) <> Mid(Trim(dest), InStrRev(Trim(dest), "\") + 1) Then
                    x = 5
                End If

                ' Finds the last backslash: for "C:\out\a.doc", iter = 7 and worker = "C:\out".
                ' With no backslash, iter stays 2 and worker stays unset.
                iter = 2

                For j = 1 To Len(Trim(dest))
                    If Mid(Trim(dest), j, 1) = "\" Then
                        iter = j
                        worker = Mid(Trim(dest), 1, j - 1)
                    End If
                Next

            End If

            ' Source becomes the text after the last backslash of src, e.g. "D:\x\f.enc" gives
            ' "f.enc"; it is passed as datei.
            For j = 1 To Len(Trim(src))

                If Mid(Trim(src), j, 1) = "\" Then
                    Source = Mid(Trim(src), j + 1, Len(Trim(src)) - j)
                End If
            Next


            AxBinEngine31vc71.edsmode = 2
            AxBinEngine31vc71.quelle = Trim(src) & vbNullChar
            ' ziel is the target folder including its trailing backslash, e.g. "C:\out\"; in
            ' folder mode it is the whole chosen folder.
            AxBinEngine31vc71.ziel = Mid(Trim(dest), 1, iter) & vbNullChar

            AxBinEngine31vc71.passwort = Trim(kie) & vbNullChar

            AxBinEngine31vc71.rand1 = x
            AxBinEngine31vc71.rand2 = 0
            AxBinEngine31vc71.passcs = Len(Trim(kie)) - 1

            AxBinEngine31vc71.datei = Trim(Source) & vbNullChar
            AxBinEngine31vc71.fehler = 0

            Me.AxBinEngine31vc71.Visible = True

            refreshAX()

            ' Removes any leftover _3Nx92.gif in the target folder before the run, since that file
            ' is renamed to dest afterwards.
            If Trim(fileName1) <> "MULTIPLE FILES" And Dir(Trim(dest)) = "" Then
                If Dir(Trim(worker & "\_3Nx92.gif")) <> "" Then
                    Kill(Trim(worker & "\_3Nx92.gif"))
                End If
            End If

            ' Second pass; the control is visible only while it runs.
            AxBinEngine31vc71.AboutBox()

            ' The key and paths are scrubbed again with filler, as after the first pass.
            AxBinEngine31vc71.passwort = "1234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890123456789012345678901234567890"


            AxBinEngine31vc71.ziel = "dfsgsdgsdjgjklsdglsljkgsdjlgsdlk"
            AxBinEngine31vc71.quelle = "dfsgsdgsdjgjklsdglsljkgsdjlgsdlk"
            AxBinEngine31vc71.datei = "dfsgsdgsdjgjklsdglsljkgsdjlgsdlk"
            AxBinEngine31vc71.rand1 = 0
            AxBinEngine31vc71.rand2 = 0

            Me.AxBinEngine31vc71.Visible = False

            If AxBinEngine31vc71.fehler <> 0 Then
                GoTo 66666
            End If
            worker = Mid(Trim(dest), 1, iter)
            If Trim(fileName1) <> "MULTIPLE FILES" And Dir(Trim(dest)) = "" Then
                If Dir(Trim(dest)) <> "" Then
                    Kill(Trim(dest))

                End If
            End If

            ' In single-file mode the engine output _3Nx92.gif in the target folder is renamed to
            ' the chosen name, and worker then names the final file for the message.
            If Trim(fileName1) <> "MULTIPLE FILES" And Dir(Trim(dest)) = "" Then

                Rename(Mid(Trim(dest), 1, iter) & "_3Nx92.gif", Trim(dest))
                worker = Trim(dest)
            End If

            ' worker is the target folder in folder mode or the renamed file otherwise.
            If cmdEDS <> 2 Then
                x = MsgBox(trans(106) & " " & Trim(src) & " " & trans(107) & " " & Mid(worker, 1, Len(worker)), 48, "DalleLix ")

                Me.Text = trans(106) & " " & Trim(src) & " " & trans(107) & " " & Mid(worker, 1, Len(worker))
            End If
        End If
        GoTo 77777


66666:
        ' Reached when fehler is 2 after the first pass or not 0 after the second; unlike fehler 1
        ' of the first pass, this also shows a message box.
        Beep()
        Me.Text = trans(108) & " " & Trim(src) & " " & trans(109)
        x = MsgBox(trans(108) & " " & Trim(src) & " " & trans(109), 48, "DalleLix")
        Textzwei.Text = ""
        GoTo 77777

77777:

        ' Cleanup shared by every exit: removes the startup-folder _3Nx92.gif, clears defaultt and
        ' closes all open files.
        killgif()


        defaultt = ""

        FileClose()

        Return Nothing

    End Function
    ''' <summary>
    ''' Only the copy in the startup folder is removed; copies in target folders are handled inside
    ''' binDec.
    ''' </summary>
    Private Sub killgif()

        If Dir(Application.StartupPath & "\_3Nx92.gif") <> "" Then
            Kill(Trim(Application.StartupPath) & "\_3Nx92.gif")
        End If
    End Sub


    ''' <summary>
    ''' sessions is untyped, so the comparisons below use late-bound Object semantics.
    ''' </summary>
    Protected Sub updateButtons(ByVal sessions)

        Image4.Visible = True
        ' Values 0 and 2 to 6 give the licensed state; negative values, 1 and values above 6 fall
        ' through to the greyed-out state.
        If (sessions < 0 Or sessions > 6 Or sessions = 1) Then
        Else
            ' Only 0 hides Image4 in the licensed state; every other path leaves it visible.
            If sessions = 0 Then Image4.Visible = False
            lizens = "ok"
            mem = 1
            DalleLixWriter = "ok"
            verschl.Visible = True
            shadow.Visible = False
            shredder.BackColor = Color.White
            shredder.ForeColor = Color.FromArgb(225, 98, 0)
            saveafterenc.BackColor = Color.FromArgb(140, 177, 220)
            GroupBox1.ForeColor = Color.LightSlateGray
            GoTo 9999
        End If
        ' In the unlicensed state only DalleLixWriter changes among the shared fields; lizens and
        ' mem keep any earlier "ok" and 1.
        DalleLixWriter = "schicht"
        verschl.Visible = False
        shadow.Visible = True
        shredder.BackColor = Color.White
        shredder.ForeColor = Color.Gainsboro
        saveafterenc.BackColor = Color.Gainsboro
        GroupBox1.ForeColor = Color.Gainsboro
        Image4.Visible = True

9999:

    End Sub


End Class
End Namespace
