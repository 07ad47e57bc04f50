' The key field (Text1) and the text box (Textzwei) through their buttons.
Public Class KeyFieldTests
    <Fact>
    Public Sub GenerateKeyOffersToSaveIt()
        Dim install As New Install()
        Directory.CreateDirectory(Path.Combine(install.Home, "Keys"))
        install.Run("KeyFieldTests.GenerateKey")
    End Sub

    Public Shared Sub GenerateKey()
        Dim main = Driver.Loaded()
        Driver.Click("generateRND")
        Assert.StartsWith(Driver.Trans(117), Driver.Answer("No"))
        Dim first = Driver.Text(main, "Text1")
        Assert.Equal(1024, first.Length)
        Driver.WaitTitle(main, Driver.Trans(312) & " 1024")
        Driver.Click("generateRND")
        Driver.Answer("Yes")
        Driver.Press(Driver.Dialog("DialogForm"), "Cancel")
        Driver.WaitTitle(main, Driver.Trans(105))
        Dim key = Driver.Text(main, "Text1")
        Assert.NotEqual(first, key)
        ' Saved into a folder with a capital letter, the key loads back the same, and the dialog
        ' reopens in that folder.
        Driver.Click("savekey")
        Driver.ChooseFile(Driver.Home("Keys\generated.txt"))
        Driver.WaitTitle(main, Driver.Trans(125))
        Driver.Click("clearkey")
        Driver.WaitTitle(main, Driver.Trans(186))
        Driver.Click("loadkey")
        Driver.ChooseFile("generated.txt")
        Driver.WaitTitle(main, Driver.Trans(126))
        Assert.Equal(key, Driver.Text(main, "Text1"))
    End Sub

    <Fact>
    Public Sub SaveKeyRefusesShortKeysAndWritesTheFile()
        Dim install As New Install()
        install.Run("KeyFieldTests.SaveKey")
        Assert.Equal(New String("s"c, 40), File.ReadAllText(Path.Combine(install.Home, "saved.txt")).TrimEnd())
        Assert.Equal(install.Home, Directory.GetFiles(install.Home, "k.txt", SearchOption.AllDirectories).Where(Function(f) Not f.StartsWith(install.UserFolder)).Select(Function(f) File.ReadAllText(f).Trim().Replace("\", "/")).Single())
    End Sub

    Public Shared Sub SaveKey()
        Dim main = Driver.Loaded()
        Driver.SetText(main, "Text1", "too short")
        Driver.Click("savekey")
        Driver.WaitTitle(main, Driver.Trans(123))
        Driver.SetText(main, "Text1", New String("s"c, 40))
        Driver.Click("savekey")
        Driver.ChooseFile(Driver.Home("saved.txt"))
        Driver.WaitTitle(main, Driver.Trans(125))
    End Sub

    ' A .txt key loads as text, another file becomes a key, a short one is refused; the last key
    ' file comes back at the next start.
    <Fact>
    Public Sub LoadKeyFromTextAndOtherFiles()
        Dim install As New Install()
        File.WriteAllText(Path.Combine(install.Home, "short.txt"), "abc" & vbCrLf)
        File.WriteAllText(Path.Combine(install.Home, "key.txt"), New String("t"c, 40) & vbCrLf)
        File.WriteAllBytes(Path.Combine(install.Home, "picture.bin"), Enumerable.Range(0, 100).Select(Function(i) CByte(i * 7 Mod 256)).ToArray())
        install.Run("KeyFieldTests.LoadKeys")
        install.Run("KeyFieldTests.LastKeyBack")
    End Sub

    Public Shared Sub LoadKeys()
        Dim main = Driver.Loaded()
        Driver.Click("loadkey")
        Driver.ChooseFile(Driver.Home("short.txt"))
        Assert.Equal(Driver.Trans(425), Driver.Answer("OK"))
        Driver.Click("loadkey")
        Driver.ChooseFile(Driver.Home("key.txt"))
        Driver.WaitTitle(main, Driver.Trans(126))
        Assert.Equal(New String("t"c, 40), Driver.Text(main, "Text1"))
        Driver.Click("loadkey")
        Driver.ChooseFile(Driver.Home("picture.bin"))
        Driver.WaitTitle(main, Driver.Trans(126))
        Dim key = Driver.Text(main, "Text1")
        Assert.True(key.Length >= 32, key)
        File.WriteAllText(Driver.Home("expected key"), key)
    End Sub

    Public Shared Sub LastKeyBack()
        Dim main = Driver.Loaded()
        Dim key = File.ReadAllText(Driver.Home("expected key"))
        Driver.WaitFor(Function() Driver.Text(main, "Text1") = key, 10)
        Assert.Equal(key, Driver.Text(main, "Text1"))
    End Sub

    ' Typing shows what is missing or the strength; the clipboard buttons of both
    ' fields, control characters dropped on the way into the key field; clearing.
    <Fact>
    Public Sub ClipboardButtonsAndKeyTitle()
        Dim install As New Install()
        install.Run("KeyFieldTests.Clipboard")
    End Sub

    Public Shared Sub Clipboard()
        Dim main = Driver.Loaded()
        Driver.SetText(main, "Text1", "ключ" & New String("k"c, 16))
        Driver.WaitTitle(main, Driver.Trans(298) & " 12 " & Driver.Trans(301))
        Assert.Equal("ключ" & New String("k"c, 16), Driver.Text(main, "Text1"))
        Driver.SetText(main, "Text1", New String("k"c, 40))
        Driver.WaitTitle(main, Driver.Trans(302) & " 240" & Driver.Trans(303))

        Driver.SetText(main, "Textzwei", "first line" & vbTab & "with a tab" & vbCrLf & "second line of the box")
        Dim box = Driver.Text(main, "Textzwei")
        Driver.Click("boxtoclip")
        Driver.WaitTitle(main, Driver.Trans(185))
        Driver.Click("clearbox")
        Driver.WaitTitle(main, Driver.Trans(187))
        Assert.Equal("", Driver.Text(main, "Textzwei"))
        Driver.Click("toinputbox")
        Driver.WaitTitle(main, Driver.Trans(184))
        Assert.Equal(box, Driver.Text(main, "Textzwei"))
        Driver.Click("tokeyfield")
        Driver.WaitTitle(main, Driver.Trans(182))
        Assert.Equal("first linewith a tabsecond line of the box", Driver.Text(main, "Text1"))

        Driver.SetText(main, "Text1", New String("q"c, 50))
        Driver.Click("keytoclip")
        Driver.WaitTitle(main, Driver.Trans(183))
        Driver.Click("clearkey")
        Driver.WaitTitle(main, Driver.Trans(186))
        Assert.Equal("", Driver.Text(main, "Text1"))
        Driver.Click("tokeyfield")
        Driver.WaitTitle(main, Driver.Trans(182))
        Assert.Equal(New String("q"c, 50), Driver.Text(main, "Text1"))
    End Sub
End Class
