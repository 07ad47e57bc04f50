' The start and the licence agreement, through Form5.Main as the program starts.
Public Class StartTests
    <Fact>
    Public Sub FirstStartOpensMainWindowAndAgreement()
        Dim install As New Install()
        install.Run("StartTests.FirstStart")
        Assert.Equal("nicht ok", File.ReadAllText(Path.Combine(install.UserFolder, "z.txt")).Trim())
    End Sub

    Public Shared Sub FirstStart()
        Dim main = Driver.Loaded()
        Dim agreement = Driver.Dialog("DalleLix.Form4")
        Assert.NotNull(agreement)
        For Each name In {"Text1", "Textzwei", "generateRND", "loadkey", "savekey", "keytoclip", "tokeyfield", "clearkey",
                          "toinputbox", "boxtoclip", "clearbox", "verschl", "entschl", "shredder", "secure_chat", "fontTaste",
                          "druck", "readme", "PictureBox1", "saveafterenc", "saveafterdecoding"}
            Assert.True(Driver.Ui(main, Function() Driver.Control(main, name).Visible), name)
        Next
        Assert.Equal("DalleLix", Driver.Text(main))
        Driver.Ui(agreement, Sub() agreement.Close())
    End Sub
End Class
