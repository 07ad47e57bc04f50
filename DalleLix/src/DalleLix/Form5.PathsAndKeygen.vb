' Handles the DalleLix form's file and key chores. It remembers the last used folder in small
' files under the per-user application data folder and checks write access by creating and
' deleting a probe file. It creates the user's data and document folders, and persists the random
' state in ndm.txt. It also generates, saves and loads keys through Text1, filters that text box,
' loads the HTML templates and lays out the controls on resize. rndToDisc and rndFromDisc must
' keep the same field order, and keygen saves a key in the code page that ladeKey reads it back
' with.
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Diagnostics

Namespace DalleLix
Partial Public Class Form5
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Stores the folder part of pfad in the application data file dirdatei. It drops the last
    ''' backslash and everything after it, so "C:\a\b.txt" is stored as "C:\a". With no backslash,
    ''' an empty line is stored.
    ''' </summary>
    Private Sub StorePath(ByVal dirdatei, ByVal pfad)
        On Error GoTo fertig
        Dim i As Integer
        Dim z As Integer
        Dim p As Integer = 0
        i = 0
        i = Len(Trim(pfad))
        Do While i >= 1
            ' Scanning from the end, the p = 0 test keeps only the first hit, which is the last
            ' backslash.
            If p = 0 And Mid(Trim(pfad), i, 1) = "\" Then p = i - 1
            i -= 1
        Loop
        pfad = Mid(Trim(pfad), 1, p)
        'Open a file to output data to.
        z = FreeFile()
        FileOpen(z, Application.UserAppDataPath & "\" & dirdatei, OpenMode.Output)
        Print(z, Mid(Trim(pfad), 1, p))
        FileClose(z)
' The label is reached on success and on error, so FileClose() closes every open file either way.
fertig:
        FileClose()
    End Sub
    ''' <summary>
    ''' Returns True if a probe file can be created in folder, and also for a blank folder. When
    ''' mitDatei is set, the last path component is a file name and is cut off first.
    ''' </summary>
    Public Function writeAccess(ByVal folder As String, ByVal mitDatei As Boolean, ByVal silent As Boolean) As Boolean
        ' schreibrecht ermittlen!
        ' ist zu lang wenn unicode name
        Dim f As Integer
        Dim l As Integer
        Dim lx As Integer
        Dim ergebnis As Boolean
        Dim tdy As String
        f = FreeFile()
        ergebnis = True
        tdy = "\check write access G4V3XM40KP7YJQ30F16ZE9M.txt"
        On Error GoTo nichtz
        If Trim(folder) = "" Then Return True
        l = Len(folder)
        lx = InStrRev(folder, "\", -1)
        ' A trailing backslash means folder is already a directory: "C:\data\" becomes "C:\data"
        ' and mitDatei is ignored.
        If l > 1 And lx = l Then
            mitDatei = False
            folder = Mid(folder, 1, lx - 1)
        End If
        If mitDatei = True Then
            ' die letzte komponente vom pfad ist die datei => abtrennen!
            If lx = 0 Then Return True
            folder = Mid(folder, 1, lx - 1)
        End If

        ' versuche eine datei im datenverzeichnis anzulegen und lösche sie wieder
        FileOpen(f, folder & tdy, OpenMode.Output)
        Print(f, " ")
        FileClose(f)
        ' The probe is deleted again, so a successful check leaves the folder unchanged.
        If Dir(folder & tdy) <> "" Then Kill(folder & tdy)
        Return ergebnis
' Any failure while opening, writing or deleting the probe lands here and counts as no write
' access.
nichtz:
        If Not silent Then
            MsgBox("You don't have write access to folder '" & folder & "'.", MsgBoxStyle.Exclamation, "DalleLix")
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the "My DalleLixs" folder under the user profile, creating it if needed. If any step
    ''' raises, it returns the profile folder itself.
    ''' </summary>
    Public Function MKmyDocuments() As String
        ' erzeuge einen Ordner für dokumente wenn noch nicht vorhanden....
        On Error GoTo skip
        Dim MyD As String
        MyD = Environ("userprofile")
        If System.IO.Directory.Exists(MyD) = False Then
            MkDir(Environ("userProfile"))
        End If
        If Not System.IO.Directory.Exists(MyD & "\My DalleLixs") Then
            MkDir(MyD & "\My DalleLixs")
            Return MyD & "\My DalleLixs"
        Else
            If Not System.IO.Directory.Exists(Environ("userprofile") & "\My DalleLixs") Then
                MkDir(Environ("userprofile") & "\My DalleLixs")
                Return Environ("userprofile") & "\My DalleLixs"
            End If
        End If
        If Not System.IO.Directory.Exists(MyD & "\My DalleLixs") Then GoTo skip
        Return MyD & "\My DalleLixs"
skip:
        Return Environ("userprofile")
    End Function

    ''' <summary>
    ''' Returns the folder saved by StorePath under dirdatei. A missing file, the marker text "no
    ''' folder" or any read error falls through to MKmyDocuments.
    ''' </summary>
    Public Function SetPath(ByVal dirdatei) As String
        Dim pfad As String = "c:"
        Dim z As Integer = FreeFile()
        On Error GoTo useplan2
        If Dir(Application.UserAppDataPath & "\" & dirdatei) = "" Then GoTo only1
        FileOpen(z, Application.UserAppDataPath & "\" & dirdatei, OpenMode.Input)
        ' The stored folder is read back as it was written, case included.
        pfad = Trim(LineInput(z))
        FileClose(z)
        If pfad = "no folder" Then GoTo machwas

        Return pfad
' All three labels share one fallback, and FileClose(z) releases the handle if the error happened
' after opening.
only1:
machwas:
useplan2:
        FileClose(z)
        On Error GoTo skip
        pfad = MKmyDocuments()
        Return pfad
skip:
    End Function

    ''' <summary>
    ''' Opens the shop page with the system's default URL handler. If that fails, the window title
    ''' shows the error and a beep sounds.
    ''' </summary>
    Private Sub showShop()
        ' url aufrufen...
        On Error GoTo nochnet
        Process.Start("http://www.vendor-shop.example/shop.html")
        Exit Sub
nochnet:
        Me.Text = "Connection to web cannot be made."
        Beep()
    End Sub

    ''' <summary>
    ''' Writes rr, seed1 and seed2 to ndm.txt, in the same order rndFromDisc reads them back.
    ''' </summary>
    Function rndToDisc()
        On Error GoTo nixdrin
        ' turn working random key into disc to remember for next start.
        FileOpen(7, Application_UserAppDataPath() & "\ndm.txt", OpenMode.Output)
        Print(7, rr)
        Print(7, seed1)
        Print(7, seed2)
        FileClose(7)
