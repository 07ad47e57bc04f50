Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Windows.Forms


Namespace DalleLix
Partial Public Class Form5
    Inherits System.Windows.Forms.Form



#Region " key texts font for file of key texts "
    Private Sub readFont()
        On Error GoTo ende
        If Dir(Application_UserAppDataPath() & "\font.txt") = "" Then MsgBox(trans(222)) : Exit Sub
        FileOpen(11, Application_UserAppDataPath() & "\font.txt", OpenMode.Input)
        Dim tempfont As String = LineInput(11)
        FileClose(11)
        ' The file is one fixed-width record: columns 1-5 size, 6-35 name, 36-45 color name, 46-50
        ' style letters. "   12         Arial   Black b" gives size 12, Arial, Black, bold.
        publicFontName = Trim(Mid(tempfont, 6, 30))
        publicFontSizeStr = Trim(Mid(tempfont, 1, 5))
        publicFontSizeVal = Val(publicFontSizeStr)
        publicFontColor = Trim(Mid(tempfont, 36, 10))
        publicFontDeco = Trim(Mid(tempfont, 46, 5))
        Dim fs As FontStyle = Nothing
        If InStr(publicFontDeco, "b") > 0 Then fs = FontStyle.Bold
        ' Adding Italic onto Bold gives both styles when the style field holds "b" and "i".
        If InStr(publicFontDeco, "i") > 0 Then fs = fs + FontStyle.Italic
        Dim fo As Font = New Font(publicFontName, CSng(Val(publicFontSizeVal)), fs)
        Textzwei.Font = fo
        Textzwei.ForeColor = Color.FromName(publicFontColor)
        FontDialog1.Font = fo
        FontDialog1.Color = Color.FromName(publicFontColor)
        Textzwei.Refresh()
        Textzwei.Show()
ende:
    End Sub

    Private Sub writeFont()
        On Error GoTo ende
        ' Only an existing font file is rewritten; a missing one is never created here.
        If Dir(Application_UserAppDataPath() & "\font.txt") = "" Then MsgBox(trans(222)) : Exit Sub
        FileOpen(11, Application_UserAppDataPath() & "\font.txt", OpenMode.Output)
        Dim tempfont As String
        tempfont = publicFontSizeStr
        ' The name is right-aligned in a 30-column field and the color in a 10-column field; Trim
        ' on reading drops the padding.
        tempfont = tempfont & Mid("                              ", 1, 30 - Len(publicFontName)) & publicFontName
        tempfont = tempfont & Mid("          ", 1, 10 - Len(publicFontColor)) & publicFontColor
        ' Cutting to 45 characters puts the style letters at column 46, where readFont expects
        ' them.
        tempfont = Mid(tempfont, 1, 45) & publicFontDeco
        Print(11, tempfont)
        FileClose(11)
ende:
    End Sub

#End Region

#Region " change file time "
    Private Sub versaueZeitEinerDatei(ByVal pfad)
        On Error GoTo ende
        Dim zza As Date
        ' The string is read as month/day/year in the current culture: month 1 to 11, day 1 to 28
        ' (valid in every month), year 1997 to 2001. If the culture rejects it, the error handler
        ' exits with the file times unchanged.
        zza = CDate(CStr(Int(Rnd(1) * 11) + 1) & "/" & Int(Rnd(1) * 28) + 1 & "/" & (Int(Rnd(1) * 5) + 1997))
        ' Hour 0 to 10, minute and second 0 to 58; all three file times below get this same value.
        zza = CDate(CStr(zza) & " " & Int(Rnd(1) * 11) & ":" & Int(Rnd(1) * 59) & ":" & Int(Rnd(1) * 59))
        File.SetCreationTime(pfad, zza)
        File.SetLastAccessTime(pfad, zza)
        File.SetLastWriteTime(pfad, zza)
ende:
    End Sub

    Private Sub dateiAttributeNormal(ByVal pfad)
        On Error GoTo ende
        If Dir(pfad) = "" Then Exit Sub
        File.SetAttributes(pfad, FileAttributes.Normal)
ende:
    End Sub
#End Region

