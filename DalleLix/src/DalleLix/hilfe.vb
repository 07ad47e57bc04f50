' A help form that builds the per-user data folder path and stores its tooltip checkbox setting in
' that folder.
Option Strict On
Option Explicit On 
Imports System.IO.Directory
Imports System.Text.StringBuilder
Namespace DalleLix
Public Class hilfe
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

#Region " mout "
    Public Function Application_UserAppDataPath() As String
        Application_UserAppDataPath = Environ("userprofile") & "\" & Trim(Application.CompanyName) & "_Application_Data"
    End Function

    Public Function Application_CommonAppDataPath() As String
        ' Builds the same path as Application_UserAppDataPath.
        Application_CommonAppDataPath = Environ("userprofile") & "\" & Trim(Application.CompanyName) & "_Application_Data"
    End Function

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' Each change overwrites tooltip.txt with "True" or "False".
        FileOpen(14, Application_UserAppDataPath() & "\tooltip.txt", OpenMode.Output)
        PrintLine(14, Trim$(CStr(CheckBox1.Checked)))
        FileClose(14)
    End Sub

#End Region

End Class
End Namespace
