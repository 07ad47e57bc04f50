' Runs inside the process that Install.Run starts: starts the program through DalleLix.Form5.Main,
' as its own exe does, and drives it from a second thread as a user would, through its buttons
' and the dialogs they open. The scenario is a Shared Sub named by DALLELIX_SCENARIO.
Public Class Driver
    Private Shared failure As String

    <STAThread()>
    Public Shared Sub Main()
        Dim name = Environment.GetEnvironmentVariable("DALLELIX_SCENARIO")
        Dim scenario = GetType(Driver).Assembly.GetType(name.Substring(0, name.LastIndexOf("."c))).GetMethod(name.Substring(name.LastIndexOf("."c) + 1))
        Dim t As New Thread(Sub()
                                Try
                                    scenario.Invoke(Nothing, Nothing)
                                    If Application.OpenForms.Count > 0 Then
                                        Leave()
                                        ' Mono sometimes keeps Application.Run going after the form is gone.
                                        Thread.Sleep(5000)
                                        Environment.Exit(0)
                                    End If
                                Catch ex As Exception
                                    failure = If(ex.InnerException, ex).ToString()
                                    Console.WriteLine("SCENARIO FAILED: " & failure)
                                    Console.WriteLine("OPEN WINDOWS: " & String.Join(" | ", Forms().Select(Function(f) f.GetType().Name & " """ & f.Text & """ " & f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f))))
                                    Environment.Exit(1)
                                End Try
                            End Sub)
        t.IsBackground = True
        ' Mono's text layout (Line.RecalculateLine) now and then adds a font to its kerning table
        ' that is there already and throws "Item has already been added": let a second add pass.
        GetType(TextBox).Assembly.GetType("System.Windows.Forms.Line").GetField("kerning_fonts", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, New KerningTable())
        t.Start()
        DalleLix.Form5.Main()
        t.Join(60000)
        Environment.Exit(If(failure Is Nothing, 0, 1))
    End Sub

    Private Class KerningTable
        Inherits Hashtable

        Public Overrides Sub Add(key As Object, value As Object)
            Me(key) = value
        End Sub
    End Class

    ' Closes the main window and answers "No" to the clipboard question.
    Public Shared Sub Leave()
        Dim main = Program()
        main.BeginInvoke(New MethodInvoker(AddressOf main.Close))
        Dim box = Dialog("MessageBoxForm", 5)
        If box IsNot Nothing Then Press(box, "No")
        ' Mono may drop the close while a message box just answered is still ending: try again.
        If Not WaitFor(Function() main.IsDisposed, 10) Then Leave()
    End Sub

    Public Shared Function Forms() As Form()
        Do
            Try
                Return Application.OpenForms.Cast(Of Form)().Where(Function(f) f.IsHandleCreated AndAlso Not f.IsDisposed).ToArray()
            Catch ex As InvalidOperationException
            End Try
        Loop
    End Function

    Public Shared Function WaitFor(Of T)(probe As Func(Of T), Optional seconds As Integer = 30) As T
        Dim until = DateTime.Now.AddSeconds(seconds)
        Do
            Dim v = probe()
            If v IsNot Nothing AndAlso Not v.Equals(False) Then Return v
            If DateTime.Now > until Then Return Nothing
            Thread.Sleep(100)
        Loop
    End Function

    Public Shared Function Program() As Form
        Return WaitFor(Function() Forms().FirstOrDefault(Function(f) TypeOf f Is DalleLix.Form5))
    End Function

    ' Runs code on the thread of the form's window.
    Public Shared Function Ui(Of T)(form As Form, code As Func(Of T)) As T
        Return CType(form.Invoke(code), T)
    End Function

    Public Shared Sub Ui(form As Form, code As Action)
        form.Invoke(code)
    End Sub

    Public Shared Function Field(Of T)(form As Form, name As String) As T
        Return Ui(form, Function() CType(form.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy).GetValue(form), T))
    End Function

    Public Shared Function Control(form As Form, name As String) As Control
        Return Ui(form, Function() form.Controls.Find(name, True).First())
    End Function

    ' Clicks a control as the mouse would, without waiting for what it opens.
    Public Shared Sub Click(form As Form, name As String)
        Dim c = Control(form, name)
        form.BeginInvoke(New MethodInvoker(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {EventArgs.Empty})))
    End Sub

    Public Shared Sub Click(name As String)
        Click(Program(), name)
    End Sub

    Public Shared Function Text(form As Form, Optional name As String = Nothing) As String
        Return Ui(form, Function() If(name Is Nothing, form.Text, Control(form, name).Text))
    End Function

    Public Shared Sub SetText(form As Form, name As String, value As String)
        Dim c = Control(form, name)
        Ui(form, Sub() c.Text = value)
    End Sub

    ' Waits for a window of the given type name (MessageBoxForm, a file dialog's DialogForm, ...).
    Public Shared Function Dialog(typeName As String, Optional seconds As Integer = 30) As Form
        Return WaitFor(Function() Forms().LastOrDefault(Function(f) f.GetType().Name = typeName OrElse f.GetType().FullName = typeName), seconds)
    End Function

    ' Waits for a message box, presses its button, and gives back its message.
    Public Shared Function Answer(button As String) As String
        Dim box = Dialog("MessageBoxForm")
        Assert.True(box IsNot Nothing, "no message box")
        Dim message = Ui(box, Function() CStr(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box)))
        Press(box, button)
        WaitFor(Function() box.IsDisposed OrElse Not box.Visible, 10)
        Return message
    End Function

    Public Shared Sub Press(form As Form, button As String)
        Ui(form, Sub()
                     Dim b = All(form).OfType(Of Button)().First(Function(x) x.Text.Replace("&", "") = button)
                     b.PerformClick()
                 End Sub)
    End Sub

    Public Shared Function All(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(All(x)))
    End Function

    ' Answers an open or save file dialog with a path (several files as "a" "b").
    Public Shared Sub ChooseFile(path As String)
        Dim box = Dialog("DialogForm")
        Assert.True(box IsNot Nothing, "no file dialog")
        Ui(box, Sub()
                    Dim owner = box.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box)
                    Dim name = CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(owner), ComboBox)
                    name.Text = path
                    CType(GetType(FileDialog).GetField("openSaveButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(owner), Button).PerformClick()
                End Sub)
        WaitFor(Function() box.IsDisposed OrElse Not box.Visible, 10)
    End Sub

    ' Answers the folder dialog with a folder.
    Public Shared Sub ChooseFolder(path As String)
        Dim box = Dialog("DialogForm")
        Assert.True(box IsNot Nothing, "no folder dialog")
        Ui(box, Sub()
                    Dim owner = box.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box)
                    Dim tree = owner.GetType().GetField("folderBrowserTreeView", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(owner)
                    tree.GetType().GetProperty("SelectedPath").SetValue(tree, path)
                    CType(owner.GetType().GetField("okButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(owner), Button).PerformClick()
                End Sub)
        WaitFor(Function() box.IsDisposed OrElse Not box.Visible, 10)
    End Sub

    ' Accepts the licence agreement through Form4's own button and seeds the random generator.
    Public Shared Sub Accept()
        Dim agreement = Dialog("DalleLix.Form4")
        Assert.True(agreement IsNot Nothing, "no agreement")
        Dim title = Text(agreement)
        Click(agreement, "Button1")
        WaitFor(Function() Text(agreement) <> title, 10)
        SetText(agreement, "TextBox1", "seed the generator")
        Click(agreement, "Button1")
        WaitFor(Function() agreement.IsDisposed, 10)
    End Sub

    ' The text of a translation id, as trans(id) reads it from the program folder (this one's by default).
    Public Shared Function Trans(id As Integer, Optional folder As String = Nothing) As String
        Dim line = File.ReadAllLines(Path.Combine(If(folder, Application.StartupPath), "obralio", "translations prg.txt"), System.Text.Encoding.Default).First(Function(l) l.StartsWith("0" & id & "#"))
        Return line.Substring(line.IndexOf("#"c) + 1).Trim()
    End Function

    ' A path under the install's home folder, in the backslash form the program uses.
    Public Shared Function Home(name As String) As String
        Return (Environment.GetEnvironmentVariable("HOME") & "\" & name).Replace("/", "\")
    End Function

    ' Waits until the form's title reads the expected text, and asserts it.
    Public Shared Sub WaitTitle(form As Form, expected As String, Optional seconds As Integer = 15)
        WaitFor(Function() Text(form) = expected, seconds)
        Assert.Equal(expected, Text(form))
    End Sub

    ' Answers the font dialog with a font and colour, as if picked there, and presses OK.
    Public Shared Sub ChooseFont(font As Drawing.Font, color As Drawing.Color)
        Dim box = Dialog("DialogForm")
        Assert.True(box IsNot Nothing, "no font dialog")
        Ui(box, Sub()
                    Dim owner = CType(box.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box), FontDialog)
                    owner.Font = font
                    owner.Color = color
                    CType(GetType(FontDialog).GetField("okButton", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(owner), Button).PerformClick()
                End Sub)
        WaitFor(Function() box.IsDisposed OrElse Not box.Visible, 10)
    End Sub

    ' Form5 once its Load has run: Program() can come back before Load starts.
    Public Shared Function Loaded() As Form
        Dim main = Program()
        WaitFor(Function() Not String.IsNullOrEmpty(Field(Of String)(main, "translations_prg")))
        Ui(main, Function() True)
        Return main
    End Function
End Class
