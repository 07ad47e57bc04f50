' Keeps a trial-session count and drives activation for this form. demoOrFullversion reads the
' remaining count through readRegSessions, which tries a text file in the user app-data folder,
' then a copy beside the executable, then a registry setting. SaveRegSessions writes one encoded
' value to all three places. The value is stored as the count plus the numeric processor ID plus a
' fixed offset, and reading subtracts both again. When the count reaches 1, EnterRndLicenseReg
' opens a Form4 key-entry dialog; AKgen derives a key from a number and puts it on the clipboard.
Option Strict Off
Option Explicit On
Imports System.IO
Imports ASCENGINEVC26Lib
Namespace DalleLix
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the dialog at most once per flag file: a trimmed first line of "active" returns at
    ''' once, and otherwise "active" is written before the dialog opens, so later calls skip it;
    ''' modus above zero turns it into the key-entry layout.
    ''' </summary>
    Private Sub EnterRndLicenseReg(ByVal modus As Integer)

        Dim zeileX As String

        ' Dir returns an empty string for a missing file, and control then falls through to create
        ' the flag.
        If Dir(Application_UserAppDataPath() & "\rndlicreg.txt") = "" Then
            'do nothing for the time being - file seems inexisting, ver3.2301 or lower must be active
        Else
            FileOpen(14, Application_UserAppDataPath() & "\rndlicreg.txt", OpenMode.Input)
            zeileX = LineInput(14)
            FileClose(14)
            If Trim(zeileX) = "active" Then
                Exit Sub
            End If
        End If

        ' Output mode replaces any earlier content of the flag file.
        FileOpen(14, Application_UserAppDataPath() & "\rndlicreg.txt", OpenMode.Output)
        Print(14, "active")
        FileClose(14)


        ' The aausgabe texts are handed to Form4 for the messages it shows later: path, write
        ' error, success, invalid key and the wait countdown.
        Dim clsAbgr As New Form4
        clsAbgr.aausgabe0.Text = Environ("windir") & "\system\"
        clsAbgr.aausgabe1.Text = "Error while writing activation. Please contact support@vendor.example"
        clsAbgr.aausgabe2.Text = "DalleLix has been successfully activated. " & vbCrLf & vbCrLf & "Please start DalleLix anew."
        clsAbgr.aausgabe3.Text = "Sorry, invalid Activation Key! Could neither activate the encode, the shredder nor the secure chat function."
        clsAbgr.aausgabe4.Text = "Please wait"
        clsAbgr.aausgabe5.Text = "seconds."
        clsAbgr.aausgabe6.Text = "Activation Key entry"
        clsAbgr.Show()
        clsAbgr.Scale(1)
        clsAbgr.SetAutoScrollMargin(0, 0)

        ' With modus zero or below, only the label alignment changes and no key-entry controls are
        ' shown.
        If modus <= 0 Then
            clsAbgr.Label4.TextAlign = ContentAlignment.BottomLeft
        End If


        If modus > 0 Then
            clsAbgr.TextBox1.Visible() = True
            clsAbgr.Button1.Text = "OK"
            clsAbgr.Button2.Text = "Cancel"
            clsAbgr.Text = ausgabe6
            clsAbgr.Label1.Text = ""
            clsAbgr.Label1.TextAlign = ContentAlignment.BottomRight
            clsAbgr.Label1.Location() = New System.Drawing.Point(-52, 8)
            clsAbgr.Label1.Visible() = True
            clsAbgr.Label2.Text = ""
            clsAbgr.Label1.Text = "If you have not yet paid the activation fee:"
            clsAbgr.Button3.Visible() = True
            Dim fds As String = ""
            clsAbgr.Label3.Text = vbCrLf & vbCrLf & vbCrLf & ausgabe3 & ausgabe4
            ' The code shown to the user is "M", the first four characters of prozessorID, "-",
            ' then rigt of it with 3; for an ID "12345678" the first part is "1234".
            Dim ausgabenachfolge As String = Mid(prozessorID(), 1, 4)
            Dim ausgabevorangehend As String = rigt(prozessorID(), 3)
            clsAbgr.toClipboard.Visible() = True
            clsAbgr.Location() = New System.Drawing.Point(164, 180)
            clsAbgr.Label4.ForeColor = Color.Fuchsia
            clsAbgr.Label4.Text = "M" & ausgabenachfolge & "-" & ausgabevorangehend
            ' Without write access to the startup folder, a hint about administrative rights is
            ' set on this form's label.
            If writeAccess(Application.StartupPath(), False, True) = False Then
                Me.Label4.Text = "[switch to user with administrative rights]"
            End If

            clsAbgr.Label5.Text = vbCrLf & vbCrLf & ausgabe5
            clsAbgr.Label4.TextAlign = ContentAlignment.TopCenter
        End If
        clsAbgr.BringToFront()
        clsAbgr.TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Builds the key from a: z is the first three characters of trimmed a padded with zeros, and
    ''' var comes from rigt on the zero-prefixed value; the key is Val(z) + Val(var)^2 + 123456. For
    ''' a = "42", z is "420"; if var is "042", the key is 420 + 1764 + 123456 = 125640.
    ''' </summary>
    Public Function AKgen(ByVal a, ByVal hardId) As String
        On Error GoTo Fehleraufgetreten
        Dim z As String = Mid(Trim(a) & "00000000", 1, 3)
        Dim var As String = rigt("00000000" & Trim(a), 3)
        ' The clipboard is cleared first; appending "" turns the number into text.
        Clipboard.SetDataObject("")
        Clipboard.SetDataObject((Val(z) + (Val(var)) ^ 2 + 123456) & "")
        AKgen = ((Val(z) + (Val(var)) ^ 2 + 123456) & "") & " <Activation Key - Now in clipboard!"
        ' An hardId not starting with h or H shows the part before its first "-"; without a "-",
        ' Mid receives a negative length and the error handler ends the function with the key text
        ' already set.
        If Mid(Trim(hardId), 1, 1).ToLower <> "h" Then
            Textzwei.Text = "Die hardwaremäßige Prozessor-ID lautet wie folgt: " & Mid((hardId), 1, (InStr((hardId), "-")) - 1)
        Else
            ' After the leading h is dropped, the number formed by z and var together is
            ' subtracted, e.g. Val("420042") for the example above.
            hardId = Mid(hardId, 2, Len(hardId) - 1)
            Textzwei.Text = ("Die hardwaremäßige Prozessor-ID lautet wie folgt: " & Str(Val((hardId)) - Val(z & var)))
        End If
