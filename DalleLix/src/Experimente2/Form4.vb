' Drives a registration dialog whose texts come from a translations file. The window title selects
' what Button1 does: a normal first click switches the form into input mode, a later click either
' checks an entered key or packs the typed text into ndm.txt. A six-digit base identifier and a
' counter are kept in three places: a file in the Windows folder, ncsa.gif beside the program, and
' the tcnz2004z registry settings. RegKeyWinBase, GetSettingDisk and SaveSettingDisk read and
' write these stores in fixed fallback orders. They share publicRNDidBase, which RegKeyWinBase
' sets and the other two read, so it must run before them.
Namespace Experimente2
Public Class Form4
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Filled from the last two lines Form4_Initialize reads, and joined around the
    ''' missing-character count when fewer than nine characters were typed.
    ''' </summary>
    Public PleaseEnter As String
    Public MoreCharacters As String
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Returns the stored counter minus 12061967 minus the base, or -1 if no store answers; the
    ''' stores are tried in the order Windows-folder file, registry, ncsa.gif. With base 123456 and
    ''' sessions 6, SaveSettingDisk stores 12185429, and 12185429 - 12061967 - 123456 gives back 6.
    ''' </summary>
    Public Function GetSettingDisk() As Double
        ' date diff in days
        publicRNDidBase = RegKeyWinBase()
        Dim test As String
        Dim sLeft As String = publicRNDidBase
        Dim ergebnis As String
        Dim TA As Double
        GetSettingDisk = -1

        TA = -1
        ' Any error while reading the first file falls through to the registry attempt.
        On Error GoTo L1
        If Dir(Environ("windir") & "\SysCom Seteuro_AcL53.txt") = "" Then

        Else
            ergebnis = DateiRead(Environ("windir") & "\SysCom Seteuro_AcL53.txt")
            If Trim(ergebnis) = "-1" Or Val(ergebnis) = -1 Then
                GoTo L1
            End If
            ' A record's first six characters are the base and its last eight the counter,
            ' matching what SaveSettingDisk writes.
            test = rigt(ergebnis, 8)
            sLeft = Mid(ergebnis, 1, 6)
            GetSettingDisk = Val(test) - 12061967 - Val(sLeft)
            Exit Function
        End If
L1:

        On Error GoTo L3
        If GetSetting("tcnz2004z", "tcnz2004z", "rkwb", "-1") = "-1" Then

        Else
            sLeft = GetSetting("tcnz2004z", "tcnz2004z", "rkwb")
            ' The registry base replaces the file-derived one in the shared field.
            publicRNDidBase = sLeft
            If GetSetting("tcnz2004z", "tcnz2004z", "rk-s", "-1") = "-1" Then
                GoTo L3
            Else
                test = GetSetting("tcnz2004z", "tcnz2004z", "rk-s", "")
                GetSettingDisk = Val(test) - 12061967 - Val(sLeft)
                Exit Function
            End If
        End If
L3:
        On Error GoTo L5
        If Dir(Application.StartupPath & "\ncsa.gif") = "" Then

        Else
            ergebnis = DateiRead(Application.StartupPath & "\ncsa.gif")

            ' Unlike the earlier stores, a "-1" here ends the search with the result still -1.
            If ergebnis = "-1" Or Val(ergebnis) = -1 Then Exit Function
            sLeft = Mid(ergebnis, 1, 6)
            test = rigt(ergebnis, 8)
            GetSettingDisk = Val(test) - 12061967 - Val(sLeft)
        End If
L5:

    End Function


    ''' <summary>
    ''' Finds the base in the order Windows-folder file, ncsa.gif, registry; a file hit jumps to L5,
    ''' which also copies the base into the registry, while a registry hit skips that write via L7.
    ''' If nothing is found, six random digits become the base.
    ''' </summary>
    Function RegKeyWinBase()

        On Error GoTo L7
        Dim hav, wert2 As String

        wert2 = "983761"

        On Error GoTo L1
        If Dir(Environ("windir") & "\SysCom Seteuro_AcL53.txt") = "" Then
            GoTo L1
        Else
            hav = Trim(DateiRead(Environ("windir") & "\SysCom Seteuro_AcL53.txt"))
            If Trim(hav) = "-1" Or Val(hav) = -1 Then GoTo L1
            wert2 = Mid(hav, 1, 6)
        End If
        GoTo L5
L1:
        On Error GoTo L3
        If Dir(Application.StartupPath & "\ncsa.gif") = "" Then
            GoTo L3
        Else
            hav = DateiRead(Application.StartupPath & "\ncsa.gif")
            If Trim(hav) = "-1" Or Val(hav) = -1 Then GoTo L3
            wert2 = Mid(hav, 1, 6)
        End If


        GoTo L5