#Region " print text of a file of type txt or doc"

    Private Sub print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles druck.Click
        Dim dd As Windows.Forms.DialogResult

        If Trim(Textzwei.Text) = Nothing Then Exit Sub

        Dim druck As New PrintDocument
        Dim fs As FontStyle = Nothing
        If InStr(publicFontDeco, "b") > 0 Then fs = FontStyle.Bold
        If InStr(publicFontDeco, "i") > 0 Then fs = fs + FontStyle.Italic
        ' The size is taken as pixels here, while readFont uses the font's default unit.
        schrift = New Font(publicFontName, publicFontSizeVal, fs, GraphicsUnit.Pixel)
        Me.Text = trans(235)
        ' The added CR LF ends the last line with a break like every other line.
        texpp = Textzwei.Text & Chr(13) & Chr(10)
        ' Paging state is reset because PrintPage continues from these fields on each page.
        oudpp = ""
        zeilepp = Nothing
        startpp = 1
        Dim aDialog As New PrintDialog
        aDialog.Reset()
        Try
            Try
                AddHandler druck.PrintPage, New PrintPageEventHandler(AddressOf druckSeite_PrintPage)
                With aDialog
                    .Document = druck
                    dd = .ShowDialog()
                End With
                Me.Refresh()
                ' Cancel returns before the engine settings below; they are set after printing or
                ' after a caught error.
                If dd = DialogResult.Abort Or dd = DialogResult.Cancel Then
                    Me.Text = trans(164)
                    Exit Sub
                End If
                If dd = DialogResult.OK Then
                    druck.PrinterSettings = aDialog.PrinterSettings
                    druck.Print()
                End If
            Catch ex As Exception
                MsgBox(trans(223) & " - " & ex.Message, 16, "DalleLix")
            Finally
            End Try
        Catch ex As Exception
            MsgBox(trans(223) & " " & ex.Message, 16, "DalleLix")
        End Try
        aDialog.Dispose()
        AxASCengineVC261.aSCsrc = Application_UserAppDataPath() & "\z.txt" & Chr(0)
        AxASCengineVC261.aSCdest = Application_UserAppDataPath() & "\src.txt" & Chr(0)
        AxASCengineVC261.eDmode = 33
        AxASCengineVC261.AboutBox()
        Me.Text = trans(236)

    End Sub

    Private Sub druckSeite_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        Dim page As Boolean = True
        Dim xpos As Single
        Dim ypos As Single
        Dim faktor As Double
        Dim zeilenAnzahl As Double = 0
        Dim z As Double
        Dim zeichProzeile As Double
        Dim count As Integer
        Dim y As Single
        Dim yInc As Single = 0

        count = 0
        xpos = ev.MarginBounds.Left / 2
        y = ev.MarginBounds.Top
        Dim tex As String = Nothing
        zeichProzeile = 0 : z = 0 : faktor = 0
        ' Lines per page. A 1000-pixel margin height with a 20-pixel line gives 50.
        zeilenAnzahl = Int(ev.MarginBounds.Height / (schrift.GetHeight(ev.Graphics)))
        zeichProzeile = Int(zeilenAnzahl * 1.0606)
        ' Characters per line are estimated from the line count and a factor for each font. Later
        ' matches override earlier ones, so "arial black" replaces the "arial" factor.
        If InStr(publicFontName.ToLower, "raevi") > 0 Then zeichProzeile = zeilenAnzahl * 1.5
        If InStr(publicFontName.ToLower, "bookman old style") > 0 Then zeichProzeile = zeilenAnzahl * 1.6696
        If InStr(publicFontName.ToLower, "book antiqua") > 0 Then zeichProzeile = zeilenAnzahl * 1.9395
        If InStr(publicFontName.ToLower, "century gothic") > 0 Then zeichProzeile = zeilenAnzahl * 1.7946
        If InStr(publicFontName.ToLower, "estrangelo edessa") > 0 Then zeichProzeile = zeilenAnzahl * 1.4152
        If InStr(publicFontName.ToLower, "franklin gothic medium") > 0 Then zeichProzeile = zeilenAnzahl * 1.88957
        If InStr(publicFontName.ToLower, "impact") > 0 Then zeichProzeile = zeilenAnzahl * 2.069
        If InStr(publicFontName.ToLower, "microsoft sans serif") > 0 Then zeichProzeile = zeilenAnzahl * 1.5
        If InStr(publicFontName.ToLower, "latha") > 0 Then zeichProzeile = zeilenAnzahl * 2.1696
        If InStr(publicFontName.ToLower, "mv boli") > 0 Then zeichProzeile = zeilenAnzahl * 2.1636
        If InStr(publicFontName.ToLower, "palatino linotype") > 0 Then zeichProzeile = zeilenAnzahl * 2.1779
        If InStr(publicFontName.ToLower, "sylfaen") > 0 Then zeichProzeile = zeilenAnzahl * 2.2098
        If InStr(publicFontName.ToLower, "utah") > 0 Then zeichProzeile = zeilenAnzahl * 1.4021
        If InStr(publicFontName.ToLower, "trebuchet ms") > 0 Then zeichProzeile = zeilenAnzahl * 1.5637
        If InStr(publicFontName.ToLower, "georgia") > 0 Then zeichProzeile = zeilenAnzahl * 1.77222
        If InStr(publicFontName.ToLower, "tunga") > 0 Then zeichProzeile = zeilenAnzahl * 2.5263
        If InStr(publicFontName.ToLower, "shruti") > 0 Then zeichProzeile = zeilenAnzahl * 2.6289
        If InStr(publicFontName.ToLower, "gautami") > 0 Then zeichProzeile = zeilenAnzahl * 2.655
        If InStr(publicFontName.ToLower, "arial") > 0 Then zeichProzeile = zeilenAnzahl * 1.6177
        If InStr(publicFontName.ToLower, "arial black") > 0 Then zeichProzeile = zeilenAnzahl * 1.8837
        If InStr(publicFontName.ToLower, "lucida console") > 0 Then zeichProzeile = zeilenAnzahl * 1.1363
        If InStr(publicFontName.ToLower, "garamond") > 0 Then zeichProzeile = zeilenAnzahl * 1.8487
        If InStr(publicFontName.ToLower, "tahoma") > 0 Then zeichProzeile = zeilenAnzahl * 1.5984
        If InStr(publicFontName.ToLower, "verdana") > 0 Then zeichProzeile = zeilenAnzahl * 1.36727
        If InStr(publicFontName.ToLower, "courier") > 0 Then zeichProzeile = zeilenAnzahl * 1.1363
        If InStr(publicFontName.ToLower, "times new roman") > 0 Then zeichProzeile = zeilenAnzahl * 1.67174
        If InStr(publicFontName.ToLower, "narrow") > 0 Then zeichProzeile = zeilenAnzahl * 1.96439
        ' The width is kept between lines*1.1363 and lines*1.9643, so larger font factors are
        ' capped. For 50 lines in Arial: Int(80.885) = 80, inside 56.8 to 98.2.
        z = zeilenAnzahl * 1.1363
        faktor = zeilenAnzahl * 1.9643
        ' page is always True, so this scales bold fonts by 0.927: 80.885 becomes 74.98, printed
        ' as 74.
        If schrift.Bold = page Then
            zeichProzeile = zeichProzeile * 0.927 : faktor = faktor * 0.927
            z = z * 0.927
        End If
        zeichProzeilpp = Int(zeichProzeile)
        If zeichProzeilpp < z Then zeichProzeilpp = Int(z)
        If zeichProzeilpp > faktor Then zeichProzeilpp = Int(faktor)

        For z = 0 To zeilenAnzahl
            If texpp = Nothing Then
            Else
                ' Takes up to one line width of text from startpp, which keeps its position across
                ' pages.
                oudpp = Mid(texpp, startpp, zeichProzeilpp)
                zeilepp = InStrRev(oudpp, " ")
                Dim i As Integer
                Dim j As Integer
                j = zeilepp
                i = zeilepp
                zpp = oudpp
                ' A chunk with spaces trimmed that is shorter than the width is the tail and is
                ' not wrapped. Otherwise it is cut after its last space.
                If Len(Trim(oudpp)) + 1 < zeichProzeilpp Then
                Else
                    If zeilepp > 0 Then zpp = Mid(oudpp, 1, zeilepp)
                End If
                ' A CR or LF ends the line early. j leaves the break out of the printed text, and
                ' i moves past it. For a CR LF pair, i points at the later character, so both are
                ' consumed.
                ipp = InStr(zpp, Chr(13))
                tpp = InStr(zpp, Chr(10))
                If tpp > 0 Then zeilepp = tpp : j = tpp - 1 : i = tpp
                If ipp > 0 Then zeilepp = ipp : j = ipp - 1 : i = ipp
                If ipp > 0 And tpp > 0 And tpp < ipp Then
                    zeilepp = tpp : j = tpp - 1 : i = ipp
                ElseIf ipp > 0 And tpp > 0 And ipp < tpp Then
                    zeilepp = ipp : j = ipp - 1 : i = tpp
                End If
                ' Reaching the end clears texpp, which ends paging below.
                If startpp + zeilepp >= Len(texpp) + 1 Then
                    zeilepp = Len(texpp) - startpp + 1
                    texpp = Nothing
                Else
                    startpp = startpp + (i)
                End If
                tex = Mid(zpp, 1, j)
            End If
            yInc = y + (count * schrift.GetHeight(ev.Graphics))
            ev.Graphics.DrawString(tex, schrift, Brushes.Black, xpos, yInc, New StringFormat())
            count += 1
        Next z
        If texpp <> Nothing Then ev.HasMorePages = True
        If texpp = Nothing Then ev.HasMorePages = False
    End Sub
