Partial Class Form1
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If (Not components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.Container = Nothing

	Private openFileDialog1 As System.Windows.Forms.OpenFileDialog
	Private WithEvents btnStartPrinting As System.Windows.Forms.Button
	Private WithEvents btnBrowse As System.Windows.Forms.Button
	Private WithEvents cmbProfiles As System.Windows.Forms.ComboBox
	Private label1 As System.Windows.Forms.Label
	Private groupBox1 As System.Windows.Forms.GroupBox
	Private chkCompress As System.Windows.Forms.CheckBox
	Private chkEmbedFonts As System.Windows.Forms.CheckBox
	Private chkDetectLinks As System.Windows.Forms.CheckBox
	Private groupBox2 As System.Windows.Forms.GroupBox
	Private txtTitle As System.Windows.Forms.TextBox
	Private label2 As System.Windows.Forms.Label
	Private txtSubject As System.Windows.Forms.TextBox
	Private label3 As System.Windows.Forms.Label
	Private groupBox3 As System.Windows.Forms.GroupBox
	Private label4 As System.Windows.Forms.Label
	Private txtFilename As System.Windows.Forms.TextBox
	Private groupBox4 As System.Windows.Forms.GroupBox
	Private txtFileToConvert As System.Windows.Forms.TextBox
	Private WithEvents btnCancel As System.Windows.Forms.Button

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer. 
	'Do not modify it using the code editor.
	Private Sub InitializeComponent()
		Me.btnStartPrinting = New System.Windows.Forms.Button
		Me.btnBrowse = New System.Windows.Forms.Button
		Me.openFileDialog1 = New System.Windows.Forms.OpenFileDialog
		Me.cmbProfiles = New System.Windows.Forms.ComboBox
		Me.label1 = New System.Windows.Forms.Label
		Me.groupBox1 = New System.Windows.Forms.GroupBox
		Me.chkDetectLinks = New System.Windows.Forms.CheckBox
		Me.chkEmbedFonts = New System.Windows.Forms.CheckBox
		Me.chkCompress = New System.Windows.Forms.CheckBox
		Me.groupBox2 = New System.Windows.Forms.GroupBox
		Me.label3 = New System.Windows.Forms.Label
		Me.txtSubject = New System.Windows.Forms.TextBox
		Me.label2 = New System.Windows.Forms.Label
		Me.txtTitle = New System.Windows.Forms.TextBox
		Me.groupBox3 = New System.Windows.Forms.GroupBox
		Me.txtFilename = New System.Windows.Forms.TextBox
		Me.label4 = New System.Windows.Forms.Label
		Me.groupBox4 = New System.Windows.Forms.GroupBox
		Me.txtFileToConvert = New System.Windows.Forms.TextBox
		Me.btnCancel = New System.Windows.Forms.Button
		Me.groupBox1.SuspendLayout()
		Me.groupBox2.SuspendLayout()
		Me.groupBox3.SuspendLayout()
		Me.groupBox4.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnStartPrinting
		'
		Me.btnStartPrinting.Location = New System.Drawing.Point(400, 288)
		Me.btnStartPrinting.Name = "btnStartPrinting"
		Me.btnStartPrinting.Size = New System.Drawing.Size(80, 24)
		Me.btnStartPrinting.TabIndex = 10
		Me.btnStartPrinting.Text = "Start Printing"
		'
		'btnBrowse
		'
		Me.btnBrowse.Location = New System.Drawing.Point(472, 16)
		Me.btnBrowse.Name = "btnBrowse"
		Me.btnBrowse.Size = New System.Drawing.Size(64, 24)
		Me.btnBrowse.TabIndex = 9
		Me.btnBrowse.Text = "Browse"
		'
		'cmbProfiles
		'
		Me.cmbProfiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbProfiles.Location = New System.Drawing.Point(16, 24)
		Me.cmbProfiles.Name = "cmbProfiles"
		Me.cmbProfiles.Size = New System.Drawing.Size(168, 21)
		Me.cmbProfiles.TabIndex = 0
		'
		'label1
		'
		Me.label1.Location = New System.Drawing.Point(16, 8)
		Me.label1.Name = "label1"
		Me.label1.Size = New System.Drawing.Size(120, 16)
		Me.label1.TabIndex = 3
		Me.label1.Text = "Select Profile:"
		'
		'groupBox1
		'
		Me.groupBox1.Controls.Add(Me.chkDetectLinks)
		Me.groupBox1.Controls.Add(Me.chkEmbedFonts)
		Me.groupBox1.Controls.Add(Me.chkCompress)
		Me.groupBox1.Location = New System.Drawing.Point(16, 56)
		Me.groupBox1.Name = "groupBox1"
		Me.groupBox1.Size = New System.Drawing.Size(144, 88)
		Me.groupBox1.TabIndex = 4
		Me.groupBox1.TabStop = False
		Me.groupBox1.Text = "Options"
		'
		'chkDetectLinks
		'
		Me.chkDetectLinks.Location = New System.Drawing.Point(16, 64)
		Me.chkDetectLinks.Name = "chkDetectLinks"
		Me.chkDetectLinks.Size = New System.Drawing.Size(112, 16)
		Me.chkDetectLinks.TabIndex = 3
		Me.chkDetectLinks.Text = "Detect Links"
		'
		'chkEmbedFonts
		'
		Me.chkEmbedFonts.Location = New System.Drawing.Point(16, 40)
		Me.chkEmbedFonts.Name = "chkEmbedFonts"
		Me.chkEmbedFonts.Size = New System.Drawing.Size(104, 16)
		Me.chkEmbedFonts.TabIndex = 2
		Me.chkEmbedFonts.Text = "Embed Fonts"
		'
		'chkCompress
		'
		Me.chkCompress.Location = New System.Drawing.Point(16, 16)
		Me.chkCompress.Name = "chkCompress"
		Me.chkCompress.Size = New System.Drawing.Size(96, 16)
		Me.chkCompress.TabIndex = 1
		Me.chkCompress.Text = "Compress"
		'
		'groupBox2
		'
		Me.groupBox2.Controls.Add(Me.label3)
		Me.groupBox2.Controls.Add(Me.txtSubject)
		Me.groupBox2.Controls.Add(Me.label2)
		Me.groupBox2.Controls.Add(Me.txtTitle)
		Me.groupBox2.Location = New System.Drawing.Point(176, 56)
		Me.groupBox2.Name = "groupBox2"
		Me.groupBox2.Size = New System.Drawing.Size(392, 88)
		Me.groupBox2.TabIndex = 5
		Me.groupBox2.TabStop = False
		Me.groupBox2.Text = "Doc Info"
		'
		'label3
		'
		Me.label3.Location = New System.Drawing.Point(8, 58)
		Me.label3.Name = "label3"
		Me.label3.Size = New System.Drawing.Size(48, 16)
		Me.label3.TabIndex = 3
		Me.label3.Text = "Subject:"
		'
		'txtSubject
		'
		Me.txtSubject.Location = New System.Drawing.Point(64, 56)
		Me.txtSubject.Name = "txtSubject"
		Me.txtSubject.Size = New System.Drawing.Size(312, 20)
		Me.txtSubject.TabIndex = 5
		'
		'label2
		'
		Me.label2.Location = New System.Drawing.Point(8, 26)
		Me.label2.Name = "label2"
		Me.label2.Size = New System.Drawing.Size(48, 16)
		Me.label2.TabIndex = 1
		Me.label2.Text = "Title:"
		'
		'txtTitle
		'
		Me.txtTitle.Location = New System.Drawing.Point(64, 24)
		Me.txtTitle.Name = "txtTitle"
		Me.txtTitle.Size = New System.Drawing.Size(312, 20)
		Me.txtTitle.TabIndex = 4
		'
		'groupBox3
		'
		Me.groupBox3.Controls.Add(Me.txtFilename)
		Me.groupBox3.Controls.Add(Me.label4)
		Me.groupBox3.Location = New System.Drawing.Point(16, 160)
		Me.groupBox3.Name = "groupBox3"
		Me.groupBox3.Size = New System.Drawing.Size(552, 48)
		Me.groupBox3.TabIndex = 6
		Me.groupBox3.TabStop = False
		Me.groupBox3.Text = "PDF Name"
		'
		'txtFilename
		'
		Me.txtFilename.Location = New System.Drawing.Point(79, 20)
		Me.txtFilename.Name = "txtFilename"
		Me.txtFilename.Size = New System.Drawing.Size(457, 20)
		Me.txtFilename.TabIndex = 6
		'
		'label4
		'
		Me.label4.Location = New System.Drawing.Point(16, 22)
		Me.label4.Name = "label4"
		Me.label4.Size = New System.Drawing.Size(64, 16)
		Me.label4.TabIndex = 0
		Me.label4.Text = "File Name:"
		'
		'groupBox4
		'
		Me.groupBox4.Controls.Add(Me.txtFileToConvert)
		Me.groupBox4.Controls.Add(Me.btnBrowse)
		Me.groupBox4.Location = New System.Drawing.Point(16, 224)
		Me.groupBox4.Name = "groupBox4"
		Me.groupBox4.Size = New System.Drawing.Size(552, 48)
		Me.groupBox4.TabIndex = 7
		Me.groupBox4.TabStop = False
		Me.groupBox4.Text = "File to convert "
		'
		'txtFileToConvert
		'
		Me.txtFileToConvert.Location = New System.Drawing.Point(16, 18)
		Me.txtFileToConvert.Name = "txtFileToConvert"
		Me.txtFileToConvert.Size = New System.Drawing.Size(440, 20)
		Me.txtFileToConvert.TabIndex = 8
		'
		'btnCancel
		'
		Me.btnCancel.Location = New System.Drawing.Point(488, 288)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(72, 24)
		Me.btnCancel.TabIndex = 11
		Me.btnCancel.Text = "Cancel"
		'
		'Form1
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(576, 325)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.groupBox4)
		Me.Controls.Add(Me.groupBox3)
		Me.Controls.Add(Me.groupBox2)
		Me.Controls.Add(Me.groupBox1)
		Me.Controls.Add(Me.label1)
		Me.Controls.Add(Me.cmbProfiles)
		Me.Controls.Add(Me.btnStartPrinting)
		Me.Name = "Form1"
		Me.Text = "VB.Net Converter"
		Me.groupBox1.ResumeLayout(False)
		Me.groupBox2.ResumeLayout(False)
		Me.groupBox2.PerformLayout()
		Me.groupBox3.ResumeLayout(False)
		Me.groupBox3.PerformLayout()
		Me.groupBox4.ResumeLayout(False)
		Me.groupBox4.PerformLayout()
		Me.ResumeLayout(False)

	End Sub

End Class