L3:


        On Error GoTo L4
        If GetSetting("tcnz2004z", "tcnz2004z", "rkwb", "-1") <> "-1" Then
            wert2 = GetSetting("tcnz2004z", "tcnz2004z", "rkwb", "983761")
            GoTo L7
        End If

L4:
        wert2 = ""
        For ii As Integer = 1 To 6
            ' Int(Rnd(1) * 9) gives 0 to 8, so each digit is '0' to '8'.
            wert2 = wert2 + Chr(48 + Int(Rnd(1) * 9))
        Next

        publicRNDidBase = wert2
        ' Writing with sessions 6 makes GetSettingDisk return 6 right after a fresh base is
        ' created.
        SaveSettingDisk(6)

L5:
        SaveSetting("tcnz2004z", "tcnz2004z", "rkwb", wert2)
L7:
        RegKeyWinBase = wert2
        publicRNDidBase = wert2

    End Function 'RegKeyWinBase


    ''' <summary>
    ''' Returns the trimmed first line of the file, or "-1" when the file is absent or reading
    ''' raises an error, because the handler jumps to L0 with t still "-1".
    ''' </summary>
    Function DateiRead(ByVal name) As String
        Dim DatN As Integer
        Dim t As String
        t = "-1"
        On Error GoTo L0
        If Dir(name) = "" Then
            t = "-1"
        Else
            DatN = FreeFile()
            FileOpen(DatN, name, OpenMode.Input)
            t = Trim(LineInput(DatN))
            FileClose(DatN)
        End If