#End Region

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Dim test As String
        If Dir(Application_UserAppDataPath() & "\about.txt") = "" Then
        Else
            FileOpen(14, Application_UserAppDataPath() & "\about.txt", OpenMode.Input)
            test = LineInput(14)
            FileClose(14)
            ' "active" in about.txt means the about text was already shown, so it appears only
            ' once.
            If Trim(test) = "active" Then GoTo weiter
        End If
        ' The marker is written before the form opens.
        FileOpen(14, Application_UserAppDataPath & "\about.txt", OpenMode.Output)
        Print(14, "active")
        FileClose(14)
        Dim About As New Form3
        '********** translate form **********************
        About.key = Me.Text1.Text
        '************************************************
        About.Show()
        About.BringToFront()
        If Dir(Application.StartupPath & "\obralio\translations about.txt") = "" Then
            MsgBox(trans(224))
        Else
            FileOpen(14, Application.StartupPath & "\obralio\translations about.txt", OpenMode.Input)
            test = ""
            About.Text = LineInput(14)
            ' Four blank lines come before the title line in the text box.
            test = Chr(13) & Chr(10) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & Chr(13) & Chr(10) & About.Text & Chr(13) & Chr(10)
            Do Until EOF(14)
                test = test & LineInput(14) & Chr(13) & Chr(10)
                About.TextBox1.Text = test
            Loop
        End If
