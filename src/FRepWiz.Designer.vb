<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRepWiz
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'Dieser Externe Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()
	End Sub
	'Die vorhergehende Dispose-Anweisung ist für den Windows Form-Designer erforderlich.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Für den Windows Form-Designer ist die folgende Prozedur erforderlich
	'Sie kann mit dem Windows Form-Designer modifiziert werden.
	'Die Prozedur darf nicht mit dem Code-Editor modifiziert werden.
	Dim components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRepWiz))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cmdBack = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdDotIt = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkTFShowTime = New System.Windows.Forms.CheckBox()
        Me.lblTFName = New System.Windows.Forms.Label()
        Me.cmbTFName = New System.Windows.Forms.ComboBox()
        Me.cmbTFDelimiter = New System.Windows.Forms.ComboBox()
        Me.lblTFDelimiter = New System.Windows.Forms.Label()
        Me.lblTFPosition = New System.Windows.Forms.Label()
        Me.cmbTFPosition = New System.Windows.Forms.ComboBox()
        Me.chkTFEnabled = New System.Windows.Forms.CheckBox()
        Me.chkOpenFirst = New System.Windows.Forms.CheckBox()
        Me.chkOpenFolder = New System.Windows.Forms.CheckBox()
        Me.cmdOutFolderSelect = New System.Windows.Forms.Button()
        Me.txtOutDir = New System.Windows.Forms.TextBox()
        Me.chkAutoDir = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.optSelected = New System.Windows.Forms.RadioButton()
        Me.optCurXML = New System.Windows.Forms.RadioButton()
        Me.optAllXML = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbThemes = New System.Windows.Forms.ComboBox()
        Me.lblTheme = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblRepCaption = New System.Windows.Forms.Label()
        Me.dlgSelectFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblTFOnlyWord = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Image = My.Resources.Resources.Wizard
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(154, 351)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdHelp)
        Me.Panel1.Controls.Add(Me.cmdBack)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Controls.Add(Me.cmdDotIt)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 351)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(578, 49)
        Me.Panel1.TabIndex = 1
        '
        'cmdHelp
        '
        Me.cmdHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdHelp.Enabled = False
        Me.cmdHelp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.Location = New System.Drawing.Point(480, 12)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(86, 24)
        Me.cmdHelp.TabIndex = 3
        Me.cmdHelp.Text = "&Hilfe"
        '
        'cmdBack
        '
        Me.cmdBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdBack.Enabled = False
        Me.cmdBack.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBack.Location = New System.Drawing.Point(204, 12)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(86, 24)
        Me.cmdBack.TabIndex = 2
        Me.cmdBack.Text = "&Zurück"
        Me.cmdBack.Visible = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.Location = New System.Drawing.Point(388, 12)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(86, 24)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Abbrechen"
        '
        'cmdDotIt
        '
        Me.cmdDotIt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDotIt.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDotIt.Location = New System.Drawing.Point(296, 12)
        Me.cmdDotIt.Name = "cmdDotIt"
        Me.cmdDotIt.Size = New System.Drawing.Size(86, 24)
        Me.cmdDotIt.TabIndex = 0
        Me.cmdDotIt.Text = "&Fertigstellen"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.lblTFOnlyWord)
        Me.Panel2.Controls.Add(Me.chkTFShowTime)
        Me.Panel2.Controls.Add(Me.lblTFName)
        Me.Panel2.Controls.Add(Me.cmbTFName)
        Me.Panel2.Controls.Add(Me.cmbTFDelimiter)
        Me.Panel2.Controls.Add(Me.lblTFDelimiter)
        Me.Panel2.Controls.Add(Me.lblTFPosition)
        Me.Panel2.Controls.Add(Me.cmbTFPosition)
        Me.Panel2.Controls.Add(Me.chkTFEnabled)
        Me.Panel2.Controls.Add(Me.chkOpenFirst)
        Me.Panel2.Controls.Add(Me.chkOpenFolder)
        Me.Panel2.Controls.Add(Me.cmdOutFolderSelect)
        Me.Panel2.Controls.Add(Me.txtOutDir)
        Me.Panel2.Controls.Add(Me.chkAutoDir)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.optSelected)
        Me.Panel2.Controls.Add(Me.optCurXML)
        Me.Panel2.Controls.Add(Me.optAllXML)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.cmbThemes)
        Me.Panel2.Controls.Add(Me.lblTheme)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.lblRepCaption)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(578, 351)
        Me.Panel2.TabIndex = 2
        '
        'chkTFShowTime
        '
        Me.chkTFShowTime.AutoSize = True
        Me.chkTFShowTime.Enabled = False
        Me.chkTFShowTime.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.chkTFShowTime.Location = New System.Drawing.Point(212, 238)
        Me.chkTFShowTime.Name = "chkTFShowTime"
        Me.chkTFShowTime.Size = New System.Drawing.Size(155, 18)
        Me.chkTFShowTime.TabIndex = 22
        Me.chkTFShowTime.Text = "Erstellungszeit ausblenden"
        Me.chkTFShowTime.UseVisualStyleBackColor = True
        '
        'lblTFName
        '
        Me.lblTFName.AutoSize = True
        Me.lblTFName.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblTFName.Location = New System.Drawing.Point(209, 214)
        Me.lblTFName.Name = "lblTFName"
        Me.lblTFName.Size = New System.Drawing.Size(53, 14)
        Me.lblTFName.TabIndex = 21
        Me.lblTFName.Text = "Feldname"
        '
        'cmbTFName
        '
        Me.cmbTFName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTFName.Enabled = False
        Me.cmbTFName.FormattingEnabled = True
        Me.cmbTFName.Items.AddRange(New Object() {"Vorne", "Hinten"})
        Me.cmbTFName.Location = New System.Drawing.Point(287, 211)
        Me.cmbTFName.Name = "cmbTFName"
        Me.cmbTFName.Size = New System.Drawing.Size(271, 21)
        Me.cmbTFName.TabIndex = 20
        '
        'cmbTFDelimiter
        '
        Me.cmbTFDelimiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTFDelimiter.Enabled = False
        Me.cmbTFDelimiter.FormattingEnabled = True
        Me.cmbTFDelimiter.Items.AddRange(New Object() {"Unterstrich", "Bindestrich", "Leerzeichen"})
        Me.cmbTFDelimiter.Location = New System.Drawing.Point(287, 184)
        Me.cmbTFDelimiter.Name = "cmbTFDelimiter"
        Me.cmbTFDelimiter.Size = New System.Drawing.Size(129, 21)
        Me.cmbTFDelimiter.TabIndex = 19
        '
        'lblTFDelimiter
        '
        Me.lblTFDelimiter.AutoSize = True
        Me.lblTFDelimiter.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblTFDelimiter.Location = New System.Drawing.Point(209, 187)
        Me.lblTFDelimiter.Name = "lblTFDelimiter"
        Me.lblTFDelimiter.Size = New System.Drawing.Size(73, 14)
        Me.lblTFDelimiter.TabIndex = 18
        Me.lblTFDelimiter.Text = "Trennzeichen"
        '
        'lblTFPosition
        '
        Me.lblTFPosition.AutoSize = True
        Me.lblTFPosition.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.lblTFPosition.Location = New System.Drawing.Point(422, 187)
        Me.lblTFPosition.Name = "lblTFPosition"
        Me.lblTFPosition.Size = New System.Drawing.Size(44, 14)
        Me.lblTFPosition.TabIndex = 17
        Me.lblTFPosition.Text = "Position"
        '
        'cmbTFPosition
        '
        Me.cmbTFPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTFPosition.Enabled = False
        Me.cmbTFPosition.FormattingEnabled = True
        Me.cmbTFPosition.Items.AddRange(New Object() {"Vorne", "Hinten"})
        Me.cmbTFPosition.Location = New System.Drawing.Point(472, 184)
        Me.cmbTFPosition.Name = "cmbTFPosition"
        Me.cmbTFPosition.Size = New System.Drawing.Size(86, 21)
        Me.cmbTFPosition.TabIndex = 16
        '
        'chkTFEnabled
        '
        Me.chkTFEnabled.AutoSize = True
        Me.chkTFEnabled.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.chkTFEnabled.Location = New System.Drawing.Point(194, 161)
        Me.chkTFEnabled.Name = "chkTFEnabled"
        Me.chkTFEnabled.Size = New System.Drawing.Size(207, 18)
        Me.chkTFEnabled.TabIndex = 15
        Me.chkTFEnabled.Text = "Feldwert in Dateiname miteinbeziehen"
        Me.chkTFEnabled.UseVisualStyleBackColor = True
        '
        'chkOpenFirst
        '
        Me.chkOpenFirst.AutoSize = True
        Me.chkOpenFirst.Location = New System.Drawing.Point(360, 320)
        Me.chkOpenFirst.Name = "chkOpenFirst"
        Me.chkOpenFirst.Size = New System.Drawing.Size(194, 17)
        Me.chkOpenFirst.TabIndex = 14
        Me.chkOpenFirst.Text = "Ersten Bericht nach erstellen öffnen"
        Me.chkOpenFirst.UseVisualStyleBackColor = True
        '
        'chkOpenFolder
        '
        Me.chkOpenFolder.AutoSize = True
        Me.chkOpenFolder.Location = New System.Drawing.Point(194, 320)
        Me.chkOpenFolder.Name = "chkOpenFolder"
        Me.chkOpenFolder.Size = New System.Drawing.Size(160, 17)
        Me.chkOpenFolder.TabIndex = 13
        Me.chkOpenFolder.Text = "Ordner nach erstellen öffnen"
        Me.chkOpenFolder.UseVisualStyleBackColor = True
        '
        'cmdOutFolderSelect
        '
        Me.cmdOutFolderSelect.Enabled = False
        Me.cmdOutFolderSelect.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOutFolderSelect.Location = New System.Drawing.Point(483, 291)
        Me.cmdOutFolderSelect.Name = "cmdOutFolderSelect"
        Me.cmdOutFolderSelect.Size = New System.Drawing.Size(30, 20)
        Me.cmdOutFolderSelect.TabIndex = 12
        Me.cmdOutFolderSelect.Text = "..."
        Me.cmdOutFolderSelect.UseVisualStyleBackColor = True
        '
        'txtOutDir
        '
        Me.txtOutDir.Enabled = False
        Me.txtOutDir.Location = New System.Drawing.Point(194, 291)
        Me.txtOutDir.Name = "txtOutDir"
        Me.txtOutDir.Size = New System.Drawing.Size(283, 20)
        Me.txtOutDir.TabIndex = 11
        '
        'chkAutoDir
        '
        Me.chkAutoDir.AutoSize = True
        Me.chkAutoDir.Checked = True
        Me.chkAutoDir.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoDir.Location = New System.Drawing.Point(194, 268)
        Me.chkAutoDir.Name = "chkAutoDir"
        Me.chkAutoDir.Size = New System.Drawing.Size(126, 17)
        Me.chkAutoDir.TabIndex = 10
        Me.chkAutoDir.Text = "Automatisch erstellen"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(189, 140)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 14)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Ausgabeverzeichniss:"
        '
        'optSelected
        '
        Me.optSelected.AutoSize = True
        Me.optSelected.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSelected.Location = New System.Drawing.Point(416, 110)
        Me.optSelected.Name = "optSelected"
        Me.optSelected.Size = New System.Drawing.Size(134, 18)
        Me.optSelected.TabIndex = 8
        Me.optSelected.Text = "ausgewählte Elemente"
        '
        'optCurXML
        '
        Me.optCurXML.AutoSize = True
        Me.optCurXML.Checked = True
        Me.optCurXML.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optCurXML.Location = New System.Drawing.Point(296, 110)
        Me.optCurXML.Name = "optCurXML"
        Me.optCurXML.Size = New System.Drawing.Size(117, 18)
        Me.optCurXML.TabIndex = 7
        Me.optCurXML.TabStop = True
        Me.optCurXML.Text = "aktuelles Dokument"
        '
        'optAllXML
        '
        Me.optAllXML.AutoSize = True
        Me.optAllXML.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAllXML.Location = New System.Drawing.Point(194, 110)
        Me.optAllXML.Name = "optAllXML"
        Me.optAllXML.Size = New System.Drawing.Size(97, 18)
        Me.optAllXML.TabIndex = 6
        Me.optAllXML.Text = "alle Dokumente"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(189, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(206, 14)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Wirksame Elemente für den Bericht:"
        '
        'cmbThemes
        '
        Me.cmbThemes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbThemes.FormattingEnabled = True
        Me.cmbThemes.Location = New System.Drawing.Point(322, 50)
        Me.cmbThemes.Name = "cmbThemes"
        Me.cmbThemes.Size = New System.Drawing.Size(228, 21)
        Me.cmbThemes.TabIndex = 4
        '
        'lblTheme
        '
        Me.lblTheme.AutoSize = True
        Me.lblTheme.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTheme.Location = New System.Drawing.Point(189, 53)
        Me.lblTheme.Name = "lblTheme"
        Me.lblTheme.Size = New System.Drawing.Size(121, 14)
        Me.lblTheme.TabIndex = 3
        Me.lblTheme.Text = "Bevorzugtes Thema:"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Gold
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(154, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(5, 351)
        Me.Panel3.TabIndex = 2
        '
        'lblRepCaption
        '
        Me.lblRepCaption.AutoSize = True
        Me.lblRepCaption.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRepCaption.Location = New System.Drawing.Point(175, 20)
        Me.lblRepCaption.Name = "lblRepCaption"
        Me.lblRepCaption.Size = New System.Drawing.Size(316, 22)
        Me.lblRepCaption.TabIndex = 1
        Me.lblRepCaption.Text = "Willkommen beim Berichtswizard"
        '
        'dlgSelectFolder
        '
        Me.dlgSelectFolder.Description = "Bitte den Ordner wählen, in dem die erstellten Berichte gespeichert werden solle" &
    "n."
        '
        'lblTFOnlyWord
        '
        Me.lblTFOnlyWord.AutoSize = True
        Me.lblTFOnlyWord.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTFOnlyWord.Location = New System.Drawing.Point(404, 162)
        Me.lblTFOnlyWord.Name = "lblTFOnlyWord"
        Me.lblTFOnlyWord.Size = New System.Drawing.Size(142, 14)
        Me.lblTFOnlyWord.TabIndex = 23
        Me.lblTFOnlyWord.Text = "(nur bei Word Berichten)"
        Me.lblTFOnlyWord.Visible = False
        '
        'FRepWiz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 400)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRepWiz"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Berichts Wizard"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdDotIt As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblRepCaption As System.Windows.Forms.Label
    Friend WithEvents lblTheme As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbThemes As System.Windows.Forms.ComboBox
    Friend WithEvents optSelected As System.Windows.Forms.RadioButton
    Friend WithEvents optCurXML As System.Windows.Forms.RadioButton
    Friend WithEvents optAllXML As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOutFolderSelect As System.Windows.Forms.Button
    Friend WithEvents txtOutDir As System.Windows.Forms.TextBox
    Friend WithEvents chkAutoDir As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkOpenFirst As System.Windows.Forms.CheckBox
    Friend WithEvents chkOpenFolder As System.Windows.Forms.CheckBox
    Friend WithEvents chkTFEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents cmbTFDelimiter As System.Windows.Forms.ComboBox
    Friend WithEvents lblTFDelimiter As System.Windows.Forms.Label
    Friend WithEvents lblTFPosition As System.Windows.Forms.Label
    Friend WithEvents cmbTFPosition As System.Windows.Forms.ComboBox
    Friend WithEvents lblTFName As System.Windows.Forms.Label
    Friend WithEvents cmbTFName As System.Windows.Forms.ComboBox
    Friend WithEvents dlgSelectFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents chkTFShowTime As System.Windows.Forms.CheckBox
    Friend WithEvents lblTFOnlyWord As System.Windows.Forms.Label
#End Region
End Class
