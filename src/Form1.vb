Imports novapiLib11
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Public Class Form1

       '	error codes for starting a process
       Const ERROR_FILE_NOT_FOUND As Integer = 2
       Const ERROR_ACCESS_DENIED As Integer = 5

       ' Name of the printer which we are going to use
       Const PRINTER_NAME As String = "novaPDF SDK 11"

       Const SMALL_SIZE_PROFILE As String = "Small Size Profile"
       Const FULL_OPT_PROFILE As String = "Full Options Profile"

       ''' <summary>
       ''' Holds the id returned by AddProfile; empty until AddSmallProfile succeeds, and again once
       ''' Cancel deletes it.
       ''' </summary>
       Dim newSmallSizeProfileId As String = ""
       ''' <summary>
       ''' Holds the id returned by AddProfile; empty until AddFullProfile succeeds, and again once
       ''' Cancel deletes it.
       ''' </summary>
       Dim newFullSizeProfileId As String = String.Empty

       ' Flags de baza pentru manipularea profilurilor de optiuni
       Const PROFILE_IS_PUBLIC As Integer = 0

       ''' <summary>
       ''' Created in Form1_Load; Nothing before that.
       ''' </summary>
       Private mobjNovaOptios As NovaPdfOptions11Class
       Private profilesList As List(Of KeyValuePair(Of String, String))

	Public Sub New()
		'
		' Required for Windows Form Designer support
		'
		Me.InitializeComponent()
	End Sub

	<STAThread()> _
	Public Shared Sub Main()
		Application.Run(New Form1)
	End Sub

	''' <summary>
	''' Options are saved before the empty-file check, so edits are kept even when nothing is
	''' printed.
	''' </summary>
	Private Sub btnStartPrinting_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStartPrinting.Click
           ' Remember possible changes in options
           UpdateProfileFromDialog()

           ' Verificam daca exista fisier pentru convertire
           If txtFileToConvert.Text.Trim() = "" Then
               MessageBox.Show("No file to convert!")
               Exit Sub
           End If

		' profilesList and cmbProfiles.Items are filled in the same order, so a combo index is
		' also the list index of that profile's id.
		mobjNovaOptios.SetActiveProfile(profilesList(cmbProfiles.SelectedIndex).Value)
		' The "Print" verb sends the document to the default printer, so the PDF printer must
		' be made default before the process starts.
		mobjNovaOptios.SetDefaultPrinter()
		' Validate the license
		' validate de 2 ori - o data la setat imprimanta implicita, a 2-a oara la printare
		mobjNovaOptios.LicenseShellExecuteFile(txtFileToConvert.Text)

		' creeam procesul ce va printa fisierul
		Dim process As New Process
		Dim started As Boolean = False
		' Only Win32Exception is caught here, and only the two codes above get a message; any
		' other native error passes silently.
		Try
			process.StartInfo.FileName = txtFileToConvert.Text
			process.StartInfo.Verb = "Print"
			process.StartInfo.CreateNoWindow = True
			process.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
			started = process.Start()
		Catch ex As Win32Exception
			If (ex.NativeErrorCode = ERROR_FILE_NOT_FOUND) Then
				Console.WriteLine(ex.Message + ". Check the path and filename")
			ElseIf (ex.NativeErrorCode = ERROR_ACCESS_DENIED) Then
				Console.WriteLine(ex.Message + ". You do not have permission to print this file.")
			End If
		End Try

		' When a process was started, waits at most 10000 ms (10 seconds); after that the method
		' continues whether or not the printing application has finished.
		If started Then process.WaitForExit(10000)
		' close asigura inchiderea handleur-ilor asociate procesului
		process.Close()

		' Runs only after the wait below, so the print job has had up to 10 seconds to reach
		' the PDF printer before the previous default is restored.
		mobjNovaOptios.RestoreDefaultPrinter()
	End Sub

	Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
		' Apelam dialogul pentru selectarea unui fisier
		openFileDialog1.ShowDialog()
		txtFileToConvert.Text = openFileDialog1.FileName
	End Sub

	''' <summary>
	''' Removes both profiles created in Form1_Load, using the ids stored when they were added; an empty id
	''' (never added, or already deleted by Cancel) is skipped.
	''' </summary>
	Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.FormClosing
		If newFullSizeProfileId <> "" Then mobjNovaOptios.DeleteProfile(newFullSizeProfileId)
		If newSmallSizeProfileId <> "" Then mobjNovaOptios.DeleteProfile(newSmallSizeProfileId)
	End Sub

	Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		Try
			' Instantiere obiect de options
			mobjNovaOptios = New NovaPdfOptions11Class()

			' Instantiere lista profiluri
			profilesList = New List(Of KeyValuePair(Of String, String))()

			' Initializare obiect optiuni
			mobjNovaOptios.Initialize(PRINTER_NAME, "")

			' Cleared before anything is added, so combo indexes start at 0 in step with
			' profilesList.
			cmbProfiles.Items.Clear()

			' Adaugare profiluri noi
			AddSmallProfile()
			AddFullProfile()


			' Citire si afisare lista de profiluri
			Dim id As String = "", selectedProfileId As String = ""
			Try
				mobjNovaOptios.GetActiveProfile(selectedProfileId)
			Catch ex As COMException
				' With no active profile, selectedProfileId stays empty, no id matches it, and
				' the first entry is selected further down.
				If NovaErrors.NV_NO_ACTIVE_PROFILE = ex.ErrorCode Then
					Console.WriteLine("The printer does not have an active profile")
				Else
					Throw ex
				End If
			End Try

			Dim name As String = ""
			' Daca ai doar o interogare fara while mai multe apeluri
			mobjNovaOptios.GetFirstProfile(id)
			mobjNovaOptios.LoadProfile(id)
			mobjNovaOptios.GetOptionString(NovaOptions.NOVAPDF_PROFILE_NAME, name)

			' The key is the display name and the value is the id; the id is what every later
			' lookup uses.
			Dim newProfile As New KeyValuePair(Of String, String)(name, id)
			profilesList.Add(newProfile)
			Dim crtInsertedIndex As Integer = cmbProfiles.Items.Add(name)
			' se retine profilul selectat daca a fost deja ales
			If id = selectedProfileId Then
				' Setting SelectedIndex raises SelectedIndexChanged, which loads that profile
				' into the dialog.
				cmbProfiles.SelectedIndex = crtInsertedIndex
			End If

			' In cazul unei interogari cu mai multe rezultate utilizati while
			Try
				' This loop has no exit of its own; it ends only when GetNextProfile throws
				' NV_NO_MORE_PROFILES.
				While True
					mobjNovaOptios.GetNextProfile(id)
					mobjNovaOptios.LoadProfile(id)
					mobjNovaOptios.GetOptionString(NovaOptions.NOVAPDF_PROFILE_NAME, name)

					newProfile = New KeyValuePair(Of String, String)(name,id)
					profilesList.Add(newProfile)
					crtInsertedIndex = cmbProfiles.Items.Add(name)
					' se retine profilul selectat daca a fost deja ales
					If id = selectedProfileId Then
						cmbProfiles.SelectedIndex = crtInsertedIndex
					End If
				End While
			Catch ex As COMException
				' Any other COM error goes to the outer handler, which stops filling the list.
				If NovaErrors.NV_NO_MORE_PROFILES <> ex.ErrorCode Then
					Throw ex
				End If
			End Try
			' When no listed id matched the active profile, the first profile is selected so
			' the index is never -1 when used later.
			If cmbProfiles.SelectedIndex < 0 Then
				cmbProfiles.SelectedIndex = 0
			End If

			' Actualizare interfata cu profilul selectat
			UpdateDialogFromProfile()
		Catch ex As Exception
			' A failure during loading leaves no usable profile selection, so it is shown and the
			' form closes.
			MessageBox.Show("Error loading the printer profiles:" + vbCrLf + ex.Message)
			Debug.WriteLine(ex.Message)
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' A COMException from any step is swallowed; if AddProfile itself fails,
	''' newSmallSizeProfileId stays empty.
	''' </summary>
	Private Sub AddSmallProfile()
		Try
			' Cream un profil pentru optiunile necesare unei conversii mici
			mobjNovaOptios.AddProfile(SMALL_SIZE_PROFILE, PROFILE_IS_PUBLIC, newSmallSizeProfileId)

			' Incep lucrul cu optiunile in profilul nou
			mobjNovaOptios.LoadProfile(newSmallSizeProfileId)

			' Optiuni cu setari pentru fisierul de iesire
			mobjNovaOptios.SetOptionLong(NovaOptions.NOVAPDF_SAVE_PROMPT_TYPE, 0)
			mobjNovaOptios.SetOptionString(NovaOptions.NOVAPDF_SAVE_FOLDER, "c:\\")
			mobjNovaOptios.SetOptionString(NovaOptions.NOVAPDF_SAVE_FILE_NAME, "PDF Converter small size.pdf")
			mobjNovaOptios.SetOptionLong(NovaOptions.NOVAPDF_SAVE_FILEEXIST_ACTION, 1)

			' Setari pentru diminuarea dimensiunii documentului PDF rezultat
			mobjNovaOptios.SetOptionBool(NovaOptions.NOVAPDF_URL_ANALIZE, 0)
			mobjNovaOptios.SetOptionBool(NovaOptions.NOVAPDF_COMPRESS_ENABLE, 1)
			mobjNovaOptios.SetOptionBool(NovaOptions.NOVAPDF_COMPRESS_HIGH_COLOR, 1)
			mobjNovaOptios.SetOptionLong(NovaOptions.NOVAPDF_COMPRESS_HIGH_COLOR_LEVEL, 75)
			mobjNovaOptios.SetOptionBool(NovaOptions.NOVAPDF_COMPRESS_TEXT_GRAPHICS, 1)
			mobjNovaOptios.SetOptionLong(NovaOptions.NOVAPDF_COMPRESS_TEXT_GRAPHICS_LEVEL, 9)
			mobjNovaOptios.SetOptionBool(NovaOptions.NOVAPDF_FONTS_EMBED_ALL_USED_FONTS, 0)
			' Settings become part of the profile only once SaveProfile runs.
			mobjNovaOptios.SaveProfile()
		Catch ex As COMException
		End Try
	End Sub

	Private Sub AddFullProfile()
		Try
			' Cream un profil pentru optiunile necesare unei conversii mari
			mobjNovaOptios.AddProfile(FULL_OPT_PROFILE, PROFILE_IS_PUBLIC, newFullSizeProfileId)

			' Incep lucrul cu optiunile in profilul nou
			mobjNovaOptios.LoadProfile(newFullSizeProfileId)

			' Optiuni cu setari pentru fisierul de iesire
			mobjNovaOptios.SetOptionLong(NovaOptions.NOVAPDF_SAVE_PROMPT_TYPE, 0)
			mobjNovaOptios.SetOptionString(NovaOptions.NOVAPDF_SAVE_FOLDER, "c:\\")
			mobjNovaOptios.SetOptionString(NovaOptions.NOVAPDF_SAVE_FILE_NAME, "[N] full")
			mobjNovaOptios.SetOptionLong(NovaOptions.NOVAPDF_SAVE_FILEEXIST_ACTION, 1)

			' Setari pentru diminuarea dimensiunii documentului PDF rezultat
			mobjNovaOptios.SetOptionBool(NovaOptions.NOVAPDF_URL_ANALIZE, 1)
			mobjNovaOptios.SetOptionBool(NovaOptions.NOVAPDF_COMPRESS_ENABLE, 1)
			mobjNovaOptios.SetOptionLong(NovaOptions.NOVAPDF_COMPRESS_HIGH_COLOR_TYPE, 1)
			mobjNovaOptios.SetOptionLong(NovaOptions.NOVAPDF_COMPRESS_HIGH_COLOR_LEVEL, 100)
			mobjNovaOptios.SetOptionBool(NovaOptions.NOVAPDF_COMPRESS_TEXT_GRAPHICS, 1)
			mobjNovaOptios.SetOptionLong(NovaOptions.NOVAPDF_COMPRESS_TEXT_GRAPHICS_LEVEL, 6)
			mobjNovaOptios.SetOptionBool(NovaOptions.NOVAPDF_FONTS_EMBED_ALL_USED_FONTS, 1)
			mobjNovaOptios.SaveProfile()
		Catch ex As COMException
		End Try
	End Sub

	Private Sub UpdateDialogFromProfile()
		Dim tempInt As Integer = 0
		Dim profileId As String = ""

		Try
			' Citire valoare profil selectat
			profileId = profilesList(cmbProfiles.SelectedIndex).Value
			' Incarcare profil
			mobjNovaOptios.LoadProfile(profileId)
			' Setari pentru diminuarea dimensiunii documentului PDF rezultat
			mobjNovaOptios.GetOptionBool(NovaOptions.NOVAPDF_COMPRESS_TEXT_GRAPHICS, tempInt)
			' Only the value 1 shows as checked; any other value shows as unchecked.
			chkCompress.CheckState = IIf(tempInt = 1, CheckState.Checked, CheckState.Unchecked)
			mobjNovaOptios.GetOptionBool(NovaOptions.NOVAPDF_URL_ANALIZE, tempInt)
			chkDetectLinks.CheckState = IIf(tempInt = 1, CheckState.Checked, CheckState.Unchecked)
			mobjNovaOptios.GetOptionBool(NovaOptions.NOVAPDF_FONTS_EMBED_ALL_USED_FONTS, tempInt)
			chkEmbedFonts.CheckState = IIf(tempInt = 1, CheckState.Checked, CheckState.Unchecked)

			' Afisare setari pentru fisierul de iesire
			Dim strTempValue As String = ""
			mobjNovaOptios.GetOptionString(NovaOptions.NOVAPDF_SAVE_FILE_NAME, strTempValue)
			Me.txtFilename.Text = strTempValue

			' Afisare setari DocInfo
			mobjNovaOptios.GetOptionString(NovaOptions.NOVAPDF_DOCINFO_SUBJECT, strTempValue)
			Me.txtSubject.Text = strTempValue
			mobjNovaOptios.GetOptionString(NovaOptions.NOVAPDF_DOCINFO_TITLE, strTempValue)
			Me.txtTitle.Text = strTempValue
		Catch ex As Exception
			MessageBox.Show("Error retrieving profile """ + profileId + """ options:" + vbCrLf + ex.Message)
			Debug.WriteLine(ex.Message)
		End Try
	End Sub

	''' <summary>
	''' The Set calls have no LoadProfile before them, so they write to the profile loaded last,
	''' which UpdateDialogFromProfile keeps equal to the combo selection.
	''' </summary>
	Private Sub UpdateProfileFromDialog()
		' The id is used only in the error message below.
		Dim profileId As String = profilesList(cmbProfiles.SelectedIndex).Value
		Try
			' Setari pentru diminuarea dimensiunii documentului PDF rezultat
			mobjNovaOptios.SetOptionBool(NovaOptions.NOVAPDF_COMPRESS_TEXT_GRAPHICS, IIf(chkCompress.CheckState = CheckState.Checked, 1, 0))
			mobjNovaOptios.SetOptionBool(NovaOptions.NOVAPDF_URL_ANALIZE, IIf(chkDetectLinks.CheckState = CheckState.Checked, 1, 0))
			mobjNovaOptios.SetOptionBool(NovaOptions.NOVAPDF_FONTS_EMBED_ALL_USED_FONTS, IIf(chkEmbedFonts.CheckState = CheckState.Checked, 1, 0))

			' Setari pentru fisierul de iesire
			mobjNovaOptios.SetOptionString(NovaOptions.NOVAPDF_SAVE_FILE_NAME, txtFilename.Text)

			' Setari DocInfo
			mobjNovaOptios.SetOptionString(NovaOptions.NOVAPDF_DOCINFO_SUBJECT, txtSubject.Text)
			mobjNovaOptios.SetOptionString(NovaOptions.NOVAPDF_DOCINFO_TITLE, txtTitle.Text)

			' Salvam modificarile
			mobjNovaOptios.SaveProfile()
		Catch ex As Exception
			MessageBox.Show("Error saving profile """ + profileId + """ options:" + vbCrLf + ex.Message)
			Debug.WriteLine(ex.Message)
		End Try
	End Sub

	Private Sub cmbProfiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbProfiles.SelectedIndexChanged
		UpdateDialogFromProfile()
	End Sub

	Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
           mobjNovaOptios.DeleteProfile(newSmallSizeProfileId)
		mobjNovaOptios.DeleteProfile(newFullSizeProfileId)
		newSmallSizeProfileId = ""
		newFullSizeProfileId = ""
		Me.Close()
       End Sub

End Class
