Option Strict Off
Option Explicit On
Imports System.Configuration.Install
Imports System.Runtime.InteropServices
Namespace Experimente2
Partial Public Class Form5
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' aktion 1 and 3 pick existing files, and 2 and 4 pick target paths that may not exist yet.
	''' dirdatei names the file in the startup folder that holds the last used folder. Returns the
	''' chosen path, or "" on cancel.
	''' </summary>
	Function brows(ByVal headline As Object, ByVal aktion As Object, ByVal endung As Object, ByVal dirdatei As Object) As String
		
		Dim errcommon As System.Windows.Forms.DialogResult
		Dim pfad As String = Trim("")
		
		'open common dialog
		Dim selectfiles As New OpenFileDialog
		
		'Variablen für den öffnen pfade button
		Dim index As Integer
		
		Dim zusatzheadline, endung_doch As String
		zusatzheadline = ""
		'set anzahl to zero
		anzahl = 0
		
		
		' For example, cmdEDS = 1 and aktion = 1 returns cmdSRC and sets multi(1). No dialog is
		' shown.
		If cmdEDS = 1 And aktion = 1 Then
			
			brows = cmdSRC
			anzahl = 1
			multi(1) = cmdSRC
			' Jumping to endbrows skips StorePath, so a preset path never changes the remembered
			' folder.
			GoTo endbrows
			
		ElseIf cmdEDS = 1 And aktion = 2 Then 
			
			brows = cmdDEST
			anzahl = 1
			multi(1) = cmdSRC
			GoTo endbrows
			
		ElseIf cmdEDS = 2 And aktion = 3 Then 
			
			brows = cmdSRC
			anzahl = 1
			multi(1) = cmdSRC
			GoTo endbrows
			
		ElseIf cmdEDS = 2 And (aktion = 2 Or aktion = 4) Then 
			
			brows = cmdDEST
			anzahl = 1
			multi(1) = cmdSRC
			GoTo endbrows
			
		End If
		
		
		'check die engines und datei abfragen
		If aktion = 1 Or aktion = 3 Then
			'load form an common dialog
oppath: 
			With selectfiles
				' Reset is needed because a rejected extension jumps back to oppath and reuses the
				' same dialog object, so old settings must be cleared.
				.Reset()
				.FileName = " "
				.Title = zusatzheadline + headline
				.AddExtension = True
				.ValidateNames = True
				.ShowHelp = False
				If Trim(defaultt) <> "" Then
					.FileName = defaultt
				End If
				
				
				
				.Multiselect = False
				.CheckPathExists = True
				.CheckFileExists = True
				.FilterIndex = 1
				
				.DefaultExt = endung
				' This generic filter built from endung is replaced by the specific cases below.
				' The last assignment that matches wins.
				.Filter = "(*" + endung + ")|*" + endung
				
				If endung <> "" Then
					If InStr(endung, ".") > 0 Then
						.DefaultExt = Mid(endung, InStr(endung, ".") + 1, Len(endung) - InStr(endung, "."))
					End If
				End If
				
				If Trim(dirdatei) = "h.txt" And aktion = 3 And Trim(endung) = ".hta" Then
					.Filter = Trans(229) & " (*.hta *.html *.shy *.htm *.shtml)|*.hta;*.html;*.shy;*.htm;*.shtml|" & Trans(230) & " (*.hta)|*.hta|" & Trans(202) & " (*.html)|*.html|" & Trans(112) & " (*.shy)|*.shy|" & Trans(202) & " (*.htm)|*.htm|" & Trans(202) & " (*.shtml)|*.shtml"
				End If
				
				
				
				If Trim(dirdatei) = "t.txt" And aktion = 1 And Trim(endung) = ".*" Then
					.Filter = Trans(228) & " (*.*)|*.*"
					' Only this case allows multi-select, so FileNames holds more than one entry
					' only for t.txt with ".*".
					.Multiselect = True
				End If
				
				If Trim(dirdatei) = "t.txt" And aktion = 1 And Trim(endung) = ".txt" Then
					.Filter = Trans(227) & " (*.txt)|*.txt"
				End If
				If Trim(dirdatei) = "k.txt" And aktion = 1 Then
					.Filter = Trans(113) & " (*.key.txt)|*.key.txt"
				End If
				.InitialDirectory = SetPath(dirdatei)
				errcommon = .ShowDialog
				Me.Refresh() 'Refresh everything
			End With
			'if filecommon<> act =cancel the dialog will hide
			If errcommon = System.Windows.Forms.DialogResult.Abort Or errcommon = System.Windows.Forms.DialogResult.Cancel Then
				brows = "" 
				GoTo endbrows
			End If
			' The prefix is added to the title only if the dialog is shown again; an accepted
			' extension clears it.
			zusatzheadline = Trans(110) & " "
			'Open FileCommon
			index = InStrRev(Trim(selectfiles.FileName), ".")
			' With no dot, or a dot at position 1, the name is accepted without any extension
			' check.
			If Trim(selectfiles.FileName) = "" Or index < 2 Then
				'do nothing brows set befor do not change
			Else
				Dim tempparsend As String
				tempparsend = LCase(Mid(Trim(selectfiles.FileName), index, Len(Trim(selectfiles.FileName)) - index + 1))
				If dirdatei = "h.txt" And aktion = 3 And Trim(endung) = ".hta" Then
					If tempparsend <> ".hta" And tempparsend <> ".html" And tempparsend <> ".shy" And tempparsend <> ".htm" And tempparsend <> ".shtml" Then
						' The dialog opens again, starting from Reset, until the extension matches
						' or the user cancels.
						GoTo oppath
					End If
				End If
				
				If dirdatei = "t.txt" And aktion = 1 And Trim(endung) = ".txt" Then
					If tempparsend <> ".txt" Then
						GoTo oppath
					End If
				End If
				
				If dirdatei = "k.txt" And aktion = 1 Then
					If LCase(rigt(Trim(selectfiles.FileName), 8)) <> ".key.txt" Then
						GoTo oppath
					End If
				End If
				zusatzheadline = "" 
			End If
			endung_doch = "- Activation Key -"
			
			endung_doch = Environ("windir") & "\system\"
			
			' FileNames is capped at 500, so multi must be dimensioned to at least index 500 by
			' the caller.
			anzahl = (selectfiles.FileNames).Length
			
			If anzahl > 500 Then
				anzahl = 500
			End If
			
			' Copies the 0-based FileNames into multi starting at index 1, leaving multi(0)
			' untouched.
			For index = 1 To anzahl
				multi(index) = CStr(selectfiles.FileNames.GetValue(index - 1))
			Next 
			
			pfad = selectfiles.FileName
		End If
		
		
		
		' In this save branch, CheckFileExists and CheckPathExists are off, so new names and
		' folders can be typed in.
		If aktion = 2 Or aktion = 4 Then
			
			
			'do function single do not ruen in a loop
oppathz: 
			With selectfiles
				.Reset()
				.FileName = " "
				.AddExtension = True
				.ShowHelp = False
				
				.CheckPathExists = False
				.CheckFileExists = False
				
				.ValidateNames = True
				.CheckFileExists = False
				
				.FilterIndex = 1
				.DefaultExt = endung
				If Trim(defaultt) <> "" Then
					.FileName = defaultt
				End If
				.DefaultExt = endung
				.Filter = "(*" + endung + ")|*" + endung
				
				
				.Title = zusatzheadline + headline
				
				If dirdatei = "h.txt" And aktion = 4 Then
					'ACHTUNG
					.Filter = "(*" + endung + ")|*" + endung
					If endung = Trim(".html") Then
						.FilterIndex = 1
					End If
				End If
				
				'ACHTUNG für em.htm oder em.txt wird kein extra common gemacht - wird auch ohne common ausgewählt
				
				
				If dirdatei = "t.txt" And aktion = 2 And endung = ".txt" Then
					.Filter = Trans(227) & " (*.txt)|*.txt"
					If endung = Trim(".html") Then
						.FilterIndex = 1
					End If
				End If
				
				
				
				If dirdatei = "t.txt" And aktion = 2 And endung = ".html" Then
					.Filter = "HTML (*.html)|*.html|HTM (*.htm)|*.htm|SHTML (*.shtml)|*.shtml"
					If endung = Trim(".html") Then
						.FilterIndex = 1
					End If
				End If
				' This overrides the h.txt filter set for aktion 4 above. For endung ".shy" the
				' next block narrows it again.
				If dirdatei = "h.txt" And aktion = 2 Then
					.Filter = Trans(111) & " (*.hta)|*.hta|" & Trans(202) & " (*.html)|*.html|" & Trans(202) & " (*.htm)|*.htm|" & Trans(112) & " (*.shy)|*.shy|" & Trans(202) & " (*.shtml)|*.shtml"
					.FilterIndex = 1
				End If
				
				
				If dirdatei = "h.txt" And aktion = 2 And endung = ".shy" Then
					.Filter = Trans(112) & " (*.shy)|*.shy"
					.FilterIndex = 1
				End If
				If dirdatei = "k.txt" And aktion = 2 Then
					.Filter = Trans(113) & " (*.key.txt)|*.key.txt"
					.FilterIndex = 1
				End If
				.InitialDirectory = SetPath(dirdatei)
				
				errcommon = .ShowDialog
				Me.Refresh() 'Refresh everything
				
			End With
			
			If errcommon = System.Windows.Forms.DialogResult.Abort Or errcommon = System.Windows.Forms.DialogResult.Cancel Then
				brows = "" 
				GoTo endbrows
			End If
			
			zusatzheadline = Trans(110) & " "
			
			index = InStrRev(Trim(selectfiles.FileName), ".")
			If Trim(selectfiles.FileName) = "" Or index < 2 Then
				'do nothing return ""
			Else
				Dim tempparsend As String
				tempparsend = LCase(Mid(Trim(selectfiles.FileName), index, Len(Trim(selectfiles.FileName)) - index + 1))
				If dirdatei = "t.txt" And aktion = 2 And Trim(endung) = ".txt" Then
					' Here ".html" is accepted as well as ".txt", even though the filter shows
					' only *.txt.
					If tempparsend <> ".txt" And tempparsend <> ".html" Then
						GoTo oppathz
					End If
				End If
				
				If dirdatei = "t.txt" And aktion = 2 And Trim(endung) = ".html" Then
					If tempparsend <> ".html" And tempparsend <> ".htm" And tempparsend <> ".shtml" Then
						GoTo oppathz
					End If
				End If
				
				'ACHTUNG
				
				If dirdatei = "h.txt" And aktion = 2 Then
					If tempparsend <> ".hta" And tempparsend <> ".html" And tempparsend <> ".shy" And tempparsend <> ".htm" And tempparsend <> ".shtml" Then
						GoTo oppathz
					End If
				End If
				If dirdatei = "h.txt" And aktion = 2 And Trim(endung) = ".shy" Then
					If tempparsend <> ".shy" Then
						GoTo oppathz
					End If
				End If
				
				If dirdatei = "k.txt" And aktion = 2 Then
					If LCase(rigt(Trim(selectfiles.FileName), 8)) <> ".key.txt" Then
						GoTo oppathz
					End If
				End If
				zusatzheadline = ""
				
			End If
			pfad = selectfiles.FileName
		End If
		
		' Any result other than OK blanks pfad, so nothing is stored or returned.
		If errcommon <> System.Windows.Forms.DialogResult.OK Then
			pfad = Trim("")
		End If
		
		If Trim(pfad) <> "" Then
			
			' Only a non-empty path updates the remembered folder for this file kind.
			StorePath(dirdatei, pfad) 'store the actual path
			
		End If
		
		brows = pfad
		
endbrows: 
		selectfiles.Dispose()
		
		
	End Function
	
	''' <summary>
	''' Reduces pfad to its folder and writes it as the whole content of the file dirdatei in the
	''' startup folder, overwriting any earlier entry. For example, C:\docs\a.txt is stored as
	''' C:\docs.
	''' </summary>
	Private Sub StorePath(ByVal dirdatei As Object, ByVal pfad As Object)
		Dim index, joo As Integer 'store pfad to s.txt
		On Error GoTo end2
		
		Dim firstback As Integer = 0
		' The loop scans from the end, so firstback ends up just before the last backslash. With
		' no backslash it stays 0 and an empty line is written.
		For index = Len(Trim(pfad)) To 1 Step -1
			If firstback = 0 And Mid(Trim(pfad), index, 1) = "\" Then
				firstback = index - 1
			End If
		Next 
		' pfad is already cut to firstback characters here, so the Mid in Print cuts nothing more.
		pfad = Mid(Trim(pfad), 1, firstback)
		joo = FreeFile()
		FileOpen(joo, Application.StartupPath & "\" & dirdatei, OpenMode.Output)
		Print(joo, Mid(Trim(pfad), 1, firstback))
		FileClose(joo)
		Exit Sub
' On any error all open files are closed and the error is not passed to the caller.
end2: 
		FileClose()
	End Sub
End Class
End Namespace
