' Declares two overloads of the Windows winmm PlaySound function: one takes a sound name, the
' other raw bytes.
Namespace DalleLix
Public Class Sound

    Public Declare Auto Function PlaySound Lib "winmm.dll" Alias "PlaySound" (ByVal name As String, ByVal hmod As Integer, ByVal flags As Integer) As Integer
    ''' <summary>
    ''' Passes the sound data itself, such as an in-memory WAV image, when the flags ask for memory
    ''' playback.
    ''' </summary>
    Public Declare Auto Function PlaySound Lib "winmm.dll" Alias "PlaySound" (ByVal name() As Byte, ByVal hmod As Integer, ByVal flags As Integer) As Integer

End Class
End Namespace
