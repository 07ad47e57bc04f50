<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' A fresh install for each test: a copy of the built program folder, with this test assembly beside
' it, and a fresh home folder. Scenarios run inside a new process started from that copy (see Driver).
Public Class Install
    Public ReadOnly Folder As String = NewFolder("prog")
    Public ReadOnly Home As String = NewFolder("home")

    ' The test folder holds the built program (DalleLix.exe, Stubs.dll and the data beside them).
    Public Sub New()
        CopyTree(Path.GetDirectoryName(New Uri(GetType(Install).Assembly.CodeBase).LocalPath), Folder)
    End Sub

    Public Shared Function NewFolder(name As String) As String
        Dim p = Path.Combine(Path.GetTempPath(), "dallelix-tests", Guid.NewGuid().ToString("N"), name)
        Directory.CreateDirectory(p)
        Return p
    End Function

    Private Shared Sub CopyTree(src As String, dest As String)
        For Each d In Directory.GetDirectories(src, "*", SearchOption.AllDirectories)
            Directory.CreateDirectory(d.Replace(src, dest))
        Next
        For Each f In Directory.GetFiles(src, "*", SearchOption.AllDirectories)
            File.Copy(f, f.Replace(src, dest), True)
        Next
    End Sub

    ' The user folder the program makes (MKuserFolder).
    Public ReadOnly Property UserFolder As String
        Get
            Return Path.Combine(Home, "Sample Vendor Ltd_Application_Data")
        End Get
    End Property

    ' Starts the program (Form5.Main) in a new process with the given command line and runs the
    ' scenario, a Shared Sub of a test class, against it; fails with the process's output.
    Public Function Run(scenario As String, Optional arguments As String = "", Optional program As String = "Tests.exe") As String
        Dim info As New Diagnostics.ProcessStartInfo("mono", """" & Path.Combine(Folder, program) & """ " & arguments)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        info.WorkingDirectory = Home
        info.EnvironmentVariables("HOME") = Home
        info.EnvironmentVariables("USERPROFILE") = Home
        info.EnvironmentVariables("userprofile") = Home
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        info.EnvironmentVariables("DALLELIX_SCENARIO") = scenario
        Using p = Diagnostics.Process.Start(info)
            Dim err = p.StandardError.ReadToEndAsync()
            Dim out = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(180000) Then p.Kill()
            Dim text = out.Result & err.Result
            Assert.True(p.HasExited AndAlso p.ExitCode = 0 AndAlso Not text.Contains("SCENARIO FAILED"), scenario & " failed:" & vbLf & text)
            Return text
        End Using
    End Function
End Class
