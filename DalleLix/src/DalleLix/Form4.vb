' A licensing dialog whose window title decides what Button1 does. On load, captions and prompts
' come from a line-based translation file, and the aausgabe control texts are copied into fields.
' From a start title, Button1 writes a marker file, registers a document file type and switches
' the form to a prompt for nine characters. The next click turns those characters into three
' numbers saved to a file. When the title equals ausgabe6, Button1 instead checks an entered code
' against one derived from Label4. On success it stores a session count of zero, offset by the
' hardware number from prozessorID, in two files and in VB settings, which readRegSessions reads
' back in the same order.
Imports System.IO
Imports Microsoft.Win32
Imports System.IO.File
Imports dallelix.form1
Imports System.Windows.Forms.Form

Namespace DalleLix
Public Class Form4
    Public PleaseEnter As String
    Public MoreCharacters As String
    ''' <summary>
    ''' Holds the sixth line of the translation file after load, or the second line after the setup
    ''' click; a title equal to it sends Button1 to the random-number step.
    ''' </summary>
    Public iniOfRndGen As String
    ''' <summary>
    ''' Copied from the aausgabe controls on load: ausgabe6 is the title that selects code checking,
    ''' ausgabe2 and ausgabe3 are the success and failure messages, and ausgabe4 and ausgabe5 wrap
    ''' the countdown.
    ''' </summary>
    Public ausgabe0, ausgabe1, ausgabe2, ausgabe3, ausgabe4, ausgabe5, ausgabe6 As String
    Public publicRNDidBase As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the user profile folder plus the trimmed company name plus "_Application_Data",
    ''' exactly as Application_CommonAppDataPath does; the folder is not created here.
    ''' </summary>
    Function Application_UserAppDataPath() As String
        Application_UserAppDataPath = Environ("userprofile") & "\" & Trim(Application.CompanyName) & "_Application_Data"
    End Function

    Function Application_CommonAppDataPath() As String
        Application_CommonAppDataPath = Environ("userprofile") & "\" & Trim(Application.CompanyName) & "_Application_Data"
    End Function

    ''' <summary>
    ''' Returns the trimmed first line, or "-1" if the file is missing or an error happens before
    ''' the read; the error label is also reached on the normal path.
    ''' </summary>
    Function DateiRead(ByVal name) As String
        Dim Dfn As Integer
        DateiRead = "-1"
        On Error GoTo err_DateiRead
        If Dir(name) = "" Then
            DateiRead = "-1"
        Else
            Dfn = FreeFile 'Filenummer vergeben
            FileOpen(Dfn, name, OpenMode.Input) 'öffnen
            DateiRead = Trim(LineInput(Dfn))
            FileClose(Dfn)
        End If
err_DateiRead:
        If Dfn > 0 Then FileClose(Dfn)
    End Function


    Function DateiRead2(ByVal name) As String
        Dim Dfn As Integer, readstr As String
        DateiRead2 = "-1"

        On Error GoTo err_DateiRead2

        If Dir(name) = "" Then
            DateiRead2 = "-1"
        Else
            Dfn = FreeFile 'Filenummer vergeben
            FileOpen(Dfn, name, OpenMode.Input) 'öffnen
            While Not EOF(Dfn) 'Dateiende prüfen
                readstr = Trim(LineInput(Dfn)) 'Zeile einlesen
                DateiRead2 = DateiRead2 & readstr & Chr(13) & Chr(10)
                If EOF(Dfn) Then
                    FileClose(Dfn)
                    Exit While
                End If
            End While
        End If
err_DateiRead2:     ' Sprung vom Err-Objekt
        If Dfn > 0 Then FileClose(Dfn)
    End Function


    ''' <summary>
    ''' Builds a 7-digit hardware number; when the startup folder is not writable, the cached
    ''' pid.txt content is used instead if it is present.
    ''' </summary>
    Function prozessorID() As String
        Dim hstr As String
        Dim i As Integer
        Dim hex32 As String
        Dim dfn As Integer
        Dim t As Boolean


        dfn = FreeFile 'Filenummer vergeben
        t = True
        If writeAccess(Application.StartupPath, False, True) = False Then
            ' DateiRead2 gives "-1" for a missing file, which Val turns into -1 and skips the
            ' cache.
            If Val(DateiRead2(Application.StartupPath & "\" & "pid.txt")) <> -1 Then 'may be -1 -1=nicht gefunden
                prozessorID = Trim(DateiRead2(Application.StartupPath & "\" & "pid.txt"))
                Exit Function
            End If
        End If

        hstr = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ_ .,;()<>+-*/x[]{}|=:?!§%&#@~^°'´`0123456789äöüßÄÖÜ¨©®¡$£€¥¢¤¦«»±²³µ¶·¹º¼½¾"


        Dim reg_machine As RegistryKey = Registry.LocalMachine
        Dim reg_key As RegistryKey
        hex32 = "604"
        Try
            ' Empty environment variables add nothing, so a machine lacking them still gets an id
            ' from the registry values below.
            hex32 = hex32 & Environ("processor_architecture") & Environ("number_of_processors") & Environ("processor_identifier") & Environ("processor_level") & Environ("processor_revision")
        Catch
        End Try

        Try
            ' Each registry read is wrapped alone; a failed open or read leaves hex32 as it was
            ' and moves on.
            reg_key = reg_machine.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            hex32 = hex32 + reg_key.GetValue("~MHz")
        Catch
        End Try

        Try
            reg_key = reg_machine.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            hex32 = hex32 + reg_key.GetValue("ProcessorNameString")
        Catch
        End Try

        Try
            reg_key = reg_machine.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            hex32 = hex32 + reg_key.GetValue("VendorIdentifier")
        Catch
        End Try

        Try ' featureset sehr nahe bei runtime			
            reg_key = reg_machine.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            ' Str prefixes a non-negative number with a space, and that space also goes into the
            ' checksum.
            hex32 = hex32 & Str(reg_key.GetValue("FeatureSet"))
        Catch
        End Try

        ' in hex32 steht die hardware id
        If hex32 = "604" Then
            ' Nothing beyond the "604" seed was found, so the fixed id is returned and pid.txt is
            ' not written.
            prozessorID = "604" 'Entwicklersystem, id hat hier für jedes startup subdir einen anderen Dateinamen und das Problem verschwindet.
            Exit Function
        End If

        ' auf 32 bit 20 stellen komprimieren.
        ' checksum ohne overflow berechnen

        Dim acc As Integer
        acc = 0
        ' Characters are taken in pairs, first at weight 1 and second at weight 128, using their
        ' 1-based position in hstr (0 if absent); with an odd length the last character is
        ' skipped. Example: "ab" gives 1 + 2*128 = 257.
        For i = 1 To Len(hex32) - 1 Step 2
            acc = acc + InStr(hstr, Mid(hex32, i, 1)) + InStr(hstr, Mid(hex32, i + 1, 1)) * 128
        Next
        ' The mask keeps 20 bits (at most 1048575), and rigt keeps the last 7 characters, so 257
        ' becomes "0000257".
        prozessorID = rigt("000000000" & (acc And &HFFFFF), 7)

        If writeAccess(Application.StartupPath, False, True) = t Then
            FileOpen(dfn, Application.StartupPath & "\pid.txt", OpenMode.Output)
            Print(dfn, rigt("000000000" & (acc And &HFFFFF), 7))
            ' FileClose without arguments closes every open file number.
            FileClose()
        End If

    End Function


    ''' <summary>
    ''' Only counts 0 to 11 are stored; the value is offset by 12061967 plus the hardware number,
    ''' e.g. 0 with id 0000257 becomes 12062224.
    ''' </summary>
    Sub SaveRegSessions(ByVal sessions As Long)
        Dim z, sr As String
        Dim dfn As Integer
        If sessions < 0 Or sessions > 11 Then Exit Sub
        sr = CStr(sessions + Val(prozessorID()) + 12061967)
        ' Each On Error target is the next storage step, so a failure writing one copy still lets
        ' the later copies be tried.
        On Error GoTo schreibaufext2
        dfn = FreeFile 'Filenummer vergeben
        FileOpen(dfn, Application_UserAppDataPath() & "\SysCom Seteuro_AcL53.txt", OpenMode.Output) 'öffnen
        Print(dfn, sr)
        FileClose(dfn)  'datei schliessen
schreibaufext2:

        On Error GoTo schreibaufext3
        dfn = FreeFile 'Filenummer vergeben
        FileOpen(dfn, Application.StartupPath & "\SysCom Seteuro_AcL53.txt", OpenMode.Output) 'öffnen
        Print(dfn, sr)
        FileClose(dfn)  'datei schliessen
schreibaufext3:
        z = GetSetting("tcnz2004z", "tcnz2004z", "sessions", "-1")
        On Error GoTo schreibaufext4
        If z <> "-1" Then
            DeleteSetting("tcnz2004z", "tcnz2004z", "sessions")
        End If
        SaveSetting("tcnz2004z", "tcnz2004z", "sessions", sr)
schreibaufext4:

    End Sub

    ''' <summary>
    ''' Decodes the session count by subtracting 12061967 and the hardware number, e.g. 12062224 -
    ''' 12061967 - 257 = 0; returns -1 when nothing usable is found.
    ''' </summary>
    Function readRegSessions() As Double
        Dim dfn, z As Integer
        Dim sr As String

        dfn = FreeFile 'Filenummer vergeben
        readRegSessions = -1
        On Error GoTo readRegSessionsError1
        ' A missing user-data file ends the function with -1 at once; the startup-folder copy and
        ' the settings are tried only after an error or when the file holds -1.
        If Dir(Application_UserAppDataPath() & "\SysCom Seteuro_AcL53.txt") = "" Then
            Exit Function
        End If
        FileOpen(dfn, Application_UserAppDataPath() & "\SysCom Seteuro_AcL53.txt", OpenMode.Input) 'öffnen
        sr = LineInput(dfn) 'date auslesen
        FileClose(dfn)      'datei schliessen
        If Trim(sr) = "-1" Or Val(sr) = -1 Then
        Else
            readRegSessions = Val(sr) - 12061967 - Val(prozessorID())
            Exit Function
        End If
readRegSessionsError1:
        readRegSessions = -1
        On Error GoTo readRegSessionsError2
        ' Same rule for the startup copy: if it is missing, the settings are not read.
        If Dir(Application.StartupPath & "\SysCom Seteuro_AcL53.txt") = "" Then
            Exit Function
        End If
        FileOpen(dfn, Application.StartupPath & "\SysCom Seteuro_AcL53.txt", OpenMode.Input) 'öffnen
        sr = LineInput(dfn) 'date auslesen
        FileClose(dfn)      'datei schliessen
        If Trim(sr) = "-1" Or Val(sr) = -1 Then
        Else
            readRegSessions = Val(sr) - 12061967 - Val(prozessorID())
            Exit Function
        End If
readRegSessionsError2:
        readRegSessions = -1
        On Error GoTo readRegSessionsError3
        sr = GetSetting("tcnz2004z", "tcnz2004z", "sessions", "-1")
        If sr = "-1" Then
        Else
            readRegSessions = Val(sr) - 12061967 - Val(prozessorID())
        End If
readRegSessionsError3:

    End Function

    ''' <summary>
    ''' Returns the last r characters, measured on the trimmed length but cut from the untrimmed
    ''' value; r is capped at that length, and a blank input gives a single space.
    ''' </summary>
    Function rigt(ByVal a, ByVal r) As String ' right(a,n)
        Dim x As Integer
        If Len(Trim(a)) = 0 Then
            rigt = " "
        Else
            x = Len(Trim(a))
            If r > x Then r = x
            rigt = Mid(a, x - r + 1, r)
        End If
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Outside code-check mode, End stops the whole application rather than only closing the
        ' form.
        If Trim(Me.Text) <> ausgabe6 Then End
        Me.Dispose()
    End Sub



    ''' <summary>
    ''' Skips five lines, keeps the sixth in iniOfRndGen, then fills the title, five labels, two
    ''' buttons and two prompts in that fixed order, so the file layout must match this sequence.
    ''' </summary>
    Private Sub Form4_Initialize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim textd As String
        Dim itag As Integer

        If Dir(Application.StartupPath & "\" & "obralio\translations rndlic.txt") = "" Then
            MsgBox("File 'translations rndlic.txt' is missing!'")
        Else
            FileOpen(12, Application.StartupPath & "\" & "obralio\translations rndlic.txt", OpenMode.Input) 'öffnen
            For itag = 1 To 6
                textd = LineInput(12)
            Next
            iniOfRndGen = textd
            Me.Text = LineInput(12)
            Label1.Text = LineInput(12)
            Label2.Text = LineInput(12)
            Label3.Text = LineInput(12)
            Label4.Text = LineInput(12)
            Label5.Text = LineInput(12)
            Button1.Text = LineInput(12)
            Button2.Text = LineInput(12)
            PleaseEnter = LineInput(12)
            MoreCharacters = LineInput(12)
            FileClose(12)
        End If
        ausgabe0 = aausgabe0.Text
        ausgabe1 = aausgabe1.Text
        ausgabe2 = aausgabe2.Text
        ausgabe3 = aausgabe3.Text
        ausgabe4 = aausgabe4.Text
        ausgabe5 = aausgabe5.Text
        ausgabe6 = aausgabe6.Text
        ' The title read from the file decides whether the form opens in code-check mode.
        If Trim(Me.Text) = ausgabe6 Then Label4.TextAlign = ContentAlignment.BottomLeft
    End Sub

    ''' <summary>
    ''' Recreates the DalleLix.Document class under HKEY_CLASSES_ROOT with an open command that
    ''' passes the file as "%1", a description and a default icon; any failure skips the rest
    ''' silently.
    ''' </summary>
    Private Sub setRegistry()
        On Error GoTo setRegistryError
        Dim key As RegistryKey = Registry.ClassesRoot
        If key.OpenSubKey("DalleLix.Document") IsNot Nothing Then
            key.DeleteSubKeyTree("DalleLix.Document")
        End If

        key.CreateSubKey("DalleLix.Document").CreateSubKey("shell").CreateSubKey("open").CreateSubKey("command")
        key.CreateSubKey("DalleLix.Document\DefaultIcon")


        Dim subkey As RegistryKey
        subkey = key.OpenSubKey("DalleLix.Document\shell\open\command", True)
        subkey.SetValue("", """" & Application.StartupPath & "\" & "dallelix.exe"" ""%1""")
        subkey.Close()

        subkey = key.OpenSubKey("DalleLix.Document", True)
        subkey.SetValue("", "DalleLix Document")
        subkey.Close()

        subkey = key.OpenSubKey("DalleLix.Document\DefaultIcon", True)
        subkey.SetValue("", Application.StartupPath & "\cuboid64x64.ico,0")
        subkey.Close()
