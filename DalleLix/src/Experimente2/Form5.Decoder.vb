Imports System.IO
Imports Microsoft.Win32

Namespace Experimente2
Partial Public Class Form5
    Inherits System.Windows.Forms.Form

    Public Function prozessorIDfloskel() As String
        Dim zeichenvorrat As String
        Dim maschine As RegistryKey = Registry.LocalMachine
        zeichenvorrat = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ_ .,;()<>+-*/x[]{}|=:?!§%&#@~^°'´`0123456789äöüßÄÖÜ¨©®¡$£€¥¢¤¦«»±²³µ¶·¹º¼½¾"
        Dim prozessor As RegistryKey
        Dim merkmale As String
        Try
            prozessor = maschine.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            merkmale = CStr(prozessor.GetValue("~MHz"))
        Catch ex As Exception
            merkmale = "604000"
        End Try
        Try
            prozessor = maschine.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            merkmale = merkmale + prozessor.GetValue("ProcessorNameString")
        Catch ex As Exception
            merkmale = "604000"
        End Try
        Try
            prozessor = maschine.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            merkmale = merkmale + prozessor.GetValue("VendorIdentifier")
        Catch ex As Exception
            merkmale = "604000"
        End Try
        Try
            prozessor = maschine.OpenSubKey("Hardware\Description\System\CentralProcessor\0", True)
            merkmale += Str(prozessor.GetValue("FeatureSet"))
        Catch ex As Exception
            merkmale = "604000"
        End Try
        If merkmale = "604000" Then
            Return "604000"
        End If
        Dim stelle As Integer
        Dim summe As Integer = 0
        For stelle = 1 To Len(merkmale) - 1 Step 2
            summe = summe + InStr(zeichenvorrat, Mid(merkmale, stelle, 1)) + InStr(zeichenvorrat, Mid(merkmale, stelle + 1, 1)) * 128
        Next
        Return rigt("0000000" & (summe And 1048575), 6)
    End Function

    Private Sub decoder()
Dim inDat, outDat, decline, pfad, hh As String, fromendisx, fromdecisx, stellenanzahl, Stellenanzahl2, i As Integer
Dim reader As StreamReader
Dim fs As FileStream
Dim outstring As String
Dim ende, s As Double


steuerzeichenFiltern("")
If cmdEDS <> 2 Then
If checkLicense = 0 Then
Me.Text = trans(155)
Beep()
Exit Sub
End If
End If

