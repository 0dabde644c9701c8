<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FAbout
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FAbout))
        Me.lblTopCaption = New System.Windows.Forms.Label()
        Me.lblELDATIA = New System.Windows.Forms.Label()
        Me.lbl2D = New System.Windows.Forms.Label()
        Me.lblObjLib = New System.Windows.Forms.Label()
        Me.lblXML = New System.Windows.Forms.Label()
        Me.lblCopyRight = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblVerELDATIA = New System.Windows.Forms.Label()
        Me.lblVer2DEngine = New System.Windows.Forms.Label()
        Me.lblVerXMLStruc = New System.Windows.Forms.Label()
        Me.lblVerObjLib = New System.Windows.Forms.Label()
        Me.cmdCopy = New System.Windows.Forms.Button()
        Me.lblCurrentUserLabel = New System.Windows.Forms.Label()
        Me.lblCurrentUser = New System.Windows.Forms.Label()
        Me.cmdInitUSer = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTopCaption
        '
        Me.lblTopCaption.AutoSize = True
        Me.lblTopCaption.Font = New System.Drawing.Font("Arial Black", 20.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTopCaption.Location = New System.Drawing.Point(12, 9)
        Me.lblTopCaption.Name = "lblTopCaption"
        Me.lblTopCaption.Size = New System.Drawing.Size(163, 38)
        Me.lblTopCaption.TabIndex = 0
        Me.lblTopCaption.Text = "ELDATIA-View"
        '
        'lblELDATIA
        '
        Me.lblELDATIA.AutoSize = True
        Me.lblELDATIA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblELDATIA.Location = New System.Drawing.Point(16, 104)
        Me.lblELDATIA.Margin = New System.Windows.Forms.Padding(4)
        Me.lblELDATIA.Name = "lblELDATIA"
        Me.lblELDATIA.Size = New System.Drawing.Size(63, 13)
        Me.lblELDATIA.TabIndex = 1
        Me.lblELDATIA.Text = "ELDATIA-View:"
        '
        'lbl2D
        '
        Me.lbl2D.AutoSize = True
        Me.lbl2D.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2D.Location = New System.Drawing.Point(16, 125)
        Me.lbl2D.Margin = New System.Windows.Forms.Padding(4)
        Me.lbl2D.Name = "lbl2D"
        Me.lbl2D.Size = New System.Drawing.Size(65, 13)
        Me.lbl2D.TabIndex = 2
        Me.lbl2D.Text = "2D Engine:"
        '
        'lblObjLib
        '
        Me.lblObjLib.AutoSize = True
        Me.lblObjLib.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObjLib.Location = New System.Drawing.Point(16, 167)
        Me.lblObjLib.Margin = New System.Windows.Forms.Padding(4)
        Me.lblObjLib.Name = "lblObjLib"
        Me.lblObjLib.Size = New System.Drawing.Size(104, 13)
        Me.lblObjLib.TabIndex = 3
        Me.lblObjLib.Text = "Objektbibliothek:"
        '
        'lblXML
        '
        Me.lblXML.AutoSize = True
        Me.lblXML.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXML.Location = New System.Drawing.Point(16, 146)
        Me.lblXML.Margin = New System.Windows.Forms.Padding(4)
        Me.lblXML.Name = "lblXML"
        Me.lblXML.Size = New System.Drawing.Size(84, 13)
        Me.lblXML.TabIndex = 4
        Me.lblXML.Text = "XML Struktur:"
        '
        'lblCopyRight
        '
        Me.lblCopyRight.AutoSize = True
        Me.lblCopyRight.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyRight.Location = New System.Drawing.Point(29, 47)
        Me.lblCopyRight.Name = "lblCopyRight"
        Me.lblCopyRight.Size = New System.Drawing.Size(192, 13)
        Me.lblCopyRight.TabIndex = 5
        Me.lblCopyRight.Text = "(c) by Example Software 2005"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(271, 231)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(94, 24)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblVerELDATIA
        '
        Me.lblVerELDATIA.AutoSize = True
        Me.lblVerELDATIA.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblVerELDATIA.Location = New System.Drawing.Point(145, 104)
        Me.lblVerELDATIA.Name = "lblVerELDATIA"
        Me.lblVerELDATIA.Size = New System.Drawing.Size(0, 13)
        Me.lblVerELDATIA.TabIndex = 7
        '
        'lblVer2DEngine
        '
        Me.lblVer2DEngine.AutoSize = True
        Me.lblVer2DEngine.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblVer2DEngine.Location = New System.Drawing.Point(145, 125)
        Me.lblVer2DEngine.Name = "lblVer2DEngine"
        Me.lblVer2DEngine.Size = New System.Drawing.Size(0, 13)
        Me.lblVer2DEngine.TabIndex = 8
        '
        'lblVerXMLStruc
        '
        Me.lblVerXMLStruc.AutoSize = True
        Me.lblVerXMLStruc.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblVerXMLStruc.Location = New System.Drawing.Point(145, 146)
        Me.lblVerXMLStruc.Name = "lblVerXMLStruc"
        Me.lblVerXMLStruc.Size = New System.Drawing.Size(0, 13)
        Me.lblVerXMLStruc.TabIndex = 9
        '
        'lblVerObjLib
        '
        Me.lblVerObjLib.AutoSize = True
        Me.lblVerObjLib.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblVerObjLib.Location = New System.Drawing.Point(145, 167)
        Me.lblVerObjLib.Name = "lblVerObjLib"
        Me.lblVerObjLib.Size = New System.Drawing.Size(0, 13)
        Me.lblVerObjLib.TabIndex = 10
        '
        'cmdCopy
        '
        Me.cmdCopy.Location = New System.Drawing.Point(271, 104)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(94, 24)
        Me.cmdCopy.TabIndex = 11
        Me.cmdCopy.Text = "Kopieren"
        Me.cmdCopy.UseVisualStyleBackColor = True
        '
        'lblCurrentUserLabel
        '
        Me.lblCurrentUserLabel.AutoSize = True
        Me.lblCurrentUserLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentUserLabel.Location = New System.Drawing.Point(16, 188)
        Me.lblCurrentUserLabel.Margin = New System.Windows.Forms.Padding(4)
        Me.lblCurrentUserLabel.Name = "lblCurrentUserLabel"
        Me.lblCurrentUserLabel.Size = New System.Drawing.Size(116, 13)
        Me.lblCurrentUserLabel.TabIndex = 3
        Me.lblCurrentUserLabel.Text = "Aktueller Benutzer:"
        '
        'lblCurrentUser
        '
        Me.lblCurrentUser.AutoSize = True
        Me.lblCurrentUser.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblCurrentUser.Location = New System.Drawing.Point(145, 188)
        Me.lblCurrentUser.Name = "lblCurrentUser"
        Me.lblCurrentUser.Size = New System.Drawing.Size(0, 13)
        Me.lblCurrentUser.TabIndex = 10
        '
        'cmdInitUSer
        '
        Me.cmdInitUSer.Location = New System.Drawing.Point(19, 231)
        Me.cmdInitUSer.Name = "cmdInitUSer"
        Me.cmdInitUSer.Size = New System.Drawing.Size(169, 23)
        Me.cmdInitUSer.TabIndex = 12
        Me.cmdInitUSer.Text = "User von Windows laden"
        Me.cmdInitUSer.UseVisualStyleBackColor = True
        '
        'FAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorLight
        Me.ClientSize = New System.Drawing.Size(377, 267)
        Me.Controls.Add(Me.cmdInitUSer)
        Me.Controls.Add(Me.cmdCopy)
        Me.Controls.Add(Me.lblCurrentUser)
        Me.Controls.Add(Me.lblVerObjLib)
        Me.Controls.Add(Me.lblVerXMLStruc)
        Me.Controls.Add(Me.lblVer2DEngine)
        Me.Controls.Add(Me.lblVerELDATIA)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblCopyRight)
        Me.Controls.Add(Me.lblXML)
        Me.Controls.Add(Me.lblCurrentUserLabel)
        Me.Controls.Add(Me.lblObjLib)
        Me.Controls.Add(Me.lbl2D)
        Me.Controls.Add(Me.lblELDATIA)
        Me.Controls.Add(Me.lblTopCaption)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TabText = "Programminformation"
        Me.Text = "Programminformation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTopCaption As System.Windows.Forms.Label
    Friend WithEvents lblELDATIA As System.Windows.Forms.Label
    Friend WithEvents lbl2D As System.Windows.Forms.Label
    Friend WithEvents lblObjLib As System.Windows.Forms.Label
    Friend WithEvents lblXML As System.Windows.Forms.Label
    Friend WithEvents lblCopyRight As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblVerELDATIA As System.Windows.Forms.Label
    Friend WithEvents lblVer2DEngine As System.Windows.Forms.Label
    Friend WithEvents lblVerXMLStruc As System.Windows.Forms.Label
    Friend WithEvents lblVerObjLib As System.Windows.Forms.Label
    Friend WithEvents cmdCopy As System.Windows.Forms.Button
    Friend WithEvents lblCurrentUserLabel As System.Windows.Forms.Label
    Friend WithEvents lblCurrentUser As System.Windows.Forms.Label
    Friend WithEvents cmdInitUSer As System.Windows.Forms.Button
End Class
