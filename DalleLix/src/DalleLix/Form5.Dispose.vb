' Clears sensitive data from the screen and clipboard when the form closes, and keeps small status
' files in a per-user data folder. Dispose may ask the user to wipe the clipboard text, then
' always blanks the two text boxes and writes "inactive" into three marker files before releasing
' components. The remaining helpers build that folder path, record checkbox choices, update button
' states from a session count, and write one file's name, timestamps and attributes for later use.
Imports System.IO
Imports System.Messaging
Imports AxFTEN3Lib
Imports System.Web
Imports System.Security.Cryptography.MD5CryptoServiceProvider
Namespace DalleLix
Partial Public Class Form5
    Inherits System.Windows.Forms.Form
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Dim clipboarded As String
        ' Mono finalizes the form at exit, after End: its controls are gone by then.
        If Not disposing Then Exit Sub
        ' If lizens is "nicht ok", the clipboard prompt is skipped, but the field wipe and marker
        ' files still run at l9.
        If lizens = "nicht ok" Then
            GoTo l9
        End If
        ' Any runtime error from here on jumps straight to the cleanup at fehler, so a clipboard
        ' failure cannot stop the disposal.
        On Error GoTo fehler
        Dim finder As String = "1"
        Dim check4 As System.Windows.Forms.IDataObject
        check4 = Clipboard.GetDataObject
        If check4.GetDataPresent(DataFormats.Text) Then _
            clipboarded = check4.GetData(DataFormats.Text)
        ' Only the first 200 characters are shown in the prompt, with " [...]" added, so a long
        ' clipboard cannot make the message box huge.
        If Len(clipboarded) > 200 Then clipboarded = Mid(clipboarded, 1, 200) & " [...]"
        If Trim(clipboarded) <> "" Then
            finder = MsgBox(trans(231) & vbCr & vbCr & clipboarded & vbCr & vbCr & trans(232) & vbCr & vbCr & trans(233), 36, trans(234))
        End If
        If finder = 6 Then
            Dim tester As String = ""
            Dim cc As Double
            ' The clipboard is first overwritten with one "x" per original character, for example
            ' 12 x's for 12 characters, and then replaced with two spaces.
            For cc = 1 To Len(clipboarded)
                tester = tester & "x"
            Next
            Clipboard.SetDataObject(tester)
            Clipboard.SetDataObject("  ")
        End If