weiter:
        FileClose(14)
    End Sub


    Private Sub saveafterenc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveafterenc.CheckedChanged
        checkers()
        If saveafterenc.Checked = True Then Me.Text = trans(196)
        If Not saveafterenc.Checked Then Me.Text = trans(197)
    End Sub

    Friend Shared Sub EingabeFeldAlsDatei(ByVal source, ByVal Textzwei)
        Dim tempStr As String = ""
        Dim neuzeileposition As Long
        Dim startposition As Long = 0
        Do
            neuzeileposition = InStr(Textzwei, Chr(10))
            If neuzeileposition <= 0 Then Exit Do
            ' Each LF is turned into CR in the local copy, so the next search finds the following
            ' LF. The chunk is then written as CR followed by LF.
            Mid(Textzwei, neuzeileposition, 1) = Chr(13)
            tempStr = tempStr + Mid(Textzwei, startposition + 1, neuzeileposition - startposition) + Chr(10)
            startposition = neuzeileposition
        Loop
        ' After the loop neuzeileposition is 0, so the text after the last LF is appended; Mid
        ' stops at the string end.
        If neuzeileposition < Len(Textzwei) Then
            tempStr = tempStr + Mid(Textzwei, startposition + 1, Len(Textzwei) - neuzeileposition)
        End If
        FileOpen(9, source, OpenMode.Output)
        ' Print adds no line terminator.
        Print(9, tempStr)
        FileClose(9)
    End Sub
#Region "function getFolderStack "
    ''' <summary>
    ''' Returns line parenta+1 of the folder list, so parenta 0 gives the first line. If the file
    ''' has fewer lines, it returns "".
    ''' </summary>
    Public Function getFolderStack(ByVal parenta) As String
        ' FreeFile avoids clashing with the fixed file numbers used elsewhere in this form.
        Dim MyFileEnglFolder As Integer = FreeFile()
        FileOpen(MyFileEnglFolder, Application_UserAppDataPath() & "\SF-v618-f_o_l_d_e_r_ST.txt", OpenMode.Input)
        parenta = parenta + 1
        Dim xF1 As String = ""
        Dim xF2 As Long = 0
        Do
            If EOF(MyFileEnglFolder) Then
                xF1 = ""
            Else
                xF1 = LineInput(MyFileEnglFolder)
                xF2 = xF2 + 1
                If xF2 < parenta Then GoTo weiter2
            End If
            Exit Do
weiter2:
        Loop
        FileClose(MyFileEnglFolder)
        getFolderStack = xF1
    End Function
#End Region
End Class

End Namespace
