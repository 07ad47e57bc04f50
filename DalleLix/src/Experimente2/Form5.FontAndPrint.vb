Imports System.io
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Math

Namespace Experimente2
Partial Public Class Form5
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns 1 only when the trimmed first line of z.txt is "ok" and 0 otherwise; any error, such
    ''' as a missing file, jumps to z before a value is assigned, so the untyped function returns
    ''' Nothing.
    ''' </summary>
    Public Function checkLicense()
        On Error GoTo z
        Dim a As String
        a = Application.StartupPath & "\z.txt"

        If a = "" Then Exit Function

        Dim b As Integer
        b = 0
        FileOpen(9, Application.StartupPath & "\z.txt", OpenMode.Input)

        If Trim(LineInput(9)) = "ok" Then
            b = 1
        End If
        FileClose(9)
        checkLicense = b
z:
    End Function

    Private Function ShredDestSrc()
        ' Every engine path ends with a Chr(0) terminator; the same source and mode are used for
        ' both calls, first with src.txt and then with dest.txt as destination.
        AxASCengineVC261.aSCsrc = Application.StartupPath & "\z.txt" & Chr(0)
        AxASCengineVC261.aSCdest = Application.StartupPath & "\src.txt" & Chr(0)
        AxASCengineVC261.eDmode = 33

        AxASCengineVC261.AboutBox()

        AxASCengineVC261.aSCsrc = Application.StartupPath & "\z.txt" & Chr(0)
        AxASCengineVC261.aSCdest = Application.StartupPath & "\dest.txt" & Chr(0)
        AxASCengineVC261.eDmode = 33

        AxASCengineVC261.AboutBox()

    End Function
    Private Sub entschl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles entschl.Click


        ' decoder runs first, and only then is the engine invoked for src.txt and then dest.txt.
        decoder()

        AxASCengineVC261.aSCsrc = Application.StartupPath & "\z.txt" & Chr(0)
        AxASCengineVC261.aSCdest = Application.StartupPath & "\src.txt" & Chr(0)
        AxASCengineVC261.eDmode = 33

        AxASCengineVC261.AboutBox()

        AxASCengineVC261.aSCsrc = Application.StartupPath & "\z.txt" & Chr(0)
        AxASCengineVC261.aSCdest = Application.StartupPath & "\dest.txt" & Chr(0)
        AxASCengineVC261.eDmode = 33

        AxASCengineVC261.AboutBox()


    End Sub

    Private Sub verschl_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles verschl.Click

        ' Same order as decryption: encoder first, then the two engine calls.
        encoder()

        AxASCengineVC261.aSCsrc = Application.StartupPath & "\z.txt" & Chr(0)
        AxASCengineVC261.aSCdest = Application.StartupPath & "\src.txt" & Chr(0)
        AxASCengineVC261.eDmode = 33

        AxASCengineVC261.AboutBox()

        AxASCengineVC261.aSCsrc = Application.StartupPath & "\z.txt" & Chr(0)
        AxASCengineVC261.aSCdest = Application.StartupPath & "\dest.txt" & Chr(0)
        AxASCengineVC261.eDmode = 33

        AxASCengineVC261.AboutBox()

    End Sub

    Private Sub shadow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shadow.Click
        ' Only changes the window caption; nothing is encrypted.
        Me.Text = "Encoder not activated. Click the ACTIVATE button."
    End Sub

    ''' <summary>
    ''' Parses Font.ToString, such as "[Font: Name=X, Size=12.6, ...]", by scanning from each key to
    ''' the next comma; Size=12.6 gives Int(12.6+0.49999)=13, and 12.5 gives 12.
    ''' </summary>
    Private Sub fontTaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fontTaste.Click
        ' Any runtime error ends the handler silently at z, leaving earlier field assignments in
        ' place.
        On Error GoTo z
        FontDialog1.FontMustExist = True
        ' The dialog result is ignored, so Cancel still goes on with the dialog's current font.
        FontDialog1.ShowDialog()

        Dim a As String

        a = FontDialog1.Font.ToString()

        Dim b As Integer
        Dim c As Integer
        Dim d As Integer
        b = InStr(a, "Name=", 0)
        If b = 0 Then Exit Sub
        c = b + 5
        d = 0
        Do While d = 0 And c <= Len(a)
            If Mid(a, c, 1) = "," Then
                d = c
                Exit Do
            End If
            c = c + 1
        Loop
        ' A missing key or a missing terminating comma exits before the text box or font.txt is
        ' touched.
        If d = 0 Then Exit Sub
        publicFontName = Mid(a, b + 5, d - b - 5)

        b = InStr(a, "Size=", 0)
        If b = 0 Then Exit Sub
        c = b + 5
        d = 0
        Do While d = 0 And c <= Len(a)
            If Mid(a, c, 1) = "," Then
                d = c
                Exit Do
            End If
            c = c + 1

        Loop
        If d = 0 Then Exit Sub
        publicFontSizeVal = Int(Val(Mid(a, b + 5, d - b - 5)) + 0.49999)
        publicFontSizeStr = Mid("00000", 1, 5 - Len(publicFontSizeVal)) & publicFontSizeVal

        Textzwei.Font = FontDialog1.Font
        Textzwei.ForeColor = FontDialog1.Color

        ' A named colour gives "Color [Name]"; the text between "[" and "]" is kept.
        a = FontDialog1.Color.ToString()


        b = InStr(a, "Color [", 0)
        If b = 0 Then Exit Sub
        c = b + 7
        d = 0
        Do While d = 0 And c <= Len(a)
            If Mid(a, c, 1) = "]" Then
                d = c
                Exit Do
            End If
            c = c + 1
        Loop
        If d = 0 Then Exit Sub
        publicFontColor = Mid(a, b + 7, d - b - 7)

        ' Underline and strikeout are not recorded, only bold and italic.
        publicFontDeco = "xxxxx"
        If FontDialog1.Font.Bold = False Then publicFontDeco = "xxxxx"
        If FontDialog1.Font.Bold = True Then publicFontDeco = "bxxxx"

        If FontDialog1.Font.Italic = False Then publicFontDeco = Mid(publicFontDeco, 1, 1) & "xxxx"
        If FontDialog1.Font.Italic = True Then publicFontDeco = Mid(publicFontDeco, 1, 1) & "ixxx"

        ' The new choice is written and then read back, so the text box ends up showing the
        ' font.txt round-trip, e.g. the size after rounding.
        writeFont()

        readFont()

z:
    End Sub
    ''' <summary>
    ''' Reads one fixed-width line: columns 1–5 size, 6–35 name, 36–45 colour, 46–50 style flag. If
    ''' font.txt is missing, it shows the trans(222) message and changes nothing.
    ''' </summary>
    Private Sub readFont()
        On Error GoTo z
        If Dir(Application.StartupPath & "\font.txt") = "" Then
            MsgBox(trans(222))
            Exit Sub
        End If
        FileOpen(11, Application.StartupPath & "\font.txt", OpenMode.Input)
        Dim a As String
        Dim b As Font
        Dim c As Single
        Dim d As FontStyle
        a = LineInput(11)
        FileClose(11)
        publicFontName = Trim(Mid(a, 6, 30))

        publicFontSizeStr = Trim(Mid(a, 1, 5))
        publicFontSizeVal = Val(publicFontSizeStr)
        publicFontColor = Trim(Mid(a, 36, 10))
        publicFontDeco = Trim(Mid(a, 46, 5))

        d = 0
        ' Builds the style from FontStyle bits: 1 is Bold and 2 is Italic, so "bixxx" gives 3.
        If InStr(publicFontDeco, "b", 0) > 0 Then d = d + 1
        If InStr(publicFontDeco, "i", 0) > 0 Then d = d + 2

        c = Val(publicFontSizeVal)

        b = New Font(publicFontName, c, d)

        Textzwei.Font = b
        Textzwei.ForeColor = Color.FromName(publicFontColor)

        ' The dialog is seeded too, so reopening it starts from the saved font.
        FontDialog1.Font = b
        FontDialog1.Color = Color.FromName(publicFontColor)
        Textzwei.Refresh()
        Textzwei.Show()
z:
        FileClose(11)
    End Sub
    ''' <summary>
    ''' Only overwrites an existing font.txt and never creates one. It right-aligns the name in 30
    ''' columns and the colour in 10 after the 5-character size, which makes 45 columns, then
    ''' appends the style flag at column 46 to match readFont's layout.
    ''' </summary>
    Private Sub writeFont()
        On Error GoTo z
        If Dir(Application.StartupPath & "\font.txt") = "" Then
            MsgBox(trans(222))
            Exit Sub
        End If
        FileOpen(11, Application.StartupPath & "\font.txt", OpenMode.Output)
        Dim a As String
        a = publicFontSizeStr
        a = a & RSet(publicFontName, 30)
        a = a & RSet(publicFontColor, 10)
        a = Mid(a, 1, 45) & publicFontDeco

        Print(11, a)
        FileClose(11)
