Imports System.Data.SqlDbType
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.DirectoryServices
Imports System.Security.Cryptography
Imports System.IO
Imports Shell32
Imports Experimente2.MyImage
Imports Experimente2.ImQua
Imports System.Drawing.Drawing2D


Namespace Experimente2
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    Private Shared ReadOnly zufallsquelle As New RNGCryptoServiceProvider

#Region " Vom Designer generierter Code "

#End Region
    Public Function rigt(ByVal a, ByVal r) As String
        Dim i As Integer
        Dim t As String
        If Len(Trim(a)) = 0 Then
            t = " "
        Else
            i = Len(Trim(a))
            If r > i Then r = i
            t = Mid(a, i - r + 1, r)
        End If
        rigt = t
    End Function
    Public Function rnd2() As Double
        Dim rr2 As Double
        Dim vz As String = "V604-"
        rr = ((rr + seed2 + zufallsZahl(937)) Xor seed1) And 524287
        seed1 = (seed1 + (379 + (seed2 And 32767) * (rr And 65535))) And 524287
        seed2 = (seed2 And 32767) * (((rr Xor seed1) + 1) And 32767) Mod 262143 + 1
        rr2 = rr / 524287
        vz = "-"
        rnd2 = rr2
    End Function
    Private Function zufallsZahl(ByVal grenze As Integer) As Integer
        Dim b(3) As Byte
        zufallsquelle.GetBytes(b)
        Return (BitConverter.ToInt32(b, 0) And &H7FFFFFFF) Mod grenze
    End Function
    Public Function getFolder() As String
        Dim shell As New Shell32.ShellClass
        Dim newfolder As Shell32.Folder
        Dim folder As Shell32.FolderItem
        Dim strptit As String
        Dim a As Integer
        Dim i As Integer
        If Me.cmdEDS = 0 Or cmdDEST = "" Then
            GoTo L1
        Else
            a = 0
            For i = 1 To Len(cmdDEST)
                If Mid(cmdDEST, i, 1) = "\" And i > 1 Then
                    a = i - 1
                End If
            Next
            If a = 0 Then GoTo L2
            getFolder = Mid(cmdDEST, 1, a)
            GoTo L0
        End If
L1:
        newfolder = shell.BrowseForFolder(Me.Handle.ToInt32, trans(146), 1)
        If newfolder Is Nothing = False Then
            folder = newfolder.ParentFolder?.ParseName(newfolder.Title)
            If folder Is Nothing = False Then
                strptit = folder.Path
                getFolder = strptit
            End If
            GoTo L0
        End If
L2:
        getFolder = ""