Fehleraufgetreten:
    End Function

    ''' <summary>
    ''' Returns -1 and shows an exclamation box (style 48) when the trimmed path has soll_len or
    ''' more characters, otherwise 0; the message names soll_len - 1 as the limit, so soll_len 260
    ''' rejects a 260-character path.
    ''' </summary>
    Public Function checkPathLen(ByVal path As String, ByVal soll_len As Integer, ByVal destOrSrc As String)
        Dim retStatus As Integer
        Dim retText As String
        retText = trans(418) & Str(soll_len - 1) & " " & trans(419) & " " & destOrSrc & " " & trans(420) + vbCr + vbCr + path
        If (Len(Trim(path)) >= soll_len) Then
            MsgBox(retText, 48 + 0, "DalleLix ")
            retStatus = -1
        Else
            retStatus = 0
        End If
        checkPathLen = retStatus
    End Function

    ''' <summary>
    ''' Sets the shared demoversion flag, where 0 means full version, and returns it. A decoded
    ''' count of 0 unlocks everything, 1 opens activation, -1 (nothing stored) starts the trial at
    ''' 9, and any other count is shown and then saved one lower, e.g. 5 shows 5 and stores 4.
    ''' </summary>
    Public Function demoOrFullversion()

        Dim returnvalue As Double = -1
        demoversion = 1

        ' Without write access and without any stored count, the trial stays in demo mode and
        ' nothing is written.
        If writeAccess(Application.StartupPath(), False, True) = False And readRegSessions() = -1 Then
            demoversion = 1
            updateButtons(1)
            MsgBox("Please run DalleLix from a Windows user account with administrative rights to make use of all the features of this DalleLix trial version.", 64)
        Else


            returnvalue = readRegSessions()

            If returnvalue = 0 Then
                demoversion = 0
                updateButtons((returnvalue))

            ElseIf returnvalue = 1 Then
                demoversion = 1 'damit encode tut. wichtig.

                '->  starte form4
                EnterRndLicenseReg(1)
                updateButtons((returnvalue))

            ElseIf returnvalue = -1 Then
                SaveRegSessions(9)
                demoversion = 1
                updateButtons((9))
            Else
                updateButtons((returnvalue))
                returnvalue = returnvalue - 1
                SaveRegSessions(returnvalue)
                demoversion = 1
            End If
        End If

        demoOrFullversion = demoversion ' konstante fuer demo oder fullversion. aufruf aus frm datei enc
    End Function

    ''' <summary>
    ''' Returns the trimmed first line, or "-1" when the file is missing or reading fails; the
    ''' handler closes the file if a number was taken.
    ''' </summary>
    Public Function DateiRead(ByVal name) As String

        Dim free2 As Integer
        DateiRead = "-1"
        On Error GoTo Fehleraufgetreten

        If (Dir((name)) = "") Then
            DateiRead = "-1"
        Else
            free2 = FreeFile()
            FileOpen(free2, (name), OpenMode.Input)

            DateiRead = Trim(LineInput(free2))
            FileClose(free2)
        End If
Fehleraufgetreten:
        If free2 > 0 Then FileClose(free2)
    End Function

    ''' <summary>
    ''' Joins every trimmed line, each followed by CR LF; a missing or empty file returns Nothing,
    ''' because only datei is set to "-1".
    ''' </summary>
    Public Function DateiRead2(ByVal name) As String

        Dim free2 As Integer
        Dim datei As String
        datei = "-1"
        On Error GoTo Fehleraufgetreten

        If (Dir(name) = "") Then
            datei = "-1"
        Else
            free2 = FreeFile()
            FileOpen(free2, name, OpenMode.Input)
            ' The inner EOF check closes the file and leaves the function right after the last
            ' line.
            While Not EOF(free2)

                datei = Trim(LineInput(free2))
                DateiRead2 = DateiRead2 & datei & vbCr & vbLf

                If EOF(free2) Then
                    FileClose(free2)
                    Exit Function
                End If
            End While
            FileClose(free2)
        End If
