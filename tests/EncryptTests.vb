' Text encrypted into the box or a page and decrypted again, through
' Form5's Encrypt and Decrypt buttons and the dialogs they open.
Public Class EncryptTests
    Public Const Key As String = "a key of more than thirty-two characters, for the tests"
    Public Const Plain As String = "Meet me at the old mill at nine."

    ' Accepts the agreement, sets the key and encrypts the box's text.
    Public Shared Function Encrypt(main As Form, text As String) As String
        Driver.Accept()
        Driver.SetText(main, "Text1", Key)
        Driver.SetText(main, "Textzwei", text)
        Driver.Click("verschl")
        Return Driver.WaitFor(Function() If(Driver.Text(main, "Textzwei").Contains("((((0700"), Driver.Text(main, "Textzwei"), Nothing))
    End Function

    <Fact>
    Public Sub TypedTextIsEncryptedIntoTheBoxAndAPage()
        Dim install As New Install()
        install.Run("EncryptTests.TypedText")
        Dim page = File.ReadAllText(Path.Combine(install.Home, "page.hta"))
        Assert.Contains("x700", page)
        Assert.DoesNotContain("<##cypher##>", page)
    End Sub

    ' Accepts the agreement and encrypts the typed text with "save after encoding" ticked.
    Public Shared Sub EncryptToPage(main As Form, page As String)
        Driver.Accept()
        Driver.Ui(main, Sub() CType(Driver.Control(main, "saveafterenc"), CheckBox).Checked = True)
        Driver.SetText(main, "Text1", Key)
        Driver.SetText(main, "Textzwei", Plain)
        Driver.Click("verschl")
        Driver.ChooseFile(Driver.Home(page))
    End Sub

    Public Shared Sub TypedText()
        Dim main = Driver.Loaded()
        EncryptToPage(main, "page.hta")
        Assert.True(Driver.WaitFor(Function() Driver.Text(main, "Textzwei").Contains("(((((0700")))
        Assert.DoesNotContain(Plain, Driver.Text(main, "Textzwei"))
    End Sub

    <Fact>
    Public Sub TextFileIsEncryptedIntoTheBox()
        Dim install As New Install()
        File.WriteAllText(Path.Combine(install.Home, "letter.txt"), Plain)
        install.Run("EncryptTests.TextFile")
    End Sub

    Public Shared Sub TextFile()
        Dim main = Driver.Loaded()
        Driver.Accept()
        Driver.SetText(main, "Text1", Key)
        Driver.Click("verschl")
        Driver.Answer("No")
        Driver.ChooseFile(Driver.Home("letter.txt"))
        Assert.NotNull(Driver.WaitFor(Function() Driver.Text(main, "Textzwei").Contains("((((0700")))
        Driver.Click("entschl")
        Assert.NotNull(Driver.WaitFor(Function() Driver.Text(main, "Textzwei").Trim() = Plain))
    End Sub

    <Fact>
    Public Sub BoxIsDecryptedInItsFontAndSaved()
        Dim install As New Install()
        install.Run("EncryptTests.DecryptBox")
        Assert.Equal(Plain, File.ReadAllText(Path.Combine(install.Home, "plain.txt"), Text.Encoding.Default).Trim())
    End Sub

    Public Shared Sub DecryptBox()
        Dim main = Driver.Loaded()
        Dim font = Driver.Ui(main, Function() Driver.Control(main, "Textzwei").Font.Name)
        ' Pasted with spaces before it.
        Driver.SetText(main, "Textzwei", "   " & Encrypt(main, Plain))
        Driver.Ui(main, Sub()
                            Driver.Control(main, "Textzwei").Font = New Drawing.Font(Drawing.FontFamily.GenericMonospace, 20)
                            CType(Driver.Control(main, "saveafterdecoding"), CheckBox).Checked = True
                        End Sub)
        Driver.Click("entschl")
        Driver.ChooseFile(Driver.Home("plain.txt"))
        Assert.StartsWith(Driver.Trans(172), Driver.Answer("OK"))
        Assert.True(Driver.WaitFor(Function() Driver.Text(main, "Textzwei").Trim() = Plain))
        Assert.Equal(font, Driver.Ui(main, Function() Driver.Control(main, "Textzwei").Font.Name))
    End Sub

    ' A wrong key leaves the cipher in the box and says so in the title.
    <Fact>
    Public Sub WrongKeyInTheBoxIsRefused()
        Dim install As New Install()
        install.Run("EncryptTests.WrongKey")
    End Sub

    Public Shared Sub WrongKey()
        Dim main = Driver.Loaded()
        Encrypt(main, Plain)
        Driver.SetText(main, "Text1", Key.ToUpper())
        Driver.Click("entschl")
        Assert.NotNull(Driver.WaitFor(Function() Driver.Text(main) = Driver.Trans(174)))
        Assert.Contains("((((((0700", Driver.Text(main, "Textzwei"))
    End Sub

    <Fact>
    Public Sub PageIsDecryptedIntoTheBox()
        Dim install As New Install()
        install.Run("EncryptTests.TypedText")
        install.Run("EncryptTests.Page")
    End Sub

    Public Shared Sub Page()
        Dim main = Driver.Loaded()
        Driver.SetText(main, "Text1", Key)
        Driver.SetText(main, "Textzwei", "")
        Driver.Click("entschl")
        Driver.ChooseFile(Driver.Home("page.hta"))
        Assert.NotNull(Driver.WaitFor(Function() Driver.Text(main, "Textzwei").Trim() = Plain))
    End Sub

    ' The zip stand-in refuses every unlock code, so saving ends in the zip error and
    ' opening a .zip in the unlock message.
    <Fact>
    Public Sub ZipPagesEndInTheLockedComponentsMessages()
        Dim install As New Install()
        File.WriteAllText(Path.Combine(install.Home, "old.zip"), "PK")
        install.Run("EncryptTests.Zip")
        Assert.False(File.Exists(Path.Combine(install.Home, "page.hta")))
    End Sub

    Public Shared Sub Zip()
        Dim main = Driver.Loaded()
        EncryptToPage(main, "page.zip")
        Assert.StartsWith("Internal zip error", Driver.Answer("OK"))
        Driver.Answer("OK")
        Assert.NotNull(Driver.WaitFor(Function() Driver.Text(main, "Textzwei").Contains("((((0700")))
        Driver.SetText(main, "Textzwei", "")
        Driver.Click("entschl")
        Driver.ChooseFile(Driver.Home("old.zip"))
        Assert.Contains("unlock", Driver.Answer("OK").ToLower())
    End Sub
End Class