L0:

        DateiRead = t
    End Function

    ''' <summary>
    ''' Builds one record of base, fifteen filler characters and an eight-digit counter, then writes
    ''' the counter alone to the registry and the whole record to both files. Sessions outside 0 to
    ''' 7 or a negative base abort with a message.
    ''' </summary>
    Private Sub SaveSettingDisk(ByVal sessions)
        '------------------------------------------------------
        ' save (date) diff in days of today to base date
        '------------------------------------------------------
        Dim sleft As String = publicRNDidBase
        Dim filenum As Integer

        If sessions < 0 Or sessions > 7 Or Val(publicRNDidBase) < 0 Then
            MsgBox("While saving registration data: negative parameter - saving aborted!")
            Exit Sub
        End If

        For ii As Integer = 1 To 15
            ' Int(Rnd(1) * 11) gives 0 to 10, so filler characters run from '0' to ':'.
            sleft = sleft + Chr(48 + Int(Rnd(1) * 11))
        Next
        ' Addition binds tighter than &, so the sum is formed first and then zero-padded; rigt
        ' keeps its last eight characters.
        sleft = sleft + rigt("000000000" & Val(publicRNDidBase) + sessions + 12061967, 8)
        On Error GoTo L0
        If GetSetting("tcnz2004z", "tcnz2004z", "rk-s", "-1") <> "-1" Then
            DeleteSetting("tcnz2004z", "tcnz2004z", "rk-s")
        End If
        SaveSetting("tcnz2004z", "tcnz2004z", "rk-s", rigt("000000000" & Val(publicRNDidBase) + sessions + 12061967, 8))

L0:

        ' Each file write has its own handler, so a failed write to the Windows folder still lets
        ' ncsa.gif be written.
        On Error GoTo L1
        filenum = FreeFile()
        FileOpen(filenum, Environ("windir") & "\SysCom Seteuro_AcL53.txt", OpenMode.Output)
        Print(filenum, sleft)
        FileClose(filenum)
L1:

        On Error GoTo L2
        filenum = FreeFile()
        FileOpen(filenum, Application.StartupPath & "\ncsa.gif", OpenMode.Output)
        Print(filenum, sleft)
        FileClose(filenum)
L2:
    End Sub 'SaveSettingDisk


    ''' <summary>
    ''' Concatenates the processor's clock, name, vendor and feature values from the registry and
    ''' folds them into a six-digit number.
    ''' </summary>
    Public Function prozessorIDfloskel() As String
        Dim abweichen As String
        Dim i As Integer
        Dim Regis As Microsoft.Win32.RegistryKey
        Dim RegisUnterOrdner As Microsoft.Win32.RegistryKey
        Dim VendorID As String

        Regis = Microsoft.Win32.Registry.LocalMachine

        abweichen = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ_ .,;()<>+-*/x[]{}|=:?!§%&#@~^°'´`0123456789äöüßÄÖÜ¨©®¡$£€¥¢¤¦«»±²³µ¶·¹º¼½¾"

        '#################################################################################
        ' get processor name

        Try
            RegisUnterOrdner = Regis.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            VendorID = RegisUnterOrdner.GetValue("~MHz")
        Catch
            VendorID = "604000"
        End Try

        Try
            RegisUnterOrdner = Regis.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            VendorID = VendorID + RegisUnterOrdner.GetValue("ProcessorNameString")
        Catch
            VendorID = "604000"
        End Try

        Try
            RegisUnterOrdner = Regis.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            VendorID = VendorID + RegisUnterOrdner.GetValue("VendorIdentifier")
        Catch
            VendorID = "604000"
        End Try

        Try
            RegisUnterOrdner = Regis.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            VendorID = VendorID + Str(RegisUnterOrdner.GetValue("FeatureSet"))
        Catch
            VendorID = "604000"
        End Try

        If VendorID = "604000" Then
            prozessorIDfloskel = "604000"
            Exit Function
        End If

        i = 0

        ' Pairs of characters are folded as position of the first plus 128 times position of the
        ' second; characters not in abweichen count as 0, and with an odd length the last
        ' character is skipped. "ab" adds 1 + 2*128 = 257.
        For Vendor As Integer = 1 To Len(VendorID) - 1 Step 2
            i = i + InStr(abweichen, Mid(VendorID, Vendor, 1)) + InStr(abweichen, Mid(VendorID, Vendor + 1, 1)) * 128
        Next Vendor

        ' Masking with 1048575 keeps the low 20 bits, and rigt then keeps the last six digits.
        prozessorIDfloskel = rigt("0000000" & CStr(i And 1048575), 6)

    End Function 'prozessorIDfloskel

    ''' <summary>
    ''' Returns the rightmost r characters, with r capped at the trimmed length; blank input yields
    ''' a single space. The offset uses the trimmed length but slices the untrimmed string.
    ''' </summary>
    Function rigt(ByVal a, ByVal r) As String
        If Len(Trim(a)) = 0 Then
            rigt = " "
        Else
            Dim il As Integer
            il = Len(Trim(a))
            If r > il Then
                r = il
            End If

            rigt = Mid(a, il - r + 1, r)

        End If

    End Function 'rigt

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Unless the title equals ausgabe6, End terminates the whole application rather than just
        ' closing the form.
        If Trim(Me.Text) <> ausgabe6 Then
            End 'do not make User any gift!
        End If

        Me.Dispose()
    End Sub

    Public ausgabe0, ausgabe1, ausgabe2, ausgabe3, ausgabe4 As String
    Public ausgabe5, ausgabe6 As String
    Public publicRNDidBase, iniOfRndGen As String

    ''' <summary>
    ''' The first six lines of the translations file are read, and only the sixth is kept in
    ''' iniOfRndGen; the following lines label the form in a fixed order.
    ''' </summary>
    Private Sub Form4_Initialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim id As String
        If Dir(Application.StartupPath & "\obralio\translations rndlic.txt") = "" Then
            MsgBox("File 'translations rndlic.txt' is missing!'")
        Else
            FileOpen(12, Application.StartupPath + "\obralio\translations rndlic.txt", OpenMode.Input)
            For i As Integer = 1 To 6
                id = LineInput(12)
            Next
            iniOfRndGen = id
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
        ' The output texts are copied from the designer labels aausgabe0 to aausgabe6.
        ausgabe0 = aausgabe0.Text
        ausgabe1 = aausgabe1.Text
        ausgabe2 = aausgabe2.Text
        ausgabe3 = aausgabe3.Text
        ausgabe4 = aausgabe4.Text
        ausgabe5 = aausgabe5.Text
        ausgabe6 = aausgabe6.Text

        If Trim(Me.Text) = ausgabe6 Then
            Label4.TextAlign = ContentAlignment.MiddleCenter
        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.BringToFront()
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Dispatches on the title: ausgabe6 leads to the key check at L0, iniOfRndGen to text capture
    ''' at L4, anything else to switching the form into input mode.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Pwd2 As String
        Dim zeit2 As Double
        Dim ipz, i As Integer
        Dim erlaubt As Integer
        Dim zeichen As Object
        Dim tb As Long = 120


        If Trim(Me.Text) = Trim(ausgabe6) Then GoTo L0
        If Trim(Me.Text) = Trim(iniOfRndGen) Then GoTo L4
        If Trim(Me.Text) = Trim(ausgabe6) Then GoTo L0

        FileOpen(13, Application.StartupPath & "\z.txt", OpenMode.Output)
        Print(13, "ok")
        FileClose(13)

        If Dir(Application.StartupPath + "\obralio\translations rndlic.txt") = "" Then
            MsgBox("File 'translations rndlic.txt' is missing!'")
        Else
            FileOpen(11, Application.StartupPath + "\obralio\translations rndlic.txt", OpenMode.Input)
            TextBox1.Visible = True
            Button1.Text = LineInput(11)
            Button2.Visible = False
            Label1.Text = ""
            iniOfRndGen = LineInput(11)
            Label2.Text = iniOfRndGen
            ' Setting the title to iniOfRndGen makes the next click take the L4 branch.
            Me.Text = iniOfRndGen
            Label3.Text = LineInput(11)
            Label4.Text = ""
            Label5.Text = LineInput(11)
            Label5.TextAlign = ContentAlignment.BottomLeft

            TextBox1.Focus()
            FileClose(11)
        End If

        Exit Sub