Fehleraufgetreten:
    End Function

    ''' <summary>
    ''' Counts outside 0 to 11 are ignored. Each of the three writes has its own error label, so a
    ''' failed write at one place does not stop the others.
    ''' </summary>
    Public Sub SaveRegSessions(ByVal sessions As Long)

        Dim regtxtfreefile As Integer
        Dim content As String

        If (sessions < 0) Or (sessions > 11) Then
            Exit Sub
        End If

        ' Option Strict Off turns the sum into a string; with count 9 and a processor value of 0,
        ' the stored text is 12061976.
        content = sessions + Val(prozessorID()) + 12061967


        On Error GoTo Fehleraufgetreten2
        regtxtfreefile = FreeFile()
        FileOpen(regtxtfreefile, Application_UserAppDataPath() & "\SysCom Seteuro_AcL53.txt", OpenMode.Output)
        Print(regtxtfreefile, content)
        FileClose(regtxtfreefile)
Fehleraufgetreten2:

        On Error GoTo Fehleraufgetreten3
        regtxtfreefile = FreeFile()
        FileOpen(regtxtfreefile, Application.StartupPath & "\SysCom Seteuro_AcL53.txt", OpenMode.Output)
        Print(regtxtfreefile, content)
        FileClose(regtxtfreefile)
Fehleraufgetreten3:

        On Error GoTo Ende
        ' The default "-1" stands for a missing value, so the old entry is deleted only when one
        ' exists, then written anew.
        If GetSetting("tcnz2004z", "tcnz2004z", "sessions", "-1") <> "-1" Then
            DeleteSetting("tcnz2004z", "tcnz2004z", "sessions") 'delete (useless) hkeycurrentuser
        End If

        'complement windows user app applications with administrative app application
        SaveSetting("tcnz2004z", "tcnz2004z", "sessions", content)

Ende:
    End Sub

    ''' <summary>
    ''' Returns the decoded count from the first source that holds a value other than -1, trying the
    ''' app-data file, then the startup-folder file, then the registry; -1 means none was found.
    ''' </summary>
    Public Function readRegSessions() As Double

        'the windows registry is not secure enough to save sessions value. we save sessions in txt files, too.
        'henceforth a delete of the registry or the value itself will not give one extra start.

        Dim regtxtreadfreefile As Integer
        Dim content As String
        readRegSessions = -1
        ' The same file number serves both file reads, since each file is closed before the next
        ' is opened.
        regtxtreadfreefile = FreeFile()
        readRegSessions = -1

        On Error GoTo Fehleraufgetreten
        'ver2.591: file existence-check is a good newcomer.
        If Dir(Application_UserAppDataPath() & "\SysCom Seteuro_AcL53.txt") = "" Then
            Return -1
        End If

        FileOpen(regtxtreadfreefile, Application_UserAppDataPath() & "\SysCom Seteuro_AcL53.txt", OpenMode.Input)
        content = LineInput(regtxtreadfreefile)
        FileClose(regtxtreadfreefile)

        ' A stored "-1" or a read error moves on to the next source instead of being decoded.
        If Trim(content) = "-1" Or Val(content) = -1 Then
            GoTo Fehleraufgetreten
        Else
            ' Decoding reverses SaveRegSessions: 12061976 with a processor value of 0 yields 9.
            readRegSessions = ((Val(content)) - 12061967 - Val(prozessorID()))
            Return readRegSessions
        End If

Fehleraufgetreten:
        readRegSessions = -1
        On Error GoTo Fehleraufgetreten2
        If Dir(System.Windows.Forms.Application.StartupPath & "\SysCom Seteuro_AcL53.txt") = "" Then
            Return -1
        End If

        FileOpen(regtxtreadfreefile, System.Windows.Forms.Application.StartupPath & "\SysCom Seteuro_AcL53.txt", OpenMode.Input)
        content = LineInput(regtxtreadfreefile)
        FileClose(regtxtreadfreefile)

        If Trim(content) = "-1" Or Val(content) = -1 Then
            GoTo Fehleraufgetreten2
        Else

            readRegSessions = ((Val(content)) - 12061967 - Val(prozessorID()))
            Return readRegSessions
        End If


Fehleraufgetreten2:
        readRegSessions = -1
        On Error GoTo Ende

        ' When the setting is missing, GetSetting returns the "-1" default and the result stays
        ' -1.
        If GetSetting("tcnz2004z", "tcnz2004z", "sessions", "-1") = "-1" Then
            'essentially: as there is no reg key yet entered, we go with returning minus one.
        Else
            content = GetSetting("tcnz2004z", "tcnz2004z", "sessions", "-1")

            readRegSessions = ((Val(content)) - 12061967 - Val(prozessorID()))

        End If

Ende:
    End Function

End Class
End Namespace