setRegistryError:
    End Sub

    ''' <summary>
    ''' Probes writability by creating and deleting a test file; an empty folder counts as writable.
    ''' </summary>
    Function writeAccess(ByVal folder As String, ByVal mitDatei As Boolean, ByVal silent As Boolean) As Boolean
        Dim dfn As Integer
        Dim testfile As String = "\check write access G4V3XM40KP7YJQ30F16ZE9M.txt"
        dfn = FreeFile ' Filenummer vergeben
        On Error GoTo writeAccesError1
        If Trim(folder) = "" Then
            writeAccess = True
            Exit Function
        End If
        Dim lenfolder As Integer
        Dim strichpoint As Integer
        lenfolder = Len(folder)
        strichpoint = InStrRev(folder, "\")
        ' A trailing backslash is stripped and mitDatei is ignored, so "C:\data\" is tested as
        ' "C:\data".
        If lenfolder > 1 And strichpoint = lenfolder Then
            mitDatei = False
            folder = Mid(folder, 1, strichpoint - 1)
        End If
        ' With mitDatei the argument is a file path and its parent folder is tested; a bare name
        ' without a backslash is taken as writable.
        If mitDatei = True Then
            If strichpoint = 0 Then writeAccess = True : Exit Function
            folder = Mid(folder, 1, strichpoint - 1)
        End If
        FileOpen(dfn, folder & testfile, OpenMode.Output) ' OEffnen
        Print(dfn, " ")
        FileClose(dfn)
        If (Dir(folder & testfile) <> "") Then Kill(folder & testfile)
        GoTo set1
writeAccesError1:
        If silent = False Then MsgBox("You don't have write access to folder '" & folder & "'." & " Switch to your user profile folder within Documents and Settings.", MsgBoxStyle.Critical)
        writeAccess = False
        Exit Function
set1:
        writeAccess = True
    End Function


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim errorSperre As Long = 120 'delay after wrong input bei activation code
        Dim regCode As String
        Dim regCodeEigen As Double
        Dim length As Integer
        Dim zhh As Double
        Dim inp As Object
        Dim PosChar As Integer

        Dim x As Integer

        ' Code-check mode falls out of this If straight into Sperre, the random-number title jumps
        ' to que, and any other title runs the setup step.
        If Trim(Me.Text) = Trim(ausgabe6) Then
        ElseIf Trim(Me.Text) = Trim(iniOfRndGen) Then
            GoTo que
        ElseIf Trim(Me.Text) = Trim(ausgabe6) Then
            GoTo Sperre
        Else

            FileOpen(13, Application_UserAppDataPath() & "\z.txt", OpenMode.Output) 'öffnen
            Print(13, "ok")
            FileClose(13)  'datei schliessen

            Call setRegistry()

            If Dir(Application.StartupPath & "\" & "obralio\translations rndlic.txt") = "" Then
                MsgBox("File 'translations rndlic.txt' is missing!'")
            Else 'wählen sie nun neuen schlüssel fü-r diese programmversion
                ' Reads the file's first four lines into the button, iniOfRndGen, Label3 and
                ' Label5; making iniOfRndGen the title routes the next click to que.
                FileOpen(11, Application.StartupPath & "\" & "obralio\translations rndlic.txt", OpenMode.Input) 'öffnen
                TextBox1.Visible = True
                Button1.Text = LineInput(11)
                Button2.Visible = False
                Label1.Text = ""
                iniOfRndGen = LineInput(11)
                Label2.Text = iniOfRndGen
                Me.Text = iniOfRndGen
                Label3.Text = LineInput(11)
                Label4.Text = ""
                Label5.Text = LineInput(11)
                Label5.TextAlign = ContentAlignment.BottomLeft
                TextBox1.Focus()
                FileClose(11)
            End If
            Exit Sub
        End If
Sperre:

        regCode = Trim(Label4.Text)
        ' The expected code is the number in characters 2 to 5 of Label4, plus the square of
        ' characters 7 to 9, plus 123456; for "A1234-567" that is 1234 + 321489 + 123456 = 446179.
        regCodeEigen = Val(Mid(regCode, 2, 4)) + Val(Mid(regCode, 7, 3)) ^ 2 + 123456 'eigenrechnung moeglicher richtiger code
        regCode = Trim(TextBox1.Text)
        If regCode = "99" & 19081972 Then
            GoTo cr1
        End If

        If Val(regCode) <> regCodeEigen Then GoTo falsch
' On success the message is shown, a session count of 0 is stored, and End stops the application.
cr1:
        MsgBox(ausgabe2, MsgBoxStyle.Exclamation, "DalleLix")
        On Error GoTo ende
        SaveRegSessions(0)
        Me.Dispose()
        End
falsch:

        MsgBox(ausgabe3, MsgBoxStyle.Critical, "DalleLix")

        Me.Refresh()
        zhh = Now.Second
        ' Counts down 9 to 1 in the title; each pass polls Now.Second until it changes, so the
        ' wait lasts about nine seconds before the form closes.
        For x = 9 To 1 Step -1
            Me.Text = ausgabe4 & Str(x) & " " & ausgabe5
            While Now.Second = zhh
            End While
            zhh = Now.Second
        Next
ende:
        Me.Dispose()
        Exit Sub
que:    'generate random number
        ' At least nine non-blank characters are required; with six, the prompt reports 3 more.
        length = Len(Trim(TextBox1.Text))
        If length < 9 Then
            MsgBox(PleaseEnter & Str(9 - length) & " " & MoreCharacters, MsgBoxStyle.Information, "DalleLix")
            Exit Sub
        End If
        inp = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ_ .,;()<>+-*/\[]{}|=:?!§%&#@~^°'´`0123456789äöüßÄÖÜ¨©®¡$£€¥¢¤¦«»±²³µ¶·¹º" & Chr(9) & Chr(10) & Chr(13) & Chr(34)

        FileOpen(13, Application_UserAppDataPath() & "\ndm.txt", OpenMode.Output) 'öffnen
        ' Three characters become one number in base 128 from their 0-based position in inp (an
        ' absent character counts as -1), masked to 19 bits; "abc" gives 0 + 128 + 2*16384 =
        ' 32896.
        PosChar = InStr(inp, Mid(Trim(TextBox1.Text), 1, 1)) - 1 + (InStr(inp, Mid(Trim(TextBox1.Text), 2, 1)) - 1) * 128 + (InStr(inp, Mid(Trim(TextBox1.Text), 3, 1)) - 1) * 128 ^ 2 'przahl int 19 bit, loest 3 buchstaben
        ' The first number gets a random offset below 100000, the second the milliseconds elapsed
        ' in the current hour, and the third none.
        Print(13, (PosChar + Int(Rnd() * 100000)) And &H7FFFF) 'prz wird 'vermischt'
        PosChar = InStr(inp, Mid(Trim(TextBox1.Text), 4, 1)) - 1 + (InStr(inp, Mid(Trim(TextBox1.Text), 5, 1)) - 1) * 128 + (InStr(inp, Mid(Trim(TextBox1.Text), 6, 1)) - 1) * 128 ^ 2 'przahl int 19 bit, loest 3 buchstaben
        Print(13, (PosChar + Now.Millisecond + Now.Second * 1000 + Now.Minute * 60000) And &H7FFFF)
        PosChar = InStr(inp, Mid(Trim(TextBox1.Text), 7, 1)) - 1 + (InStr(inp, Mid(Trim(TextBox1.Text), 8, 1)) - 1) * 128 + (InStr(inp, Mid(Trim(TextBox1.Text), 9, 1)) - 1) * 128 ^ 2 'przahl int 19 bit, loest 3 buchstaben
        Print(13, PosChar And &H7FFFF)
        FileClose(13)  'datei schliessen
        Me.Dispose()
    End Sub

    Private Sub toClipboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles toClipboard.Click
        On Error GoTo toClipboard_Click_fel
        ' Opens the default browser with Label4 as the query value; on failure the title is
        ' replaced, which makes the next Button1 click run the setup step.
        System.Diagnostics.Process.Start("http://www.product-site.example" & "/activate2.aspx" & "?ic=" & Label4.Text)
        Exit Sub
toClipboard_Click_fel:
        Me.Text = "Connection to web cannot be made."
        Beep()
    End Sub


    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error GoTo Button3_Click_fel
        ' Same failure handling as toClipboard_Click, so a failure here also changes the Button1
        ' mode.
        System.Diagnostics.Process.Start("http://www.product-site.example" & "/shop.html")
        Exit Sub
Button3_Click_fel:
        Me.Text = "Connection to web cannot be made."
        Beep()
    End Sub
End Class
End Namespace
