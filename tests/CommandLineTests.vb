' Encode, decode and shred from the command line, without the window, and a .shy
' given alone. The agreement is accepted at a first start, as a user does.
Public Class CommandLineTests
    ' A path under the install's home in the backslash form a Windows command line has (doubled:
    ' Mono splits a started process's arguments as a shell does).
    Private Shared Function Arg(install As Install, name As String) As String
        Return Path.Combine(install.Home, name).Replace("\", "/").Replace("/", "\\")
    End Function

    ' A path as a shell on this system gives it: "/" and a folder with a capital letter.
    Private Shared Function Typed(install As Install, name As String) As String
        Return Path.Combine(install.Home, "Notes", name)
    End Function

    Private Shared Function Accepted() As Install
        Dim install As New Install()
        install.Run("CommandLineTests.Accept")
        File.WriteAllText(Path.Combine(install.Home, "key.txt"), EncryptTests.Key)
        Directory.CreateDirectory(Typed(install, ""))
        File.WriteAllText(Typed(install, "plain.txt"), EncryptTests.Plain)
        Return install
    End Function

    Public Shared Sub Accept()
        Driver.Accept()
    End Sub

    ' The program ends by itself, without a window or message.
    Public Shared Sub Quiet()
        Threading.Thread.Sleep(60000)
        Throw New Exception("the program did not end")
    End Sub

    ' Answers the one message a refused line gives and hands it on in the output.
    Public Shared Sub Refused()
        ' The program ends (End) under its box; Mono's finalizer of an owned box then fails at exit.
        Dim box = Driver.Dialog("MessageBoxForm")
        Driver.Ui(box, Sub() box.Owner = Nothing)
        Console.WriteLine("MESSAGE: " & Driver.Answer("OK"))
    End Sub

    <Fact>
    Public Sub EncodeAndDecodeAPageWithoutTheWindow()
        Dim install = Accepted()
        Dim key = " key=" & Path.Combine(install.Home, "key.txt")
        install.Run("CommandLineTests.Quiet", "encode src=" & Typed(install, "plain.txt") & " dest=" & Typed(install, "Page.hta") & key)
        Assert.Contains("x700", File.ReadAllText(Typed(install, "Page.hta")))
        install.Run("CommandLineTests.Quiet", "decode src=" & Typed(install, "Page.hta") & " dest=" & Typed(install, "Back.txt") & key)
        Assert.Equal(EncryptTests.Plain, File.ReadAllText(Typed(install, "Back.txt")).Trim())
    End Sub

    <Fact>
    Public Sub EncodeAndDecodeAFolderTreeWithTimes()
        Dim install = Accepted()
        ShyTests.MakeTree(install.Home)
        install.Run("CommandLineTests.Quiet", "encode src=" & Arg(install, "tree\") & " dest=" & Arg(install, "tree.shy") & " key=" & Arg(install, "key.txt"))
        install.Run("CommandLineTests.Quiet", "decode src=" & Arg(install, "tree.shy") & " dest=" & Arg(install, "out\") & " key=" & Arg(install, "key.txt"))
        Dim back = Path.Combine(install.Home, "out", "tree", "sub", "deep.bin")
        Assert.Equal("contents of deep.bin", File.ReadAllText(back))
        Assert.Equal(ShyTests.Written, File.GetLastWriteTime(back))
    End Sub

    <Fact>
    Public Sub ShredAFileAndAFolder()
        Dim install = Accepted()
        ShyTests.MakeTree(install.Home)
        install.Run("CommandLineTests.Quiet", "shred " & Typed(install, "plain.txt"))
        install.Run("CommandLineTests.Quiet", "shred " & Arg(install, "tree\"))
        Assert.False(File.Exists(Typed(install, "plain.txt")))
        Assert.False(Directory.Exists(Path.Combine(install.Home, "tree")))
    End Sub

    ' Each wrong line answers with its own message and ends the program.
    <Fact>
    Public Sub WrongLinesAreRefusedEachWithItsMessage()
        Dim install = Accepted()
        Dim key = " key=" & Arg(install, "key.txt")
        Dim src = " src=" & Arg(install, Path.Combine("Notes", "plain.txt"))
        Dim trans = Function(id As Integer) Driver.Trans(id, install.Folder)
        File.WriteAllText(Path.Combine(install.Home, "photo.jpg"), "not text")
        For Each refusal In {Tuple.Create("encode" & src & " dest=" & Arg(install, "page.hta") & " key=" & Arg(install, "none.txt"), trans(133)),
                             Tuple.Create("encode dest=" & Arg(install, "page.hta") & src & key, trans(131)),
                             Tuple.Create("mangle" & src & " dest=" & Arg(install, "page.hta") & key, trans(136)),
                             Tuple.Create("encode" & src & " dest=" & Arg(install, "page.doc") & key, trans(144)),
                             Tuple.Create("encode src=" & Arg(install, "photo.jpg") & " dest=" & Arg(install, "page.htm") & key, trans(143)),
                             Tuple.Create("decode src=" & Arg(install, "page.html") & " dest=" & Arg(install, "page.html") & key, trans(238)),
                             Tuple.Create("decode" & src & " dest=" & Arg(install, "back.txt") & key, "Command line error: source file was not encrypted by DalleLix."),
                             Tuple.Create("shred " & Arg(install, "none.txt"), trans(129))}
            Assert.Contains("MESSAGE: " & refusal.Item2, install.Run("CommandLineTests.Refused", refusal.Item1))
        Next
    End Sub

    ' A .shy given alone (quoted, as its path has a space) says so, and the next Decrypt
    ' takes it without a file dialog.
    <Fact>
    Public Sub ShyAloneIsTakenByTheNextDecrypt()
        Dim install As New Install()
        ShyTests.MakeTree(install.Home)
        install.Run("CommandLineTests.MakeShy")
        install.Run("CommandLineTests.DoubleClicked", """" & Arg(install, "my files.shy") & """")
        Assert.Equal("contents of deep.bin", File.ReadAllText(Path.Combine(install.Home, "out", "deep.bin")))
    End Sub

    Public Shared Sub MakeShy()
        Driver.Accept()
        ShyTests.EncryptInto(Driver.Loaded(), False, "my files.shy")
    End Sub

    Public Shared Sub DoubleClicked()
        Assert.StartsWith("You double-clicked the file", Driver.Answer("OK"))
        Dim main = Driver.Loaded()
        ' A start with arguments shows no "Did you know".
        Assert.Null(Driver.Dialog("DalleLix.hilfe", 3))
        Driver.SetText(main, "Text1", EncryptTests.Key)
        Driver.Click("entschl")
        Driver.ChooseFolder(Driver.Home("out"))
        Assert.StartsWith(Driver.Trans(258), Driver.Answer("OK"))
    End Sub
End Class
