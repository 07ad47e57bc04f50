' The shredder overwrites and deletes chosen files ("No") or a chosen folder ("Yes").
Public Class ShredTests
    <Fact>
    Public Sub ChosenFileAndFolderAreShredded()
        Dim install As New Install()
        ShyTests.MakeTree(install.Home)
        File.WriteAllText(Path.Combine(install.Home, "secret.txt"), "secret")
        install.Run("ShredTests.Shred")
        Assert.False(File.Exists(Path.Combine(install.Home, "secret.txt")))
        Assert.False(Directory.Exists(Path.Combine(install.Home, "tree")))
    End Sub

    Public Shared Sub Shred()
        Dim main = Driver.Loaded()
        Driver.Accept()
        Driver.Click("shredder")
        Driver.Answer("No")
        Driver.ChooseFile(Driver.Home("secret.txt"))
        Assert.Equal(Driver.Trans(263), Driver.Answer("OK"))
        Driver.Click("shredder")
        Driver.Answer("Yes")
        Driver.ChooseFolder(Driver.Home("tree"))
        Assert.Equal(Driver.Trans(263), Driver.Answer("OK"))
    End Sub
End Class
