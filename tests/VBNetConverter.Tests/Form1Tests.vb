Imports System.IO
Imports System.Runtime.InteropServices
Imports novapiLib11
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test opens its own Form1 and reads the printer through a second options client. Profiles
''' and the active profile are shared by every options instance, so the assembly attribute above
''' makes tests run one at a time.
''' </summary>
Public Class Form1Tests
	Implements IDisposable

	''' <summary>
	''' Set only by Start, so it stays Nothing in any test that never calls Start, and Dispose
	''' checks for that.
	''' </summary>
	Private form As Form1

	Private Sub Start()
		form = New Form1()
		form.Show()
	End Sub

	''' <summary>
	''' xUnit calls this after each test. Closing the form is what removes its profiles from the
	''' shared printer state, so the next test starts without them.
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Close()
	End Sub

	Private Function Find(Of T As Control)(name As String) As T
		' The True argument searches nested containers too. A missing name throws an index error
		' rather than returning Nothing.
		Return CType(form.Controls.Find(name, True)(0), T)
	End Function

	' Runs action on the modal form (dialog or message box) once it shows up.
	Private Sub WhenModalShows(action As Action(Of Form))
		' A Tick-based timer fires on the UI thread while the modal's message loop pumps, so it
		' must be started before the click that blocks until the modal closes.
		Dim timer As New Timer() With {.Interval = 100}
		AddHandler timer.Tick, Sub()
								   ' Until a form other than the main one is open, the tick
								   ' returns and tries again 100 ms later.
								   Dim modal = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f IsNot form)
								   If modal Is Nothing Then Return
								   ' Stopping before the action stops a later tick from acting on
								   ' the same modal twice.
								   timer.Stop()
								   action(modal)
							   End Sub
		timer.Start()
	End Sub

	' The names of the printer's profiles, as another client of the options API sees them.
	Private Shared Function PrinterProfiles() As List(Of String)
		' A new instance has its own enumeration index and working profile, so these reads leave
		' the form's instance untouched.
		Dim options As New NovaPdfOptions11Class(), id As String = "", name As String = ""
		Dim names As New List(Of String)
		Try
			options.GetFirstProfile(id)
			' The loop ends only when the filtered Catch takes NV_NO_MORE_PROFILES. With no
			' profiles, GetFirstProfile throws at once and the list stays empty.
			While True
				options.LoadProfile(id)
				options.GetOptionString(NovaOptions.NOVAPDF_PROFILE_NAME, name)
				names.Add(name)
				options.GetNextProfile(id)
			End While
		Catch ex As COMException When ex.ErrorCode = NovaErrors.NV_NO_MORE_PROFILES
		End Try
		Return names
	End Function

	Private Shared Function ActiveProfile() As String
		Dim options As New NovaPdfOptions11Class(), id As String = "", name As String = ""
		Try
			options.GetActiveProfile(id)
		Catch ex As COMException When ex.ErrorCode = NovaErrors.NV_NO_ACTIVE_PROFILE
			Return Nothing
		End Try
		options.LoadProfile(id)
		options.GetOptionString(NovaOptions.NOVAPDF_PROFILE_NAME, name)
		Return name
	End Function

	<Fact>
	Public Sub StartListsBothProfilesAndShowsTheFirst()
		Start()
		Dim profiles = Find(Of ComboBox)("cmbProfiles")
		Assert.Equal({"Small Size Profile", "Full Options Profile"}, profiles.Items.Cast(Of String)())
		Assert.Equal(0, profiles.SelectedIndex)
		Assert.True(Find(Of CheckBox)("chkCompress").Checked)
		Assert.False(Find(Of CheckBox)("chkEmbedFonts").Checked)
		Assert.False(Find(Of CheckBox)("chkDetectLinks").Checked)
		Assert.Equal("PDF Converter small size.pdf", Find(Of TextBox)("txtFilename").Text)
	End Sub

	<Fact>
	Public Sub StartSelectsThePrintersActiveProfile()
		' The profile is added and activated before Start so the form finds it. Finally deletes it
		' so it can't reach later tests.
		Dim options As New NovaPdfOptions11Class(), id As String = ""
		options.AddProfile("Active Profile", 0, id)
		options.SetActiveProfile(id)
		Try
			Start()
			Assert.Equal("Active Profile", Find(Of ComboBox)("cmbProfiles").SelectedItem)
		Finally
			options.DeleteProfile(id)
		End Try
	End Sub

	<Fact>
	Public Sub SelectingTheFullProfileShowsItsOptions()
		Start()
		Find(Of ComboBox)("cmbProfiles").SelectedIndex = 1
		Assert.True(Find(Of CheckBox)("chkCompress").Checked)
		Assert.True(Find(Of CheckBox)("chkEmbedFonts").Checked)
		Assert.True(Find(Of CheckBox)("chkDetectLinks").Checked)
		Assert.Equal("[N] full", Find(Of TextBox)("txtFilename").Text)
	End Sub

	<Fact>
	Public Sub StartPrintingWithNoFileSavesTheEditsOnly()
		Start()
		Find(Of TextBox)("txtTitle").Text = "A title"
		Find(Of TextBox)("txtSubject").Text = "A subject"
		Find(Of TextBox)("txtFilename").Text = "edited.pdf"
		Find(Of CheckBox)("chkDetectLinks").Checked = True
		Dim messageShown = False
		WhenModalShows(Sub(box)
						   messageShown = True
						   box.Close()
					   End Sub)
		Find(Of Button)("btnStartPrinting").PerformClick()
		Assert.True(messageShown)
		' With no file to convert, no profile becomes active.
		Assert.Null(ActiveProfile())

		Dim profiles = Find(Of ComboBox)("cmbProfiles")
		' Switching away and back reloads profile 0 from the printer, so the fields prove the
		' edits were saved.
		profiles.SelectedIndex = 1
		profiles.SelectedIndex = 0
		Assert.Equal("A title", Find(Of TextBox)("txtTitle").Text)
		Assert.Equal("A subject", Find(Of TextBox)("txtSubject").Text)
		Assert.Equal("edited.pdf", Find(Of TextBox)("txtFilename").Text)
		Assert.True(Find(Of CheckBox)("chkDetectLinks").Checked)
	End Sub

	<Fact>
	Public Sub StartPrintingActivatesTheProfileThenTheLicenceRefuses()
		Start()
		Find(Of ComboBox)("cmbProfiles").SelectedIndex = 1
		' The test assembly's own path is a file that always exists.
		Find(Of TextBox)("txtFileToConvert").Text = GetType(Form1Tests).Assembly.Location
		' The licence refusal escapes PerformClick, and by then the profile is already active.
		Dim refused = Assert.Throws(Of COMException)(Sub() Find(Of Button)("btnStartPrinting").PerformClick())
		Assert.Contains("licence", refused.Message)
		Assert.Equal("Full Options Profile", ActiveProfile())
	End Sub

	<Fact>
	Public Sub BrowsePutsTheChosenFileInFileToConvert()
		Dim file = GetType(Form1Tests).Assembly.Location
		Start()
		WhenModalShows(Sub(dialog)
						   Dim all = dialog.Controls.Cast(Of Control)()
						   Dim label = all.First(Function(c) c.Text = "File name:")
						   ' The file-name box is taken to be the ComboBox at the same height as
						   ' its label.
						   all.OfType(Of ComboBox)().First(Function(c) c.Top = label.Top).Text = file
						   CType(all.First(Function(c) c.Text = "Open"), Button).PerformClick()
					   End Sub)
		Find(Of Button)("btnBrowse").PerformClick()
		Assert.Equal(file, Find(Of TextBox)("txtFileToConvert").Text)
	End Sub

	<Fact>
	Public Sub CancelRemovesTheProfilesAndClosesTheForm()
		Start()
		Find(Of Button)("btnCancel").PerformClick()
		Assert.True(form.IsDisposed)
		Assert.Empty(PrinterProfiles())
	End Sub

	<Fact>
	Public Sub ClosingTheWindowRemovesTheProfiles()
		Start()
		Assert.Equal(2, PrinterProfiles().Count)
		form.Close()
		Assert.Empty(PrinterProfiles())
	End Sub
End Class
