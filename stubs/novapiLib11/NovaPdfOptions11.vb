' Stand-in for the PDF printer SDK's options API (novapiLib11), a Windows COM library that can't
' be had here. It keeps the printer's option profiles in memory and has no licence: the licence
' step always refuses.
Imports System.Runtime.InteropServices

Public Enum NovaOptions
	NOVAPDF_PROFILE_NAME
	NOVAPDF_SAVE_PROMPT_TYPE
	NOVAPDF_SAVE_FOLDER
	NOVAPDF_SAVE_FILE_NAME
	NOVAPDF_SAVE_FILEEXIST_ACTION
	NOVAPDF_URL_ANALIZE
	NOVAPDF_COMPRESS_ENABLE
	NOVAPDF_COMPRESS_HIGH_COLOR
	NOVAPDF_COMPRESS_HIGH_COLOR_TYPE
	NOVAPDF_COMPRESS_HIGH_COLOR_LEVEL
	NOVAPDF_COMPRESS_TEXT_GRAPHICS
	NOVAPDF_COMPRESS_TEXT_GRAPHICS_LEVEL
	NOVAPDF_FONTS_EMBED_ALL_USED_FONTS
	NOVAPDF_DOCINFO_SUBJECT
	NOVAPDF_DOCINFO_TITLE
End Enum

Public Enum NovaErrors
	NV_NO_ACTIVE_PROFILE = &H80040101
	NV_NO_MORE_PROFILES = &H80040102
End Enum

Public Class NovaPdfOptions11Class

	' The printer's profiles and its active and default state belong to the printer, so every
	' instance shares them. profileIds keeps the order in which the profiles were added.
	Private Shared profileIds As New List(Of String)
	Private Shared savedProfiles As New Dictionary(Of String, Dictionary(Of NovaOptions, Object))
	Private Shared activeProfileId As String = ""
	Private Shared defaultPrinter As String = ""

	Private printerName As String = ""
	Private previousDefaultPrinter As String = ""
	' The loaded profile; its options reach savedProfiles only through SaveProfile.
	Private workingProfileId As String = ""
	Private workingOptions As New Dictionary(Of NovaOptions, Object)
	Private nextProfileIndex As Integer = 0

	Public Sub Initialize(ByVal printer As String, ByVal password As String)
		printerName = printer
	End Sub

	Public Sub AddProfile(ByVal name As String, ByVal flags As Integer, ByRef id As String)
		id = Guid.NewGuid().ToString("B")
		Dim options As New Dictionary(Of NovaOptions, Object)
		options(NovaOptions.NOVAPDF_PROFILE_NAME) = name
		savedProfiles(id) = options
		profileIds.Add(id)
	End Sub

	Public Sub LoadProfile(ByVal id As String)
		workingOptions = New Dictionary(Of NovaOptions, Object)(savedProfiles(id))
		workingProfileId = id
	End Sub

	Public Sub SaveProfile()
		savedProfiles(workingProfileId) = New Dictionary(Of NovaOptions, Object)(workingOptions)
	End Sub

	Public Sub DeleteProfile(ByVal id As String)
		If Not profileIds.Remove(id) Then Throw New COMException("The printer has no profile """ & id & """")
		savedProfiles.Remove(id)
		If activeProfileId = id Then activeProfileId = ""
	End Sub

	Public Sub SetOptionString(ByVal name As NovaOptions, ByVal value As String)
		workingOptions(name) = value
	End Sub

	Public Sub SetOptionLong(ByVal name As NovaOptions, ByVal value As Integer)
		workingOptions(name) = value
	End Sub

	Public Sub SetOptionBool(ByVal name As NovaOptions, ByVal value As Integer)
		workingOptions(name) = value
	End Sub

	' An option never set reads as "" or 0.
	Public Sub GetOptionString(ByVal name As NovaOptions, ByRef value As String)
		Dim stored As Object = Nothing
		workingOptions.TryGetValue(name, stored)
		value = CStr(stored)
	End Sub

	Public Sub GetOptionBool(ByVal name As NovaOptions, ByRef value As Integer)
		Dim stored As Object = Nothing
		workingOptions.TryGetValue(name, stored)
		value = CInt(stored)
	End Sub

	Public Sub GetFirstProfile(ByRef id As String)
		nextProfileIndex = 0
		GetNextProfile(id)
	End Sub

	Public Sub GetNextProfile(ByRef id As String)
		If nextProfileIndex >= profileIds.Count Then
			Throw New COMException("The printer has no more profiles", NovaErrors.NV_NO_MORE_PROFILES)
		End If
		id = profileIds(nextProfileIndex)
		nextProfileIndex += 1
	End Sub

	Public Sub GetActiveProfile(ByRef id As String)
		If activeProfileId = "" Then
			Throw New COMException("The printer does not have an active profile", NovaErrors.NV_NO_ACTIVE_PROFILE)
		End If
		id = activeProfileId
	End Sub

	Public Sub SetActiveProfile(ByVal id As String)
		activeProfileId = id
	End Sub

	Public Sub SetDefaultPrinter()
		previousDefaultPrinter = defaultPrinter
		defaultPrinter = printerName
	End Sub

	Public Sub RestoreDefaultPrinter()
		defaultPrinter = previousDefaultPrinter
	End Sub

	' The SDK's licence step for the print. This stand-in has no licence, so it always refuses.
	Public Sub LicenseShellExecuteFile(ByVal file As String)
		Throw New COMException("No licence for the printer SDK: printing """ & file & """ is refused")
	End Sub

End Class