z:
    End Sub
    ''' <summary>
    ''' Sets creation, last-access and last-write time of pfad to one random date and time built as
    ''' a string. The "a/b/c" date text is converted with the current culture, so which part becomes
    ''' day or month depends on it. Hours fall in 0–10, and minutes and seconds in 0–58.
    ''' </summary>
    Private Sub versaueZeitEinerDatei(ByVal pfad)
        On Error GoTo z
        Dim creationTimeZ As Date
        Dim tt As Integer = 1 + Int(Rnd() * 11)
        Dim mm As Integer = 1 + Int(Rnd() * 28)
        Dim jj As Integer = 1997 + Int(Rnd() * 5)

        creationTimeZ = tt & "/" & mm & "/" & jj
        tt = Int(Rnd() * 11)
        mm = Int(Rnd() * 59)
        jj = Int(Rnd() * 59)
        creationTimeZ = creationTimeZ & " " & tt & ":" & mm & ":" & jj

        File.SetCreationTime(pfad, creationTimeZ)
        File.SetLastAccessTime(pfad, creationTimeZ)
        File.SetLastWriteTime(pfad, creationTimeZ)

z:
    End Sub
    ''' <summary>
    ''' Clears every attribute flag on an existing file; a path that does not exist is ignored.
    ''' </summary>
    Private Sub dateiAttributeNormal(ByVal pfad)
        On Error GoTo z
        If Dir(pfad, FileAttribute.Hidden Or FileAttribute.System) = "" Then Exit Sub
        File.SetAttributes(pfad, FileAttributes.Normal)