L0:
        Refresh()
    End Function
    Public Function binEnc(ByVal src As String, ByVal dest As String, ByVal kie As String)
        Dim i As Integer
        Dim files As String
        Dim dummy As String
        Dim js As String
        dateiAttributeNormal(dest)
        Reset()
        FileClose()
        If Len(Trim(src)) > 8200 Then
            Me.Text = trans(147)
            Beep()
            Exit Function
        End If
        If checkPathLen(dest, 130, trans(422)) = -1 Then
            Me.Text = ""
            GoTo L1
        End If
        files = "?"
        src = src & " "
        If Mid(Trim(src), 2, 3) = ":\ " Then src = Mid(Trim(src), 1, 2) & Mid(Trim(src), 4, Len(src) - 3)
        For i = 1 To binAnzahl
            dateiAttributeNormal(multi(i))
            If checkPathLen(multi(i), 895, trans(421)) = -1 Then
                files = ""
                Me.Text = ""
                Exit For
            End If
            If InStrRev(multi(i), "\", -1) > 0 Then
                dummy = Mid(multi(i), InStrRev(multi(i), "\", -1) + 1, Len(multi(i)) - InStrRev(multi(i), "\", -1))
                If checkPathLen(dummy, 131, trans(421)) = -1 Then
                    files = ""
                    Me.Text = ""
                    Exit For
                End If
            End If
            files = files & multi(i) & "?"
        Next
        If files = "" Then GoTo L1
        files = Trim(files) & "    ?eNdOfFiLeLiSt? ?"
        FileOpen(7, Trim(dest), OpenMode.Output)
        PrintLine(7, Trim(files))
        FileClose(7)
        Me.Text = trans(149) & " " & dest
        positionierenVonAX()
        Me.Text = trans(149) & " " & dest
        AxBinEngine31vc71.edsmode = 1
        AxBinEngine31vc71.quelle = " " & Chr(0)
        AxBinEngine31vc71.ziel = Trim(dest) & Chr(0)
        AxBinEngine31vc71.passwort = Trim(kie) & Chr(0)
        AxBinEngine31vc71.rand1 = Me.seed1
        AxBinEngine31vc71.rand2 = Me.seed2
        AxBinEngine31vc71.passcs = Len(Trim(kie)) - 1
        AxBinEngine31vc71.datei = " " & Chr(0)
        AxBinEngine31vc71.fehler = Me.rr
        AxBinEngine31vc71.Visible = True
        refreshAX()
        AxBinEngine31vc71.AboutBox()
        seed1 = AxBinEngine31vc71.rand1
        seed2 = AxBinEngine31vc71.rand2
        rr = AxBinEngine31vc71.edsmode
        AxBinEngine31vc71.Visible = False
        If AxBinEngine31vc71.fehler = 0 And Not cmdEDS = 1 Then
            Me.Text = trans(150)
            js = binAnzahl & " " & trans(151) & " " & dest & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & trans(152) & " " & dest & " " & trans(153) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & trans(154)
            i = MsgBox(js, MsgBoxStyle.Exclamation, "DalleLix")
        End If
L1:
        AxBinEngine31vc71.ziel = "dfsgsdgsdjgjklsdglsljkgsdjlgsdlk" & Chr(0)
        AxBinEngine31vc71.quelle = "dfsgsdgsdjgjklsdglsljkgsdjlgsdlk" & Chr(0)
        AxBinEngine31vc71.datei = "dfsgsdgsdjgjklsdglsljkgsdjlgsdlk" & Chr(0)
        AxBinEngine31vc71.rand1 = 0
        AxBinEngine31vc71.rand2 = 0
        AxBinEngine31vc71.Visible = False
    End Function
    Private Sub positionierenVonAX()
        AxBinEngine31vc71.Scale(1)
        AxBinEngine31vc71.Location = New Point(Me.Height + 10, Me.Width + 10)
    End Sub
    Private Sub refreshAX()
        AxBinEngine31vc71.Show()
        AxBinEngine31vc71.Update()
        AxBinEngine31vc71.Focus()
    End Sub
    Private Sub EnterRndLicenseReg(ByVal modus As Integer)
        Dim r As Double
        Dim hdme As Form4
        Dim flr$, ag$, a2$
        If Not Dir(Application.StartupPath & "\rndlicreg.txt") = "" Then
            FileOpen(14, Application.StartupPath & "\rndlicreg.txt", OpenMode.Input)
            ag$ = LineInput(14)
            FileClose(14)
            If Trim(ag$) = "active" Then
                GoTo L1
            End If
        End If
        FileOpen(14, Application.StartupPath & "\rndlicreg.txt", OpenMode.Output)
        Print(14, "active")
        FileClose(14)
        hdme = New Form4
        hdme.aausgabe0.Text = Environ("windir") & "\system\"
        hdme.aausgabe1.Text = "Error while writing activation. Please contact office@vendor.example"
        hdme.aausgabe2.Text = "DalleLix has been successfully activated. " & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Please start DalleLix anew."
        hdme.aausgabe3.Text = "Sorry, invalid Activation Key!" & Chr(13) & Chr(13) & "Could not activate Encode and Shredder functions."
        hdme.aausgabe4.Text = "Please wait"
        hdme.aausgabe5.Text = "seconds."
        hdme.aausgabe6.Text = "A c t i v a t i o n   K e y   e n t r y"
        hdme.Show()
        hdme.Scale(1)
        hdme.SetAutoScrollMargin(0, 0)
        If modus > 0 Then
            hdme.TextBox1.Visible = True
            hdme.Button1.Text = "OK"
            hdme.Button2.Text = "Cancel"
            hdme.Text = ausgabe6
            hdme.Label1.Text = ""
            hdme.Label2.Text = hdme.Text
            flr$ = ""
            hdme.Label3.Text = ausgabe3 & ausgabe4
            ag$ = Mid(Trim(PublicRNDidBase) & "00000000", 1, 3)
            a2$ = rigt("00000000" & Trim(PublicRNDidBase), 3)
            r = Val(ag$) + (Val(a2$) ^ 2) + 123456

            hdme.toClipboard.Visible = True
            hdme.Location = New System.Drawing.Point(164, 180)
            hdme.Label4.ForeColor = Color.DarkRed
            hdme.Label4.Text = "H" & (Val(prozessorIDfloskel()) + Val(PublicRNDidBase)) & "-" _
                                    & ag$ & "-" & a2$

            hdme.Label5.Text = ausgabe5
            hdme.Label4.TextAlign = ContentAlignment.TopCenter
        End If
        hdme.BringToFront()
        hdme.TextBox1.Focus()

L1:

    End Sub

    Public Function AKgen(ByVal a, ByVal hardId) As String
        On Error GoTo L0
        Dim hstring1 As String
        Dim hstring2 As String
        hstring1 = Mid$(Trim(a) & "00000000", 1, 3)
        hstring2 = rigt("00000000" & Trim(a), 3)
        Clipboard.SetDataObject("")
        Clipboard.SetDataObject(CStr(Val(hstring1) + (Val(hstring2) ^ 2) + 123456))
        AKgen = (Val(hstring1) + (Val(hstring2) ^ 2) + 123456) & " " & "<Activation Key - Now in clipboard!"
        If Mid(Trim(hardId), 1, 1).ToLower <> "h" Then
            Textzwei.Text = "Die hardwaremäßige Prozessor-ID lautet wie folgt: " & Mid(hardId, 1, InStr(hardId, "-") - 1)
        Else
            hardId = Mid(hardId, 2, Len(hardId) - 1)
            Textzwei.Text = "Die hardwaremäßige Prozessor-ID lautet wie folgt: " & Str(Val(hardId) - Val(hstring1 & hstring2))
        End If
L0:
    End Function
    Public Function checkPathLen(ByVal path As String, ByVal soll_len As Integer, ByVal destOrSrc As String)
        Dim r As Integer
        Dim UUs As String
        UUs = trans(418) & Str(soll_len - 1) & " " _
        & trans(419) & " " & destOrSrc & " " _
        & trans(420) & Chr(13) & Chr(13) & path

        If Len(Trim(path)) >= soll_len Then
            r = MsgBox(UUs, MsgBoxStyle.Exclamation, "DalleLix ")
            checkPathLen = -1
        Else
            checkPathLen = 0
        End If
    End Function

    Public Function rwActivation() 'Activation Schutz mit Option "wieviele Sessions"
        Dim antwort As Long
        Dim sessions As Long
        demoversion = 1
        sessions = GetSettingDisk()
        If sessions < 0 Or sessions > 7 Then
            demoversion = 1
            updateButtons(sessions)
        ElseIf sessions = 0 Then
            demoversion = 0
            updateButtons(sessions)
        ElseIf sessions = 1 Then
            demoversion = 1
            EnterRndLicenseReg(1)
            updateButtons(sessions)
        Else
            If sessions = 3 Then
                antwort = MsgBox(ausgabe8, MsgBoxStyle.Exclamation, ausgabe9)
            End If
            updateButtons(sessions)
            sessions = sessions - 1
            SaveSettingDisk(sessions)
            demoversion = 1
        End If
        rwActivation = demoversion
    End Function

    Public Function GetSettingDisk() As Double
        PublicRNDidBase = RegKeyWinBase()
        Dim wert As Double
        Dim sessionStr As String
        Dim baseStr As String = PublicRNDidBase
        Dim inhalt As String
        GetSettingDisk = -1
        wert = -1
        On Error GoTo L1
        If Not Dir(Environ("windir") & "\SysCom Seteuro_AcL53.txt") = "" Then
            inhalt = DateiRead(Environ("windir") & "\SysCom Seteuro_AcL53.txt")
            If Trim(inhalt) = "-1" Or Val(inhalt) = -1 Then
                GoTo L1
            End If
            sessionStr = rigt(inhalt, 8)
            baseStr = Mid(inhalt, 1, 6)
            GetSettingDisk = Val(sessionStr) - 12061967 - Val(baseStr)
            Exit Function
        End If
L1:
        On Error GoTo L3
        If Not GetSetting("tcnz2004z", "tcnz2004z", "rkwb", "-1") = "-1" Then
            baseStr = GetSetting("tcnz2004z", "tcnz2004z", "rkwb", "")
            PublicRNDidBase = baseStr
            If GetSetting("tcnz2004z", "tcnz2004z", "rk-s", "-1") = "-1" Then
                GoTo L3
            End If
            sessionStr = GetSetting("tcnz2004z", "tcnz2004z", "rk-s", "")
            GetSettingDisk = Val(sessionStr) - 12061967 - Val(baseStr)
            Exit Function
        End If
L3:
        On Error GoTo L5
        If Not Dir(Application.StartupPath & "\ncsa.gif") = "" Then
            inhalt = DateiRead(Application.StartupPath & "\ncsa.gif")
            If inhalt = "-1" Or Val(inhalt) = -1 Then
                Exit Function
            End If
            baseStr = Mid(inhalt, 1, 6)
            sessionStr = rigt(inhalt, 8)
            GetSettingDisk = Val(sessionStr) - 12061967 - Val(baseStr)
        End If
L5:
    End Function

    Public Function RegKeyWinBase()
        Dim inhalt As String
        Dim basis As String = "983761"
        Dim i As Integer
        On Error GoTo L7
        On Error GoTo L1
        If Not Dir(Environ("windir") & "\SysCom Seteuro_AcL53.txt") = "" Then
            inhalt = Trim(DateiRead(Environ("windir") & "\SysCom Seteuro_AcL53.txt"))
            If Trim(inhalt) = "-1" Or Val(inhalt) = -1 Then
                GoTo L1
            End If
            basis = Mid(inhalt, 1, 6)
            GoTo L5
        End If
L1:
        On Error GoTo L3
        If Not Dir(Application.StartupPath & "\ncsa.gif") = "" Then
            inhalt = DateiRead(Application.StartupPath & "\ncsa.gif")
            If Trim(inhalt) = "-1" Or Val(inhalt) = -1 Then
                GoTo L3
            End If
            basis = Mid(inhalt, 1, 6)
            GoTo L5
        End If
L3:
        On Error GoTo L4
        If Not GetSetting("tcnz2004z", "tcnz2004z", "rkwb", "-1") = "-1" Then
            basis = GetSetting("tcnz2004z", "tcnz2004z", "rkwb", "983761")
            GoTo L7
        End If
L4:
        basis = ""
        For i = 1 To 6
            basis = basis & Chr(48 + Microsoft.VisualBasic.Int(Rnd(1) * 9))
        Next
        PublicRNDidBase = basis
        SaveSettingDisk(6)
L5:
        SaveSetting("tcnz2004z", "tcnz2004z", "rkwb", basis)
L7:
        RegKeyWinBase = basis
        PublicRNDidBase = basis
    End Function

    Public Function DateiRead(ByVal name) As String
        Dim nr As Integer
        DateiRead = "-1"
        On Error GoTo L0
        If Dir(name) = "" Then
            DateiRead = "-1"
        Else
            nr = FreeFile()
            FileOpen(nr, name, OpenMode.Input)
            DateiRead = Trim(LineInput(nr))
            FileClose(nr)
        End If
L0:
    End Function

    Private Sub SaveSettingDisk(ByVal sessions)
        Dim nr As Integer
        Dim daten As String = PublicRNDidBase
        Dim i As Integer
        If sessions < 0 Or sessions > 7 Or Val(PublicRNDidBase) < 0 Then
            MsgBox("While saving registration data: negative parameter - saving aborted!")
        Else
            For i = 1 To 15
                daten = daten & Chr(48 + Microsoft.VisualBasic.Int(Rnd(1) * 11))
            Next
            daten = daten & rigt("000000000" & (Val(PublicRNDidBase) + sessions + 12061967), 8)
            On Error GoTo L0
            If Not GetSetting("tcnz2004z", "tcnz2004z", "rk-s", "-1") = "-1" Then
                DeleteSetting("tcnz2004z", "tcnz2004z", "rk-s")
            End If
            SaveSetting("tcnz2004z", "tcnz2004z", "rk-s", rigt("000000000" & (Val(PublicRNDidBase) + sessions + 12061967), 8))
L0:
            On Error GoTo L1
            nr = FreeFile()
            FileOpen(nr, Environ("windir") & "\SysCom Seteuro_AcL53.txt", OpenMode.Output)
            Print(nr, daten)
            FileClose(nr)
L1:
            On Error GoTo L2
            nr = FreeFile()
            FileOpen(nr, Application.StartupPath & "\ncsa.gif", OpenMode.Output)
            Print(nr, daten)
            FileClose(nr)
        End If
L2:
    End Sub
End Class
End Namespace
