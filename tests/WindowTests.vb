' Chat, font, print, about, manual, Did you know, the save-after check boxes, the
' window's layout and leaving, through Form5's buttons and the windows they open.
Public Class WindowTests
    <Fact>
    Public Sub ChatNeedsALongKeyAndRoundTrips()
        Dim install As New Install()
        install.Run("WindowTests.Chat")
    End Sub

    Public Shared Sub Chat()
        Dim main = Driver.Loaded()
        Driver.SetText(main, "Text1", New String("c"c, 63))
        Driver.Click("secure_chat")
        Assert.StartsWith("At first, please enter the key", Driver.Answer("OK"))
        Driver.SetText(main, "Text1", New String("c"c, 64))
        Driver.Click("secure_chat")
        Dim chat = Driver.Dialog("DalleLix.s_chat")
        Driver.SetText(chat, "innBox", "Meet me at noon.")
        Driver.Click(chat, "encryptButton")
        Dim cipher = Driver.WaitFor(Function() If(Driver.Text(chat, "outBox").StartsWith("[[DalleLix-chat:"), Driver.Text(chat, "outBox"), Nothing))
        Assert.NotNull(cipher)
        Assert.DoesNotContain("noon", cipher)
        Driver.SetText(chat, "innBox", "")
        Driver.Click(chat, "decryptButton")
        Assert.True(Driver.WaitFor(Function() Driver.Text(chat, "innBox") = "Meet me at noon.", 20))
        ' a partner with another key cannot read it
        Driver.SetText(main, "Text1", New String("d"c, 64))
        Driver.Click("secure_chat")
        Dim other = Driver.WaitFor(Function() Driver.Forms().FirstOrDefault(Function(f) TypeOf f Is DalleLix.s_chat AndAlso f IsNot chat))
        Driver.SetText(other, "outBox", cipher)
        Driver.Click(other, "decryptButton")
        Assert.Equal("This message was not made with your key (or it was changed on its way).", Driver.Answer("OK"))
        Assert.Equal("", Driver.Text(other, "innBox"))
    End Sub

    <Fact>
    Public Sub FontIsTakenAndKept()
        Dim install As New Install()
        install.Run("WindowTests.PickFont")
        Assert.EndsWith("Redbixxx", File.ReadAllText(Path.Combine(install.UserFolder, "font.txt")).Trim())
        install.Run("WindowTests.FontKept")
    End Sub

    Public Shared Sub PickFont()
        Dim main = Driver.Loaded()
        Driver.Click("fontTaste")
        Driver.ChooseFont(New Font(FontFamily.GenericSerif, 14, FontStyle.Bold Or FontStyle.Italic), Color.Red)
        Assert.True(Driver.WaitFor(Function() Driver.Ui(main, Function() Driver.Control(main, "Textzwei").ForeColor = Color.Red), 10))
        FontKept()
    End Sub

    Public Shared Sub FontKept()
        Dim main = Driver.Loaded()
        Dim box = Driver.Control(main, "Textzwei")
        Driver.WaitFor(Function() Driver.Ui(main, Function() box.Font.Name = FontFamily.GenericSerif.Name), 10)
        Driver.Ui(main, Sub()
                            Assert.Equal(FontFamily.GenericSerif.Name, box.Font.Name)
                            Assert.Equal(14.0F, box.Font.Size)
                            Assert.True(box.Font.Bold AndAlso box.Font.Italic)
                            Assert.Equal(Color.Red.ToArgb(), box.ForeColor.ToArgb())
                        End Sub)
    End Sub

    ' The box's text through the print dialog to the default printer (CUPS "PDF").
    <Fact>
    Public Sub PrintsTheBox()
        Dim install As New Install()
        Dim before = PrintJobs()
        install.Run("WindowTests.Print")
        Assert.True(Driver.WaitFor(Function() PrintJobs() > before, 30), "no job reached the printer")
    End Sub

    ' Jobs the default printer has finished, as CUPS lists them.
    Private Shared Function PrintJobs() As Integer
        Dim info As New Diagnostics.ProcessStartInfo("lpstat", "-W completed -o")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using p = Diagnostics.Process.Start(info)
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Length
        End Using
    End Function

    Public Shared Sub Print()
        Dim main = Driver.Loaded()
        Driver.SetText(main, "Textzwei", "A line to print." & vbCrLf & "And a second one.")
        Driver.Click("druck")
        Driver.Press(Driver.Dialog("DialogForm"), "OK")
        Driver.WaitTitle(main, Driver.Trans(236), 60)
    End Sub

    ' About and the manual open once a session; the manual's flags switch its language.
    <Fact>
    Public Sub AboutAndManualOncePerSession()
        Dim install As New Install()
        install.Run("WindowTests.AboutAndManual")
    End Sub

    Public Shared Sub AboutAndManual()
        Dim main = Driver.Loaded()
        Dim aboutText = File.ReadAllLines(Path.Combine(Application.StartupPath, "obralio", "translations about.txt"), System.Text.Encoding.Default)
        Dim english = File.ReadAllLines(Path.Combine(Application.StartupPath, "obralio", "translations manual.txt"), System.Text.Encoding.Default)(0)
        Dim german = File.ReadAllLines(Path.Combine(Application.StartupPath, "translations anleitung.txt"), System.Text.Encoding.Default)(0)
        Driver.Click("PictureBox1")
        Dim about = Driver.Dialog("Experimente2.Form3")
        Assert.True(Driver.WaitFor(Function() Driver.Text(about, "TextBox1").Contains(aboutText.Last(Function(l) l.Trim() <> "")), 10))
        Assert.Equal(aboutText(0), Driver.Text(about))

        Driver.Click("readme")
        Dim manual = Driver.Dialog("Experimente2.Form2")
        Assert.True(Driver.WaitFor(Function() Driver.Text(manual, "Text1").Contains(english), 10))
        Driver.Click(manual, "ger")
        Assert.True(Driver.WaitFor(Function() Driver.Text(manual) = german AndAlso Driver.Text(manual, "Text1").Contains(german), 10))
        Driver.Click(manual, "usa")
        Assert.True(Driver.WaitFor(Function() Driver.Text(manual) = english AndAlso Driver.Text(manual, "Text1").Contains(english), 10))

        Driver.Click("PictureBox1")
        Driver.Click("readme")
        Thread.Sleep(2000)
        Assert.Equal(1, Driver.Forms().Count(Function(f) TypeOf f Is Experimente2.Form3))
        Assert.Equal(1, Driver.Forms().Count(Function(f) TypeOf f Is Experimente2.Form2))
    End Sub

    ' After the agreement, the next start shows "Did you know" while tooltip.txt says False;
    ' its check box writes tooltip.txt, and then it stays away.
    <Fact>
    Public Sub DidYouKnowAtStartUntilTicked()
        Dim install As New Install()
        install.Run("LicenceTests.Accepted")
        install.Run("WindowTests.DidYouKnow")
        Assert.Equal("True", File.ReadAllText(Path.Combine(install.UserFolder, "tooltip.txt")).Trim())
        install.Run("WindowTests.NoDidYouKnow")
    End Sub

    Public Shared Sub DidYouKnow()
        Driver.Loaded()
        Dim hint = Driver.Dialog("DalleLix.hilfe")
        Assert.NotNull(hint)
        Driver.Ui(hint, Sub() CType(Driver.Control(hint, "CheckBox1"), CheckBox).Checked = True)
    End Sub

    Public Shared Sub NoDidYouKnow()
        Driver.Loaded()
        Assert.Null(Driver.Dialog("DalleLix.hilfe", 3))
    End Sub

    ' Both "save after" boxes are kept in check.txt and come back at the next start.
    <Fact>
    Public Sub SaveAfterBoxesKeptOverARestart()
        Dim install As New Install()
        install.Run("WindowTests.TickSaveAfter")
        Assert.Equal("TT", File.ReadAllText(Path.Combine(install.UserFolder, "check.txt")).Trim())
        install.Run("WindowTests.SaveAfterTicked")
    End Sub

    Public Shared Sub TickSaveAfter()
        Dim main = Driver.Loaded()
        Driver.Click("saveafterenc")
        Driver.WaitTitle(main, Driver.Trans(196))
        Driver.Click("saveafterdecoding")
        Driver.WaitTitle(main, Driver.Trans(194))
    End Sub

    Public Shared Sub SaveAfterTicked()
        Dim main = Driver.Loaded()
        Assert.True(Driver.WaitFor(Function() Driver.Ui(main, Function() CType(Driver.Control(main, "saveafterenc"), CheckBox).Checked AndAlso CType(Driver.Control(main, "saveafterdecoding"), CheckBox).Checked), 10))
    End Sub

    ' Resizing lays the controls out.
    <Fact>
    Public Sub ResizingLaysOutTheControls()
        Dim install As New Install()
        install.Run("WindowTests.Resize")
    End Sub

    Public Shared Sub Resize()
        Dim main = Driver.Loaded()
        ' (the X screen here keeps the window narrower than the 985 pixels of the wide layout)
        Driver.Ui(main, Sub() main.Size = New Size(760, 560))
        Assert.True(Driver.WaitFor(Function() Driver.Ui(main, Function() LaidOut(main)), 10), "not laid out at " & Driver.Ui(main, Function() main.Size.ToString()))
    End Sub

    Private Shared Function LaidOut(main As Form) As Boolean
        Dim b = main.Width, h = main.Height + If(main.Width > 985, 88, 0)
        Return Driver.Control(main, "Text1").Width = b - 148 AndAlso Driver.Control(main, "Textzwei").Width = b - 85 AndAlso
            Driver.Control(main, "GroupBox1").Location = New Point(32, h - 218) AndAlso Driver.Control(main, "GroupBox2").Location = New Point(b - 262, h - 218) AndAlso
            Driver.Control(main, "GroupBox3").Top = h - If(b > 985, 212, 132)
    End Function

    ' Leaving asks to wipe the clipboard, overwrites both fields and resets the markers.
    <Fact>
    Public Sub LeavingWipesAndResets()
        Dim install As New Install()
        install.Run("LicenceTests.Accepted")
        install.Run("WindowTests.Leave")
        For Each marker In {"m.txt", "about.txt", "didUknow.txt"}
            Assert.Equal("inactive", File.ReadAllText(Path.Combine(install.UserFolder, marker)).Trim())
        Next
    End Sub

    Public Shared Sub Leave()
        Dim main = Driver.Loaded()
        Driver.Click("PictureBox1")
        Driver.Click("readme")
        Dim others = {Driver.Dialog("Experimente2.Form3"), Driver.Dialog("Experimente2.Form2"), Driver.Dialog("DalleLix.hilfe")}
        For Each other In others
            Driver.Ui(other, Sub() other.Close())
        Next
        Assert.Equal("active", File.ReadAllText(Driver.Home("Sample Vendor Ltd_Application_Data\m.txt")).Trim())
        Driver.SetText(main, "Textzwei", "a secret note")
        Driver.Click("boxtoclip")
        Driver.WaitTitle(main, Driver.Trans(185))
        Dim key = Driver.Control(main, "Text1"), box = Driver.Control(main, "Textzwei")
        main.BeginInvoke(New MethodInvoker(AddressOf main.Close))
        Assert.Contains("a secret note", Driver.Answer("Yes"))
        Assert.True(Driver.WaitFor(Function() main.IsDisposed, 10))
        Assert.Equal(New String("x"c, 1024), key.Text)
        Assert.Equal(New String("x"c, 1024), box.Text)
    End Sub
End Class