z:
    End Sub
    Private Sub print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles druck.Click
        ' Whitespace-only text also exits, because VB treats "" = Nothing as True.
        If Trim(Textzwei.Text) = Nothing Then Exit Sub

        Dim a As Printing.PrintDocument
        a = New Printing.PrintDocument()


        Dim c As FontStyle
        Dim z As Single
        c = 0
        If InStr(publicFontDeco, "b", 0) > 0 Then c = c + 1
        If InStr(publicFontDeco, "i", 0) > 0 Then c = c + 2

        ' The print font comes from the saved font fields, not from the text box, so those fields
        ' decide what is printed.
        z = publicFontSizeVal
        schrift = New Font(publicFontName, z, c, GraphicsUnit.Point)


        Me.Text = trans(235)

        ' The trailing CR LF ensures the last line ends with a break the page handler can split
        ' on.
        texpp = Textzwei.Text & vbCr & vbLf
        oudpp = ""
        zeilepp = 0

        ' Resetting the cursor to 1 makes each print job start from the beginning of the text.
        startpp = 1

        Dim doPrint As New PrintDialog
        doPrint.Reset()
        Dim result As DialogResult

        Try
            Try
                ' Print() raises this handler once per page until it sets HasMorePages to False.
                AddHandler a.PrintPage, AddressOf druckSeite_PrintPage

                With doPrint
                    .Document = a
                    result = .ShowDialog()
                End With
                Me.Refresh()
                ' Abort or Cancel returns before the engine call and before doPrint is disposed.
                If result = DialogResult.Abort Or result = DialogResult.Cancel Then
                    Me.Text = trans(164)
                    Exit Sub
                End If


                If result = DialogResult.OK Then

                    a.PrinterSettings = doPrint.PrinterSettings
                    a.Print()

                End If
            Catch exception As System.Exception
                MsgBox(trans(223) & " - " & exception.Message, 16, "DalleLix")
            Finally
            End Try
        Catch ex As Exception
            MsgBox(trans(223) & " " & ex.Message, 16, "DalleLix")
        End Try
        doPrint.Dispose()

        ' After printing, the engine is invoked only for src.txt.
        AxASCengineVC261.aSCsrc = Application.StartupPath & "\z.txt" & Chr(0)
        AxASCengineVC261.aSCdest = Application.StartupPath & "\src.txt" & Chr(0)
        AxASCengineVC261.eDmode = 33

        AxASCengineVC261.AboutBox()

        Me.Text = trans(236)

    End Sub

    ''' <summary>
    ''' Lines per page is margin height divided by the font's line height. Characters per line is
    ''' that count times a factor picked by substring match on the font name. Later matches override
    ''' earlier ones, so "arial black" ends at 1.8837, not Arial's factor. The result is then
    ''' clamped between lineC and lineV, and scaled by 0.927 for bold.
    ''' </summary>
    Private Sub druckSeite_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        Dim lineH As Double
        Dim lineC As Double
        Dim lineV As Double
        Dim printoutLine As String
        Dim durchlauf As Integer
        Dim Zeilen As Double

        Zeilen = 0
        Dim dur As Double
        Dim xx As Single
        Dim yenter As Single
        Dim yy As Single
        yy = 0


        durchlauf = 0

        ' Text starts at half the left margin.
        xx = ev.MarginBounds.Left / 2
        yenter = ev.MarginBounds.Top

        printoutLine = Nothing

        lineH = 0
        lineC = 0
        lineV = 0

        Zeilen = Int(ev.MarginBounds.Height / schrift.GetHeight(ev.Graphics))


        lineH = Int(Zeilen * 1.0606)

        If InStr(publicFontName.ToLower, "raevi") > 0 Then lineH = Zeilen * 1.5

        If InStr(publicFontName.ToLower, "bookman old style") > 0 Then lineH = Zeilen * 1.6696
        If InStr(publicFontName.ToLower, "book antiqua") > 0 Then lineH = Zeilen * 1.9395
        If InStr(publicFontName.ToLower, "century gothic") > 0 Then lineH = Zeilen * 1.7946
        If InStr(publicFontName.ToLower, "estrangelo edessa") > 0 Then lineH = Zeilen * 1.4152
        If InStr(publicFontName.ToLower, "franklin gothic medium") > 0 Then lineH = Zeilen * 1.88957
        If InStr(publicFontName.ToLower, "impact") > 0 Then lineH = Zeilen * 2.069
        If InStr(publicFontName.ToLower, "microsoft sans serif") > 0 Then lineH = Zeilen * 1.5
        If InStr(publicFontName.ToLower, "latha") > 0 Then lineH = Zeilen * 2.1696
        If InStr(publicFontName.ToLower, "mv boli") > 0 Then lineH = Zeilen * 2.1636
        If InStr(publicFontName.ToLower, "palatino linotype") > 0 Then lineH = Zeilen * 2.1779
        If InStr(publicFontName.ToLower, "sylfaen") > 0 Then lineH = Zeilen * 2.2098
        If InStr(publicFontName.ToLower, "utah") > 0 Then lineH = Zeilen * 1.4021
        If InStr(publicFontName.ToLower, "trebuchet ms") > 0 Then lineH = Zeilen * 1.5637
        If InStr(publicFontName.ToLower, "georgia") > 0 Then lineH = Zeilen * 1.77222
        If InStr(publicFontName.ToLower, "tunga") > 0 Then lineH = Zeilen * 2.5263
        If InStr(publicFontName.ToLower, "shruti") > 0 Then lineH = Zeilen * 2.6289
        If InStr(publicFontName.ToLower, "gautami") > 0 Then lineH = Zeilen * 2.655

        If InStr(publicFontName.ToLower, "arial") > 0 Then lineH = Zeilen * 1.6177
        If InStr(publicFontName.ToLower, "arial black") > 0 Then lineH = Zeilen * 1.8837
        If InStr(publicFontName.ToLower, "lucida console") > 0 Then lineH = Zeilen * 1.1363
        If InStr(publicFontName.ToLower, "garamond") > 0 Then lineH = Zeilen * 1.8487
        If InStr(publicFontName.ToLower, "tahoma") > 0 Then lineH = Zeilen * 1.5984
        If InStr(publicFontName.ToLower, "verdana") > 0 Then lineH = Zeilen * 1.36727
        If InStr(publicFontName.ToLower, "courier") > 0 Then lineH = Zeilen * 1.1363
        If InStr(publicFontName.ToLower, "times new roman") > 0 Then lineH = Zeilen * 1.67174
        If InStr(publicFontName.ToLower, "narrow") > 0 Then lineH = Zeilen * 1.96439

        lineC = Zeilen * 1.1363
        lineV = Zeilen * 1.9643
        If schrift.Bold = True Then
            lineH = lineH * 0.927
            lineV = lineV * 0.927
            lineC = lineC * 0.927
        End If


        ' Example: 40 lines with a name containing "times new roman" gives lineH 66.87, lineC
        ' 45.45 and lineV 78.57, so 66 characters per line.
        zeichProzeilpp = Int(lineH)
        If zeichProzeilpp < lineC Then zeichProzeilpp = Int(lineC)
        If zeichProzeilpp > lineV Then zeichProzeilpp = Int(lineV)

        ' Runs from 0 to Zeilen inclusive, which is Zeilen+1 rows per page.
        For dur = 0 To Zeilen Step 1

            If texpp = Nothing Then
            Else

                ' Takes up to zeichProzeilpp characters from the cursor and records the last space
                ' in them.
                oudpp = Mid(texpp, startpp, zeichProzeilpp)
                zeilepp = InStrRev(oudpp, " ", -1, 0)
                Dim xpp As Integer
                Dim ypp As Integer
                xpp = zeilepp
                ypp = zeilepp
                zpp = oudpp

                ' A chunk shorter than the limit is the tail and is kept whole; otherwise it is
                ' cut after the last space so words stay intact, and with no space it is cut hard.
                If Len(Trim(oudpp)) + 1 < zeichProzeilpp Then
                ElseIf zeilepp > 0 Then
                    zpp = Mid(oudpp, 1, zeilepp)
                Else
                    zeilepp = Len(oudpp) : xpp = zeilepp : ypp = zeilepp
                End If
                ' A line break inside the chunk ends the line instead: xpp excludes the break and
                ' ypp steps past it. Example: "ab" CR LF "cd" gives ipp=3 and tpp=4, so "ab" is
                ' drawn and the cursor moves 4 to "cd".
                ipp = InStr(zpp, vbCr, 0)
                tpp = InStr(zpp, vbLf, 0)
                If tpp > 0 Then
                    zeilepp = tpp
                    xpp = tpp - 1
                    ypp = tpp

                End If
                If ipp > 0 Then
                    zeilepp = ipp
                    xpp = ipp - 1
                    ypp = ipp


                End If
                If ipp > 0 And tpp > 0 And tpp < ipp Then
                    zeilepp = tpp
                    xpp = tpp - 1
                    ypp = ipp

                ElseIf ipp > 0 And tpp > 0 And ipp < tpp Then
                    zeilepp = ipp
                    xpp = ipp - 1
                    ypp = tpp

                End If


                ' Once the advance reaches the end of texpp, the text is marked finished.
                If startpp + zeilepp >= Len(texpp) + 1 Then
                    zeilepp = Len(texpp) - startpp + 1
                    texpp = Nothing
                Else
                    startpp = startpp + ypp
                End If
                printoutLine = Mid(zpp, 1, xpp)

            End If

            ' Each row is placed one font line height below the previous one, starting at the top
            ' margin.
            yy = yenter + durchlauf * schrift.GetHeight(ev.Graphics)
            ev.Graphics.DrawString(printoutLine, schrift, System.Drawing.Brushes.Black, xx, yy, New StringFormat)
            durchlauf = durchlauf + 1

        Next
        ' Another page is requested while text remains.
        If texpp <> Nothing Then ev.HasMorePages = True

        If texpp = Nothing Then ev.HasMorePages = False

    End Sub

    ''' <summary>
    ''' about.txt works as a one-shot flag: if its first line is "active", nothing is shown.
    ''' Otherwise the handler writes "active" and opens Form3, filled from the translations file.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

        Dim a As String
        If Dir(Application.StartupPath & "\about.txt") <> "" Then
            FileOpen(14, Application.StartupPath & "\about.txt", OpenMode.Input)
            a = LineInput(14)
            FileClose(14)
            If Trim(a) = "active" Then GoTo y
        End If

        FileOpen(14, Application.StartupPath & "\about.txt", OpenMode.Output)
        Print(14, "active")
        FileClose(14)

        Dim fAbout As Form3
        fAbout = New Form3
        fAbout.Show()
        fAbout.BringToFront()

        If Dir(Application.StartupPath & "\obralio\translations about.txt") = "" Then
            MsgBox(trans(224))
        Else
            FileOpen(14, Application.StartupPath & "\obralio\translations about.txt", OpenMode.Input)

            a = ""
            ' The first line becomes the window title. The text box gets four blank lines, the
            ' title, then each remaining line.
            fAbout.Text = LineInput(14)

            a = vbCrLf & vbCrLf & vbCrLf & vbCrLf & fAbout.Text & vbCr & vbLf
            Do While EOF(14) = False
                a = a & LineInput(14) & vbCr & vbLf
                fAbout.TextBox1.Text = a
            Loop
        End If


y:
        ' Every path, including the early jump, ends here so that file number 14 is closed.
        FileClose(14)


    End Sub

    Private Sub saveafterenc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveafterenc.CheckedChanged
        ' checkers runs before the caption is updated to reflect the checkbox state.
        checkers()
        If saveafterenc.Checked = True Then
            Me.Text = trans(196)
        End If
        If saveafterenc.Checked = False Then
            Me.Text = trans(197)
        End If
    End Sub

End Class
End Namespace