nixdrin:
        FileClose()
    End Function

    ''' <summary>
    ''' Restores rr, seed1 and seed2 from ndm.txt and then reseeds Rnd from seed1 mixed with the
    ''' current millisecond. A missing file leaves all three values unchanged.
    ''' </summary>
    Function rndFromDisc()
        On Error GoTo nixda
        Dim seedh As Long
        If Dir(Application_UserAppDataPath() & "\ndm.txt") = "" Then GoTo nixda
        FileOpen(7, Application_UserAppDataPath() & "\ndm.txt", OpenMode.Input)
        Input(7, rr)
        Input(7, seed1)
        Input(7, seed2)
        FileClose(7)
        seedh = seed1
        Randomize(seedh Xor Now.Millisecond)
        ' rr is replaced with the seconds since midnight plus up to 299999. At 01:02:03 this is
        ' 3723 plus Rnd(1) * 300000, cut to a whole number.
        rr = Now.Second + Now.Minute * 60 + Now.Hour * 3600 + Int(Rnd(1) * 300000)
nixda:
        FileClose()
    End Function

    ''' <summary>
    ''' Draws a uniform index 0..anzahl-1 by rejection sampling. For anzahl = 109, UInteger.MaxValue
    ''' Mod 109 is 74, so grenze is 4294967221, a multiple of 109. The 75 values at or above it are
    ''' redrawn, so no remainder is favoured.
    ''' </summary>
    Private Shared Function zufallsIndex(ByVal anzahl As Integer) As Integer
        ' gleichverteilte zahl 0 .. anzahl-1 aus kryptografischer quelle
        Dim buf(3) As Byte
        Dim grenze As UInteger = UInteger.MaxValue - (UInteger.MaxValue Mod CUInt(anzahl))
        Dim wert As UInteger
        Using rng As New RNGCryptoServiceProvider()
            Do
                rng.GetBytes(buf)
                wert = BitConverter.ToUInt32(buf, 0)
            Loop While wert >= grenze
        End Using
        Return CInt(wert Mod CUInt(anzahl))
    End Function

    ''' <summary>
    ''' The i = 1 path loads a key, and i = 2 saves the current Text1 key. Any other i generates i
    ''' random characters, shows them and saves them if the user answers Yes.
    ''' </summary>
    Function keygen(ByVal i)
        Dim alpha
        Dim a
        Dim st As Integer
        Dim ende
        Dim oldkey
        If i = 2 Or i = 1 Then
            oldkey = Text1.Text
            GoTo loadnow
        End If
        alpha = "abcdefghijklmnopqrstuvwxyzäöüßABCDEFGHIJKLMNOPQRSTUVWXYZÄÖÜ1234567890£§$%&=+-*^/\()<>[]{}_~#²|@³ ?!:,;.'`´°*1234"
        oldkey = ""
        For st = 1 To CInt(i)
            ' Gives a one-based position from 1 to 109 in alpha for Mid.
            a = zufallsIndex(109) + 1
            oldkey += Mid(alpha, a, 1)
        Next
        Text1.Text = oldkey
        ' length checking
        ende = oldkey
        If Len(ende) > 256 Then
            ' Only a preview is cut down: keys longer than 256 characters are shown as their first
            ' 256 plus a marker, while Text1 keeps the full key.
            ende = LSet(Trim(oldkey), 256) & " [ . . . ]"
        End If
        alpha = MsgBox(trans(117) & vbCr & vbCr & ende & Chr(13) & Chr(13) & trans(118) & Chr(13) & Chr(13) & trans(121), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, trans(122))
        If Not alpha = MsgBoxResult.Yes Then Exit Function
        i = 2
loadnow:
        ' Keys shorter than 32 characters are refused for saving, the same threshold
        ' Text1_TextChanged reports.
        If i = 2 And Len(oldkey) < 32 Then
            Me.Text = trans(123)
            Beep()
            Exit Function
        End If
        ' The dialog caption is trans(115) for loading and trans(116) for saving. A blank result
        ' means the dialog was cancelled.
        alpha = brows(trans(i + 114), i, ".txt", "k.txt")
        If Trim(alpha) = "" Then
            Me.Text = trans(105)
            Beep()
            Exit Function
        End If
        If i = 2 Then
            ' One byte a character, in the code page through which ladeKey's Chr reads it back.
            File.WriteAllText(alpha, oldkey & vbCrLf, Encoding.GetEncoding(Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage))
            Me.Text = trans(125)
            ' The saved path also becomes the default key file, as it does after loading.
            saveDefaultKey(alpha)
            Exit Function
        End If
        If i = 1 Then
            ladeKey(alpha)
            saveDefaultKey(alpha)
        End If
        FileClose(9)
        i = 1
        Me.Text = trans(126)
    End Function
    ''' <summary>
    ''' Removes line feeds and carriage returns from the key and reports its trimmed length. Below
    ''' 32 it shows how many characters are missing. From 32 to 1023 it shows length times 6, so 40
    ''' characters show 240. From 1024 on it shows the length.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        Dim gl As Integer
        Dim was
        Dim neu
        gl = 0
        If Trim(Text1.Text) = "" Then Exit Sub
        neu = ""
        was = Text1.Text
        If Len(was) = 0 Then Exit Sub

        For ds As Integer = 1 To Len(was)
            gl = AscW(Mid(was, ds, 1))
            If gl <> 10 And gl <> 13 Then
                neu = neu + ChrW(gl)
            End If
        Next
        was = neu
        Text1.Text = neu
        gl = Len(Trim(Text1.Text))
        If gl < 32 Then
            Me.Text = trans(298) & " " & (32 - gl) & " " & trans(301)
            Exit Sub
        End If
        ' lange kennwörter!
        If gl > 31 And gl < 1024 Then
            Me.Text = trans(302) & Str(gl * 6) & trans(303)
            Exit Sub
        End If
        If gl > 1023 Then
            Me.Text = trans(312) & Str(gl)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Keeps only characters whose Asc code is above 31 and writes them to Text1. A non-blank stri
    ''' is filtered instead of the trimmed text box content.
    ''' </summary>
    Private Sub steuerzeichenFiltern(ByVal stri)
        Dim ds As Integer
        Dim neu As String
        Dim msg As String = ""
        If Len(Trim(Text1.Text)) = 0 And Len(stri) = 0 Then Exit Sub

        neu = Trim(Text1.Text)
        If Len(Trim(stri)) > 0 Then neu = stri
        For ds = 1 To Len(neu)
            If Asc(Mid(neu, ds, 1)) > 31 Then
                msg &= Mid(neu, ds, 1)
            End If
        Next
        Text1.Text = msg
    End Sub

    ''' <summary>
    ''' Reads one HTML template into HTMvorlage. HTM 0 or 1 selects the hta or htm file, and algo
    ''' "700" or "622" selects variant 5 or 6. Only these four combinations set pfad.
    ''' </summary>
    Private Sub ladeHtmlVorlagen2(ByVal algo As String, ByVal HTM As Integer)
        Dim stream As System.IO.FileStream
        Dim reader As System.IO.StreamReader
        Dim pfad As String
        FileClose()
        If HTM = 0 And algo = "700" Then pfad = Application.StartupPath & "\html\hta5.htb"
        If HTM = 1 And algo = "700" Then pfad = Application.StartupPath & "\html\htm5.htb"
        If HTM = 0 And algo = "622" Then pfad = Application.StartupPath & "\html\hta6.htb"
        If HTM = 1 And algo = "622" Then pfad = Application.StartupPath & "\html\htm6.htb"
        stream = New System.IO.FileStream(pfad, IO.FileMode.Open, IO.FileAccess.Read)
        ' The ANSI default encoding is used unless the file starts with a byte order mark.
        reader = New System.IO.StreamReader(stream, System.Text.Encoding.Default, True)
        HTMvorlage = reader.ReadToEnd.ToString
        reader.DiscardBufferedData()
        reader.Close()
    End Sub

    Private Sub Form5_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Scale(1.0F)
        Me.SetAutoScrollMargin(0, 0)

        Dim b As Long
        Dim H As Long
        Dim p As Long
        b = Me.Width
        H = Me.Height
        If H < 515 Then Label3.Visible = False
        ' Assigning to Long rounds the result. At width 1000, GroupBox3 starts at x = 262.
        p = (b - 470) / 2 - 3
        ' On wide windows, H grows by 88, which moves every control placed below this point
        ' further down.
        If b > 985 Then
            H += 88
            GroupBox3.Location = New System.Drawing.Point(p, H - 212)
        Else
            GroupBox3.Location = New System.Drawing.Point(p, H - 132)
        End If
        Text1.Width = b - 148
        Textzwei.Width = b - 85
        Textzwei.Height = H - 388
        Label1.Width = b - 66
        Label2.Width = b - 66
        Label1.Height = H - 362
        toinputbox.Width = b - 47
        ' The two halves share the width. At width 1000, p is 478, so both boxes are 474 wide and
        ' clearbox starts at x = 499.
        p = CDbl(b - 44) / 2
        boxtoclip.Width = p - 4
        boxtoclip.Location = New Point(20, H - 252)
        clearbox.Width = p - 4
        clearbox.Location = New Point(p + 21, H - 252)
        GroupBox1.Location = New Point(32, H - 218)
        GroupBox2.Location = New Point(b - 262, H - 218)


        ' Splits the width into three columns. At width 1000, (956 / 3) rounds to 319, giving
        ' buttons 315 wide at x = 20, 339 and 658.
        p = (b - 44) / 3
        tokeyfield.Width = p - 4
        loadkey.Width = p - 4
        loadkey.Location = New Point(p + 20, 16)
        generateRND.Width = p - 4
        generateRND.Location = New Point(p * 2 + 20, 16)
        keytoclip.Width = p - 4
        savekey.Width = p - 4
        savekey.Location = New Point(p + 20, 65)
        clearkey.Width = p - 4
        clearkey.Location = New Point(p * 2 + 20, 65)


    End Sub

    ''' <summary>
    ''' If the application data path contains a "\Sample Vendor Ltd\" segment, returns that path up
    ''' to and including the backslash, followed by "Sample Vendor Ltd - DalleLix". Otherwise it
    ''' returns the same profile-based folder that MKuserFolder creates.
    ''' </summary>
    Public Function searchUserDir() As String
        ' form7 should give same answer. monitor any change!
        Dim x As String
        Dim z As String = Environ("userprofile") & "\" & Trim(Application.CompanyName) & "_Application_Data"
        Dim pos As Integer
        x = Application.UserAppDataPath
        pos = InStr(x, "\Sample Vendor Ltd\")
        If pos > 1 Then
            x = Mid(Application.UserAppDataPath, 1, pos) & "Sample Vendor Ltd - DalleLix"
            Return x
        End If
        Return z
    End Function

    ''' <summary>
    ''' Creates the per-user data folder and fills it from the "user" folder under the startup path.
    ''' A missing a.txt marks the folder as not yet filled.
    ''' </summary>
    Private Sub MKuserFolder()
        Dim startup As String = Application.StartupPath & "\user"
        Dim neu As String = Environ("userprofile") & "\" & Trim(Application.CompanyName) & "_Application_Data"
        Dim [try] As Boolean = True
        ' An error stops the copying and shows a message. Files already copied stay in place.
        Try
            If System.IO.Directory.Exists(neu) = False Then MkDir(neu)
            If System.IO.Directory.Exists(neu) = [try] And Dir(neu & "\a.txt") = "" Then
                If Not System.IO.Directory.Exists(neu & "\unzip") Then MkDir(neu & "\unzip")
                FileCopy(startup & "\a.txt", neu & "\a.txt")
                FileCopy(startup & "\about.txt", neu & "\about.txt")
                FileCopy(startup & "\check.txt", neu & "\check.txt")
                FileCopy(startup & "\dest.txt", neu & "\dest.txt")
                FileCopy(startup & "\didUknow.txt", neu & "\didUknow.txt")
                FileCopy(startup & "\dk ref.txt", neu & "\dk ref.txt")
                FileCopy(startup & "\f.txt", neu & "\f.txt")
                FileCopy(startup & "\font.txt", neu & "\font.txt")
                FileCopy(startup & "\h.txt", neu & "\h.txt")
                FileCopy(startup & "\k.txt", neu & "\k.txt")
                FileCopy(startup & "\m.txt", neu & "\m.txt")
                FileCopy(startup & "\ndm.txt", neu & "\ndm.txt")
                FileCopy(startup & "\rndlicreg.txt", neu & "\rndlicreg.txt")
                FileCopy(startup & "\save dialogue checkbox.txt", neu & "\save dialogue checkbox.txt")
                FileCopy(startup & "\src.txt", neu & "\src.txt")
                FileCopy(startup & "\t.txt", neu & "\t.txt")
                FileCopy(startup & "\tooltip.txt", neu & "\tooltip.txt")
                FileCopy(startup & "\z.txt", neu & "\z.txt")
            End If
        Catch ex As Exception
            MsgBox("An error occured while making folder '" & neu & "':  " & ex.ToString)
        End Try
    End Sub
End Class
End Namespace
