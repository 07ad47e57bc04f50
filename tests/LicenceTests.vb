' The licence agreement, the trial over starts and the activation dialog, as Form5's
' start and its buttons open them.
Public Class LicenceTests
    <Fact>
    Public Sub AcceptingTheAgreementSeedsTheGenerator()
        Dim install As New Install()
        install.Run("LicenceTests.AcceptAgreement")
        Assert.Equal("ok", File.ReadAllText(Path.Combine(install.UserFolder, "z.txt")).Trim())
        ' the third number comes from the 7th to 9th characters typed, "ghi"
        Assert.Contains(" 131974 ", File.ReadAllText(Path.Combine(install.UserFolder, "ndm.txt")))
    End Sub

    Public Shared Sub AcceptAgreement()
        Dim main = Driver.Loaded()
        Dim agreement = Driver.Dialog("DalleLix.Form4")
        Driver.WaitTitle(agreement, "License Agreement")
        Driver.Click("shredder")
        Driver.WaitTitle(main, Driver.Trans(155))
        Driver.Click(agreement, "Button1")
        Driver.WaitTitle(agreement, "Start the random generator")
        Assert.Equal("ok", File.ReadAllText(Driver.Home("Sample Vendor Ltd_Application_Data\z.txt").Replace("\", "/")).Trim())
        ' Accepting writes the open command of DalleLix documents, the program's and the file's path quoted.
        Assert.EndsWith("dallelix.exe"" ""%1""", CStr(Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("DalleLix.Document\shell\open\command").GetValue("")))
        Driver.SetText(agreement, "TextBox1", "abc")
        Driver.Click(agreement, "Button1")
        Assert.Equal("Please enter 6 more characters.", Driver.Answer("OK"))
        Driver.SetText(agreement, "TextBox1", "abcdefghi")
        Driver.Click(agreement, "Button1")
        Assert.True(Driver.WaitFor(Function() agreement.IsDisposed, 10))
    End Sub

    <Fact>
    Public Sub RefusingTheAgreementEndsTheProgram()
        Dim install As New Install()
        install.Run("LicenceTests.RefuseAgreement")
        Assert.Equal("nicht ok", File.ReadAllText(Path.Combine(install.UserFolder, "z.txt")).Trim())
    End Sub

    Public Shared Sub RefuseAgreement()
        Driver.Loaded()
        Driver.Click(Driver.Dialog("DalleLix.Form4"), "Button2")
        Thread.Sleep(20000)
        Throw New Exception("the program did not end")
    End Sub

    ' The activation dialog from its button, on the second start (the first start's agreement marks the dialog shown).
    <Fact>
    Public Sub ActivationDialogRefusesAWrongKey()
        Dim install As New Install()
        install.Run("LicenceTests.Accepted")
        install.Run("LicenceTests.WrongKeyFromButton")
    End Sub

    Public Shared Sub Accepted()
        Driver.Loaded()
        Driver.Accept()
    End Sub

    Public Shared Sub WrongKeyFromButton()
        Driver.Loaded()
        Driver.Click("activateButton")
        RefuseWrongKey(Driver.Dialog("DalleLix.Form4"))
    End Sub

    ' Key-entry mode: installation code "M####-###"; a wrong key is refused, then 9 seconds pass.
    Public Shared Sub RefuseWrongKey(dialog As Form)
        Driver.WaitTitle(dialog, "Activation Key entry")
        Assert.Matches("^M\d{3,4}-\d{3}$", Driver.Text(dialog, "Label4"))
        Driver.SetText(dialog, "TextBox1", "12345")
        Driver.Click(dialog, "Button1")
        Assert.StartsWith("Sorry, invalid Activation Key!", Driver.Answer("OK"))
        Dim refused = DateTime.Now
        Assert.True(Driver.WaitFor(Function() dialog.IsDisposed, 30))
        Assert.True((DateTime.Now - refused).TotalSeconds >= 7.5, "no countdown")
    End Sub

    ' Ten starts of one install; the count goes down once a start, the 10th start is the
    ' last: the activation dialog opens and encrypt, shredder and chat only ask for a licence.
    <Fact>
    Public Sub TrialRunsOutOnTheTenthStart()
        Dim install As New Install()
        Dim counts As New List(Of Double)
        install.Run("LicenceTests.Accepted")
        counts.Add(Sessions(install))
        For start = 2 To 9
            install.Run("LicenceTests.TrialStart")
            counts.Add(Sessions(install))
        Next
        For i = 1 To counts.Count - 1
            Assert.Equal(counts(i - 1) - 1, counts(i))
        Next
        install.Run("LicenceTests.TrialEnded")
        Assert.Equal(counts.Last(), Sessions(install))
    End Sub

    Private Shared Function Sessions(install As Install) As Double
        Return Val(File.ReadAllText(Path.Combine(install.UserFolder, "SysCom Seteuro_AcL53.txt")))
    End Function

    Public Shared Sub TrialStart()
        Dim main = Driver.Loaded()
        Assert.True(Driver.WaitFor(Function() Driver.Ui(main, Function() Driver.Control(main, "verschl").Visible AndAlso Not Driver.Control(main, "shadow").Visible), 10))
        ' something in the clipboard lets the closing question come at once
        Driver.Ui(main, Sub() Clipboard.SetDataObject("x"))
    End Sub

    Public Shared Sub TrialEnded()
        Dim main = Driver.Loaded()
        Dim dialog = Driver.Dialog("DalleLix.Form4")
        Assert.True(Driver.WaitFor(Function() Driver.Ui(main, Function() Not Driver.Control(main, "verschl").Visible AndAlso Driver.Control(main, "shadow").Visible), 10))
        Driver.Click("shadow")
        Assert.Equal("Please purchase a DalleLix license to be eligible to make use of the Encoding feature.", Driver.Answer("OK"))
        Driver.Click("shredder")
        Assert.Equal("Please purchase a DalleLix license to be eligible to make use of the Shredder.", Driver.Answer("OK"))
        Driver.SetText(main, "Text1", New String("k"c, 80))
        Driver.Click("secure_chat")
        Assert.Equal("Please purchase a DalleLix license to be eligible to make use of the Secure Private Chat.", Driver.Answer("OK"))
        Assert.Null(Driver.Dialog("DalleLix.s_chat", 2))
        RefuseWrongKey(dialog)
    End Sub
End Class