fehler:
l9:
        clipboarded = ""
        Dim e As Double
        ' Fills both text boxes with 1024 x's, overwriting whatever they held before the form goes
        ' away.
        For e = 1 To 1024
            clipboarded = clipboarded & "x"
        Next e
        Me.Text1.Text = clipboarded
        Me.Textzwei.Text = clipboarded
        ' File number 14 is closed before each open, so a handle left open elsewhere on 14 cannot
        ' make FileOpen fail.
        FileClose(14)
        FileOpen(14, Application_UserAppDataPath() & "\m.txt", OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        Print(14, "inactive")
        FileClose(14)
        FileClose(14)
        FileOpen(14, Application_UserAppDataPath() & "\didUknow.txt", OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        Print(14, "inactive")
        FileClose(14)
        FileClose(14)
        FileOpen(14, Application_UserAppDataPath() & "\about.txt", OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        Print(14, "inactive")
        FileClose(14)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public Function Application_UserAppDataPath() As String
        Dim s_x_i_p As String
        ' Builds the folder from the user profile variable and the trimmed company name; the
        ' common-data function below returns the same path.
        s_x_i_p = Environ("userprofile") & "\" & Trim(Application.CompanyName) & "_Application_Data"
        Return s_x_i_p
    End Function
    Public Function Application_CommonAppDataPath() As String
        Dim s_x_i_p As String
        s_x_i_p = Environ("userprofile") & "\" & Trim(Application.CompanyName) & "_Application_Data"
        Return s_x_i_p
    End Function
    Private Sub checkers()
        Dim finder1 As String
        On Error GoTo fehler
        ' When html is 255, nothing is written and only the close-all runs.
        If html = 255 Then GoTo fehlered
        FileOpen(14, Application_UserAppDataPath() & "\check.txt", OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        ' Each Checked value becomes its first letter, so decrypt on and encrypt off writes "TF".
        finder1 = Mid(Trim(saveafterdecoding.Checked), 1, 1) & Mid(Trim(saveafterenc.Checked), 1, 1)
        PrintLine(14, finder1)
        FileClose(14)
fehler:
fehlered:
        ' FileClose with no argument closes every open file, covering both the success and error
        ' paths.
        FileClose()
    End Sub
    Function binDec(ByVal src As String, ByVal dest As String, ByVal kie As String)
        ' Reset and FileClose release all file numbers before the folder tree is processed; the
        ' function sets no return value.
        Reset()
        FileClose()
        Me.Text = trans(100) & " " & src
        decFoldTree(src)
        clearDir()
        If Dir(Trim(Application_UserAppDataPath() & "\_3Nx92.gif")) <> "" Then
            Kill(Trim(Application_UserAppDataPath() & "\_3Nx92.gif"))
        End If
    End Function
    Private Sub killgif()
        If Dir(Application_UserAppDataPath() & "\_3Nx92.gif") <> "" Then Kill(Trim(Application_UserAppDataPath()) & "\_3Nx92.gif")
    End Sub
    Protected Sub updateButtons(ByVal sessions As Object)
        activateButton.Visible = True
        ' A count of 0 hides the activate button but still reaches the unlocked path, because only
        ' 1, negatives and values above 11 jump to shadowedit.
        If sessions = 0 Then activateButton.Visible = False
        If sessions < 0 Or sessions > 11 Then GoTo shadowedit
        If sessions = 1 Then GoTo shadowedit
        ' Counts 2 to 11 mark the license and writer as "ok" and show the encryption button.
        lizens = "ok"
        DalleLixWriter = "ok"
        verschl.Visible = True
        shadow.Visible = False
        shredder.BackColor = Color.White
        shredder.ForeColor = Color.FromArgb(225, 98, 0)
        saveafterenc.BackColor = Color.FromArgb(140, 177, 220)
        GroupBox1.ForeColor = Color.DarkSlateBlue
        secure_chat.ForeColor = Color.Black
        Exit Sub
shadowedit:
        DalleLixWriter = "schicht"
        verschl.Visible = False
        shadow.Visible = True
        ToolTip1.SetToolTip(shadow, "Please purchase a DalleLix license to be eligible to make use of the Encryption feature.")
        shredder.BackColor = Color.White
        shredder.ForeColor = Color.DarkGray
        ToolTip1.SetToolTip(shredder, "Please purchase a DalleLix license to be eligible to make use of the Shredder.")
        saveafterenc.BackColor = Color.LightGray
        GroupBox1.ForeColor = Color.DarkGray
        secure_chat.ForeColor = Color.DarkGray
        ToolTip1.SetToolTip(secure_chat, "Please purchase a DalleLix license to be eligible to make use of the Secure Private Chat.")
        activateButton.Visible = True
    End Sub
    Public Sub f_i_l_eF_o_l_d_e_rGen(ByVal filePath As String)
        Dim fileNum As Integer = FreeFile()
        ' Unlike the helpers above, this uses the framework's UserAppDataPath, so these files can
        ' land in a different folder.
        FileOpen(fileNum, Application.UserAppDataPath & "\SF-v618-f_i_l_e.txt", OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        ' The name is taken from the last backslash on, so "C:\a\b.txt" (backslash at 5, length
        ' 10) gives 10 - 5 + 1 = 6 characters, "\b.txt".
        Print(fileNum, Mid(filePath, InStrRev(filePath, "\"), Len(filePath) - InStrRev(filePath, "\") + 1) & vbNullChar & vbCr & vbLf)
        Print(fileNum, File.GetCreationTime(filePath).ToString() & vbNullChar & vbCr & vbLf)
        Print(fileNum, File.GetLastAccessTime(filePath).ToString() & vbNullChar & vbCr & vbLf)
        Print(fileNum, File.GetLastWriteTime(filePath).ToString() & vbNullChar & vbCr & vbLf)
        Print(fileNum, File.GetAttributes(filePath).ToString() & vbNullChar & vbCr & vbLf)
        Print(fileNum, "eNd*oF*fIlE" & vbNullChar & vbCr & vbLf)
        FileClose(fileNum)
        fileNum = FreeFile()
        FileOpen(fileNum, Application.UserAppDataPath & "\SF-v618-f_o_l_d_e_r.txt", OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        Print(fileNum, "SF-v618" & vbNullChar & vbCr & vbLf)
        Print(fileNum, "eNd*oF*fIlE" & vbNullChar & vbCr & vbLf)
        FileClose(fileNum)
        ' Both counters are reset to 1, matching the single file just recorded.
        anzahl = 1
        binAnzahl = 1
    End Sub

End Class
End Namespace
