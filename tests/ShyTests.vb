' Files and folder trees encrypted into a .shy container and decrypted back into
' a chosen folder with their times, through Form5's Encrypt and Decrypt buttons.
Public Class ShyTests
    Public Shared ReadOnly Written As New DateTime(2001, 2, 3, 4, 5, 6)

    Public Shared Sub MakeTree(home As String)
        Directory.CreateDirectory(Path.Combine(home, "tree", "sub"))
        Directory.CreateDirectory(Path.Combine(home, "out"))
        For Each f In {Path.Combine(home, "tree", "top.txt"), Path.Combine(home, "tree", "sub", "deep.bin")}
            File.WriteAllText(f, "contents of " & Path.GetFileName(f))
            File.SetLastWriteTime(f, Written)
        Next
    End Sub

    ' Encrypts the files or folder the answer picks into name (Encrypt button, empty box).
    Public Shared Sub EncryptInto(main As Form, folder As Boolean, name As String)
        Driver.SetText(main, "Text1", EncryptTests.Key)
        Driver.Click("verschl")
        Driver.Answer(If(folder, "Yes", "No"))
        If folder Then Driver.ChooseFolder(Driver.Home("tree")) Else Driver.ChooseFile(Driver.Home("tree\sub\deep.bin"))
        Driver.ChooseFile(Driver.Home(name))
        Driver.Answer("OK")
    End Sub

    ' Decrypts name into the out folder (Decrypt button, empty box) and gives back the message.
    Public Shared Function DecryptFrom(main As Form, name As String) As String
        Driver.Click("entschl")
        Driver.ChooseFile(Driver.Home(name))
        Driver.ChooseFolder(Driver.Home("out"))
        Return Driver.Answer("OK")
    End Function

    <Fact>
    Public Sub FilesComeBackFromAShyWithTheirTimes()
        Dim install As New Install()
        MakeTree(install.Home)
        install.Run("ShyTests.Files")
        Dim back = Path.Combine(install.Home, "out", "deep.bin")
        Assert.Equal("contents of deep.bin", File.ReadAllText(back))
        Assert.Equal(Written, File.GetLastWriteTime(back))
    End Sub

    Public Shared Sub Files()
        Dim main = Driver.Loaded()
        Driver.Accept()
        EncryptInto(main, False, "files.shy")
        Assert.StartsWith(Driver.Trans(258), DecryptFrom(main, "files.shy"))
    End Sub

    <Fact>
    Public Sub FolderTreeComesBackFromAShyWithTheirTimes()
        Dim install As New Install()
        MakeTree(install.Home)
        install.Run("ShyTests.Folder")
        For Each f In {Path.Combine("tree", "top.txt"), Path.Combine("tree", "sub", "deep.bin")}
            Dim back = Path.Combine(install.Home, "out", f)
            Assert.Equal("contents of " & Path.GetFileName(f), File.ReadAllText(back))
            Assert.Equal(Written, File.GetLastWriteTime(back))
        Next
    End Sub

    Public Shared Sub Folder()
        Dim main = Driver.Loaded()
        Driver.Accept()
        EncryptInto(main, True, "tree.shy")
        Assert.StartsWith(Driver.Trans(258), DecryptFrom(main, "tree.shy"))
    End Sub

    ' A wrong key answers with criticalBox and writes nothing.
    <Fact>
    Public Sub WrongKeyForAShyIsRefused()
        Dim install As New Install()
        MakeTree(install.Home)
        install.Run("ShyTests.WrongKey")
        Assert.Empty(Directory.GetFileSystemEntries(Path.Combine(install.Home, "out")))
    End Sub

    Public Shared Sub WrongKey()
        Dim main = Driver.Loaded()
        Driver.Accept()
        EncryptInto(main, False, "files.shy")
        Driver.SetText(main, "Text1", EncryptTests.Key.ToUpper())
        Driver.Click("entschl")
        Driver.ChooseFile(Driver.Home("files.shy"))
        Assert.StartsWith(Driver.Trans(101), Driver.Answer("OK"))
    End Sub
End Class