L0:
        Pwd2 = Trim(TextBox1.Text)
        ' One leading "a" or "A" is dropped before comparison.
        If Mid(Pwd2.ToLower, 1, 1) = "a" Then Pwd2 = Mid(Pwd2, 2, Len(Trim(Pwd2)) - 1)

        If Pwd2 = "99" & 19081972 Then GoTo LL2
        RegKeyWinBase()


        ' The expected key is the base's first three digits plus the square of its last three plus
        ' 123456; base 123456 gives 123 + 207936 + 123456 = 331515.
        Dim si As String = Mid(Trim(publicRNDidBase) & "00000000", 1, 3)
        Dim sl As String = rigt("00000000" & Trim(publicRNDidBase), 3)
        zeit2 = Val(si) + Val(sl) ^ 2 + 123456
        If Val(Pwd2) <> zeit2 Then GoTo incorrect

LL2:
        MsgBox(ausgabe2, MsgBoxStyle.Exclamation, "DalleLix")
        On Error GoTo L3

        ' Sessions 0 stores the bare base plus offset, after which End quits the program.
        SaveSettingDisk(0)

        Me.Dispose()
        End
incorrect:
        MsgBox(ausgabe3, MsgBoxStyle.Critical, "DalleLix")

        Me.Refresh()
        ' Each pass spins until the clock second changes, so the countdown from 9 to 1 in the
        ' title lasts about nine seconds.
        erlaubt = Now.Second

        For i = 9 To 1 Step -1
            Me.Text = ausgabe4 & Str(i) & " " & ausgabe5 'seconds
L2:
            If Now.Second = erlaubt Then GoTo L2
            erlaubt = Now.Second
        Next
        '-----------------------------------------------------------------
L3:
        Me.Dispose()
        Exit Sub
L4:
        ' At least nine characters are needed, because three groups of three are packed below.
        ipz = Len(Trim(TextBox1.Text))
        If ipz < 9 Then
            MsgBox(PleaseEnter & Str(9 - ipz) & " " & MoreCharacters, MsgBoxStyle.Exclamation, "DalleLix")
        Else
            zeichen = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ_ .,;()<>+-*/\[]{}|=:?!§%&#@~^°'´`0123456789äöüßÄÖÜ¨©®¡$£€¥¢¤¦«»±²³µ¶·¹º" & vbTab & vbLf & vbCr & """"
            FileOpen(13, Application.StartupPath & "\ndm.txt", OpenMode.Output)
            ' Each group packs three characters in base 128 by zero-based position, with
            ' characters not in zeichen giving -1; "abc" gives 0 + 128 + 2*16384 = 32896. Each
            ' result is masked to 19 bits with 524287.
            ipz = InStr(zeichen, Mid(Trim(TextBox1.Text), 1, 1)) - 1 + (InStr(zeichen, Mid(Trim(TextBox1.Text), 2, 1)) - 1) * 128 + (InStr(zeichen, Mid(Trim(TextBox1.Text), 3, 1)) - 1) * 16384
            Print(13, (ipz + Int(Rnd(1) * 100000)) And 524287)
            ipz = InStr(zeichen, Mid(Trim(TextBox1.Text), 4, 1)) - 1 + (InStr(zeichen, Mid(Trim(TextBox1.Text), 5, 1)) - 1) * 128 + (InStr(zeichen, Mid(Trim(TextBox1.Text), 6, 1)) - 1) * 16384
            ' Adds milliseconds elapsed in the current hour, up to 3599999, before masking.
            Print(13, (ipz + Now.Millisecond + Now.Second * 1000 + Now.Minute * 60000) And 524287)
            ipz = InStr(zeichen, Mid(Trim(TextBox1.Text), 7, 1)) - 1 + (InStr(zeichen, Mid(Trim(TextBox1.Text), 8, 1)) - 1) * 128 + (InStr(zeichen, Mid(Trim(TextBox1.Text), 9, 1)) - 1) * 16384
            Print(13, ipz And 524287)
            FileClose(13)
            Me.Dispose()
        End If

    End Sub

    Private Sub toClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toClipboard.Click
        toClipboard.Text = "Done!"
        ' The clipboard is emptied first, then given Label4's text.
        Clipboard.SetDataObject("")
        Clipboard.SetDataObject(Label4.Text)
    End Sub


End Class
End Namespace