Dim ziffernliste As String
ziffernliste = "¿¿¿¿¿¿¿¿¿" & vbTab & vbLf & "¿¿" & Chr(13) & "¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿ !" & """" & "#$%&'()*+,-./0123456789:;<=>?@ABCDEFGHIJKLMNOPQRSTUVWXYZ[\]^_`abcdefghijklmnopqrstuvwxyz{|}~" & Chr(127) & "€ü‚ƒä…á‡ˆ‰Š‹Œ" & ChrW(141) & "Ä" & ChrW(143) & ChrW(144) & "‘’" & Chr(147) & "ö•--˜ÖÜ›œ" & ChrW(157) & "žŸ¿¡¢£¤¥¦§¨©ª«¬" & ChrW(173) & "®¯°±²³´µ¶·¸¹º»¼½¾¿ÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖ×ØÙÚÛÜÝÞßà¿âãäåæçèéêëìíîïðñòóôõö÷øùúûüýþÿ¿"
Dim dez As String
dez = "         "
Dim sa As Boolean = True
On Error GoTo fehler3

Text1.Text = Mid(Trim(Text1.Text), 1, 1023 + 7)
If Len(Text1.Text) < 32 Then
Me.Text = trans(156) & Str(32 - Len(Trim(Text1.Text))) & " " & trans(157)
Beep()
outDat = "Fehler"

Exit Sub
End If

If Trim(Text1.Text) = "" Then
Me.Text = trans(158)
Beep()
outDat = "Fehler"

Exit Sub
End If
Dim encdat As Double

inDat = Trim(Text1.Text)
stellenanzahl = 31
If Len(Trim(inDat)) > 31 Then
stellenanzahl = 31
i = 34
End If
If Len(Trim(inDat)) > 63 Then
stellenanzahl = 63
i = 66
End If
If Len(Trim(inDat)) > 127 Then
stellenanzahl = 127
i = 130
End If
If Len(Trim(inDat)) > 255 Then
stellenanzahl = 255
i = 258
End If

If Len(Trim(inDat)) > 511 Then
stellenanzahl = 511
i = 514
End If

If Len(Trim(inDat)) > 1023 Then
stellenanzahl = 1023
i = 1026
End If
Stellenanzahl2 = stellenanzahl

inDat = Trim(Textzwei.Text)
If Len(Trim(inDat)) < 30 Or InStr(Trim(inDat), "(((") = 0 Or InStr(Trim(inDat), "))") = 0 Then
Me.Text = ""
Textzwei.Text = ""
GoTo 1981
End If
Dim dezidat As Double
Dim MethodCode500 As String
dezidat = InStr(Trim(inDat), "((0500")
If dezidat > 0 Then
MethodCode500 = "500"
End If
If InStr(Trim(inDat), "((6144") > 0 Or InStr(Trim(inDat), "((0400") > 0 Or InStr(Trim(inDat), "((0600") > 0 Or InStr(Trim(inDat), "((0700") > 0 Then
MsgBox(trans(159) + vbCr + vbCr + trans(160), MsgBoxStyle.Critical, "DalleLix")
GoTo ende2
End If

Me.Text = " " + trans(161)
Dim inData2 As String

inData2 = ""
fromdecisx = 0
fromendisx = 0
dezidat = 1

fromdecisx = InStr(Textzwei.Text, "((050")
If fromdecisx > 0 Then
fromdecisx = fromdecisx + 6
End If

fromendisx = InStr(Textzwei.Text, "))")
If fromdecisx = 0 Or fromendisx = 0 Then
GoTo 1981
End If
inDat = Mid(Textzwei.Text, fromdecisx, fromendisx - fromdecisx)
inData2 = inDat
inDat = ""
hh = trans(162)
GoTo enc

1981:
pfad = brows(trans(163), 3, ".hta", "h.txt")

If Trim(pfad) = "" Then
Beep()
Me.Text = trans(105)
GoTo ende2
End If

dateiAttributeNormal(pfad)
hh = trans(165) + " " + pfad + " "

If InStr(Trim(pfad), ".shy") > 0 Then
binDec(pfad, Trim(inData2), Mid(Trim(Text1.Text), 1, stellenanzahl + 1))
GoTo ende2
End If

pfad = Trim(pfad)


'Start in DalleLix verschlüsselten Text lesen 

Me.Text = trans(166)
hh = trans(165) + " " + pfad

FileOpen(1, pfad, OpenMode.Input)

neueEingabedatei:

If EOF(1) = True Then
Beep()
Me.Text = trans(167)
GoTo ende2
End If

inDat = LineInput(1)
inDat = Trim(inDat)
If Trim(inDat) = "" Then
GoTo neueEingabedatei
End If

vierteZeile:
If EOF(1) = True Then
Beep()
Me.Text = trans(167)
FileClose(1)
GoTo ende2
End If
'INPUT PART
inDat = LineInput(1)

If InStr(Trim(inDat), "<DalleLix CultureInHtm6Hta6=") > 0 Then
CultureInHtm6Hta6 = Val(Mid(Trim(inDat), InStr(Trim(inDat), "<DalleLix CultureInHtm6Hta6=") + 28, 3))
End If

dezidat = InStr(Trim(inDat), "cha='hier insert!';cha=")


If dezidat > 0 Then
ende = InStr(Trim(inDat), "x4xx")

If ende > 0 Then
inData2 = Trim(Mid(Trim(inDat), ende + 4, Len(Trim(inDat)) - 38 - 4))
FileClose(1)
MethodCode500 = "500"

GoTo enc
End If
End If

If dezidat > 0 Then
ende = InStr(Trim(inDat), "x6xx")

If ende > 0 Then
inData2 = Trim(Mid(Trim(inDat), ende + 4, Len(Trim(inDat)) - 38 - 4))
FileClose(1)
MethodCode500 = "600"

GoTo enc
End If
End If
If EOF(1) = True Then
Beep()
Me.Text = trans(168)
GoTo ende2
End If

GoTo vierteZeile
enc:
inDat = Trim(inData2)
encdat = Len(Trim(inDat)) / 2 - 1
Me.Text = trans(169)

FileOpen(1, Application.StartupPath & "\src.txt", OpenMode.Output)
Print(1, inDat)
FileClose(1)

inDat = ""

For dezidat = 1 To stellenanzahl + 1
inDat = inDat + Mid(Str(Math.Max(InStr(ziffernliste, Mid(Text1.Text, dezidat, 1)), 1) + 999), 3, 3)
Next
FileClose(5)
FileOpen(5, Application.StartupPath & "\dest.txt", OpenMode.Output)
Print(5, Trim(inDat))
FileClose(5)

AxASCengineVC261.aSCsrc = Application.StartupPath & "\src.txt" & vbNullChar
AxASCengineVC261.aSCdest = Application.StartupPath & "\dest.txt" & vbNullChar

dezidat = 2
If MethodCode500 = "600" Then

dezidat = 22
End If
AxASCengineVC261.cultureInHtm6Hta6 = CultureInHtm6Hta6
AxASCengineVC261.eDmode = dezidat
AxASCengineVC261.AboutBox()

If AxASCengineVC261.fehler = 2 Then
GoTo ende2
End If

fs = New FileStream(Application.StartupPath & "\dest.txt", FileMode.Open)
reader = New StreamReader(fs, System.Text.Encoding.Default, True)

outDat = reader.ReadToEnd().ToString()
reader.DiscardBufferedData()
reader.Close()


AxASCengineVC261.fehler = 1
decline = InStr(outDat, "]sI_nAc_O[")
If decline > 0 Then

FileOpen(11, Application.StartupPath & "\font.txt", OpenMode.Output)
Print(11, Mid(outDat, decline + 10, 50))
FileClose(11)
readFont()
AxASCengineVC261.fehler = 0
outDat = Mid(outDat, 1, decline - 14)
Else
decline = InStr(outDat, "]_s_K_i_p")
If decline > 0 Then
outDat = Mid(outDat, 1, decline - 1)
AxASCengineVC261.fehler = 0
End If
End If

If AxASCengineVC261.fehler = 1 Then
GoTo fehler1
End If
inDat = ""
outstring = ""
dezidat = 0
decline = 0
pfad = inData2

If saveafterdecoding.Checked = False And cmdEDS <> 2 Then

GoTo fehlerfrei
End If


pfad = ".txt"
If InStr(outDat.ToLower, "<html>") > 0 Or InStr(outDat.ToLower, "< html>") > 0 Or InStr(outDat.ToLower, "<html >") > 0 Or InStr(outDat.ToLower, "< html >") > 0 Or InStr(outDat.ToLower, "</html") > 0 Or InStr(outDat.ToLower, "< /html") > 0 Then
pfad = ".html"
End If

pfad = brows(trans(170), 2, pfad, "t.txt")

If Trim(pfad) = "" Then
Beep()
Me.Text = trans(105)
GoTo fehlerfrei
End If
dateiAttributeNormal(pfad)
If saveafterdecoding.Checked = sa Or cmdEDS = 2 Then
Me.Text = trans(171)

FileOpen(1, pfad, OpenMode.Output)

Print(1, (outDat))
FileClose(1)
End If

If cmdEDS = 2 Then

GoTo fehlerfrei
End If

decline = MsgBox(trans(172) & " " & pfad, MsgBoxStyle.Exclamation, "DalleLix ")
GoTo fehlerfrei

fehler1:

inDat = Trim(Textzwei.Text)

If Mid(Trim(inDat), 1, 6) = "((((((" Then
inDat = RSet(Trim(inDat), Len(Trim(inDat)) - 1)
End If
If inDat <> "" Then

hh = trans(173)
End If
On Error GoTo fehler2


If MethodCode500 = "500" Then Textzwei.Text = "((((((0500" + inData2 + "))))))"
fehler2:

On Error GoTo fehler3
Me.Text = trans(174)
Beep()
outDat = "Fehler"
GoTo ende2
fehler3:
Beep()
Me.Text = trans(167)
outDat = "Fehler"
decline = MsgBox(trans(175), MsgBoxStyle.Critical, "DalleLix")

FileClose(1)
FileClose(2)
GoTo ende2

fehlerfrei:
Me.Text = trans(176)
Textzwei.Text = outDat

Me.Text = hh & " " & trans(177)
On Error GoTo fehler4
Textzwei.Text = ""
Textzwei.Text = outDat
GoTo decpicdat1

fehler4:
If cmdEDS <> 2 Then
If saveafterdecoding.Checked = False Then
s = MsgBox(trans(178) & vbCr & vbLf & vbCr & vbLf & trans(179) & vbCr & vbLf & vbCr & vbLf & trans(180), MsgBoxStyle.Exclamation, "DalleLix")
End If
If saveafterdecoding.Checked = sa Then
s = MsgBox(trans(225) & vbCr & vbLf & vbCr & vbLf & trans(181), MsgBoxStyle.Exclamation, "DalleLix")
End If

End If
decpicdat1:
On Error GoTo fehler3
ende2:
FileClose(1)
If Dir(Application.StartupPath & "\dest.txt") <> "" Then Kill(Application.StartupPath & "\dest.txt")

End Sub

    Private Sub Image4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Image4.Click
        If checkLicense() = 0 Then
            Me.Text = "You have not accepted the LICENSE AGREEMENT yet."
            Beep()
        Else
            EnterRndLicenseReg(2)
        End If
    End Sub

End Class
End Namespace
