' A dialog that collects report options and hands them to its caller through read-only properties
' after it closes. The options are the scope (current, selected or all), the output directory or
' an automatic one, what to open afterwards, and an optional field-name affix. The caller may set
' PatternType before showing the form, because Load reads it. Load fills cmbThemes from the
' current XML document, and each theme selection refills the field-name list. The caller should
' check DoReport first: only cmdDotIt sets it True, and only after the directory check passes.
Imports TORTERIO.XMLStructure

Public Class FRepWiz
    'Returnwert der Form
    Private pDoReport As Boolean = False
    ''' <summary>
    ''' True only after cmdDotIt accepted the output directory; cancelling or closing the form any
    ''' other way does not set it.
    ''' </summary>
    Public ReadOnly Property DoReport() As Boolean
        Get
            Return Me.pDoReport
        End Get
    End Property
    Public ReadOnly Property ReportDir() As String
        Get
            ' Raw text of the box, only checked to exist when the automatic directory is off at
            ' the moment of confirming.
            Return Me.txtOutDir.Text
        End Get
    End Property
    Public ReadOnly Property ReportAutoDir() As Boolean
        Get
            Return Me.chkAutoDir.Checked
        End Get
    End Property
    '--------------------------------------------------
    Public ReadOnly Property RepCurrent() As Boolean
        Get
            Return optCurXML.Checked
        End Get
    End Property
    Public ReadOnly Property RepSelected() As Boolean
        Get
            Return optSelected.Checked
        End Get
    End Property

    Public ReadOnly Property RepAll() As Boolean
        Get
            Return optAllXML.Checked
        End Get
    End Property
    Public ReadOnly Property OpenFolder() As Boolean
        Get
            Return chkOpenFolder.Checked
        End Get
    End Property
    Public ReadOnly Property OpenFirst() As Boolean
        Get
            Return chkOpenFirst.Checked
        End Get
    End Property
    Public ReadOnly Property TFName() As String
        Get
            Return cmbTFName.Text
        End Get
    End Property
    Public ReadOnly Property TFDelimiter() As String
        Get
            ' Maps the German display names to characters, e.g. "Unterstrich" gives "_"; any other
            ' text, including an empty unselected box, gives an empty string.
            Dim lRet As String = ""
            Select Case cmbTFDelimiter.Text
                Case "Bindestrich"
                    lRet = "-"
                Case "Unterstrich"
                    lRet = "_"
                Case "Leerzeichen"
                    lRet = " "
            End Select

            Return lRet
        End Get
    End Property
    Public ReadOnly Property TFAlign() As TFAlignEnum
        Get
            ' lRet starts as the enum default Left (0), so text matching neither case also reads
            ' as Left.
            Dim lRet As TFAlignEnum
            Select Case cmbTFPosition.Text
                Case "Vorne"
                    lRet = FRepWiz.TFAlignEnum.Left
                Case "Hinten"
                    lRet = FRepWiz.TFAlignEnum.Right
            End Select

            Return lRet
        End Get
    End Property
    Public ReadOnly Property TFEnabled() As Boolean
        Get
            Return chkTFEnabled.Checked
        End Get
    End Property
    Public ReadOnly Property TFShowTime() As Boolean
        Get
            Return Me.chkTFShowTime.Checked
        End Get
    End Property
    ''' <summary>
    ''' Load tests only whether this equals 1, so any other value counts the same.
    ''' </summary>
    Private pPatternType As Integer = 0
    Public Property PatternType() As Integer
        Get
            Return Me.pPatternType
        End Get
        Set(ByVal Value As Integer)
            Me.pPatternType = Value
        End Set
    End Property


    Private Sub FRepWiz_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a document or themes, none of the combos get a selection, so TFDelimiter returns
        ' "" and TFAlign returns Left.
        If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing Then
            If Not XMLDocument.XMLDoc.CurrentXMLDoc.Themes Is Nothing Then
                'Themen anzeigen
                Me.cmbThemes.Items.Add("Alle Themen")
                ' Selecting index 0 raises cmbThemes_SelectedIndexChanged at once, while "Alle
                ' Themen" is the only entry, so the field list is first built for that text.
                Me.cmbThemes.SelectedIndex = 0
                For Each t As XMLStructure.TORTERIOTheme In XMLDocument.XMLDoc.CurrentXMLDoc.Themes
                    Me.cmbThemes.Items.Add(t.ThemeName)
                Next
                'Objekte anzeigen
                If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count > 0 Then
                    optSelected.Enabled = True
                Else
                    optSelected.Enabled = False
                End If

                Me.cmbTFPosition.SelectedIndex = 0
                Me.cmbTFDelimiter.SelectedIndex = 0
            End If
        End If
        ' For any pattern type other than 1, the text-field option is locked and the explanatory
        ' label is shown.
        If Me.pPatternType <> 1 Then
            Me.lblTFOnlyWord.Visible = True
            Me.chkTFEnabled.Enabled = False
        End If
    End Sub


    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.pDoReport = False
        Me.Close()
    End Sub

    Private Sub cmdDotIt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDotIt.Click
        ' Choosing the automatic directory skips the existence check entirely; otherwise the typed
        ' path must exist, or the form stays open with a warning.
        If (Not chkAutoDir.Checked AndAlso System.IO.Directory.Exists(txtOutDir.Text)) OrElse chkAutoDir.Checked Then
            Me.pDoReport = True
            Me.Close()
        Else
            MsgBox("Das angegebene Verzeichniss konnte nicht gefunden werden! Bitte korrigieren Sie das Ausgabeverzeichniss!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Berichterstellung...")
        End If
    End Sub

    Private Sub chkAutoDir_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoDir.CheckedChanged
        txtOutDir.Enabled = Not chkAutoDir.Checked
        cmdOutFolderSelect.Enabled = Not chkAutoDir.Checked
    End Sub

    Private Sub cmbThemes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbThemes.SelectedIndexChanged
        ' The theme is looked up by its displayed name; when no theme matches, the field list
        ' stays empty and falls through to the placeholder below.
        Dim lTheme As TORTERIOTheme = XMLDocument.XMLDoc.CurrentXMLDoc.Themes.Item(cmbThemes.Text)

        Me.cmbTFName.Items.Clear()
        If Not lTheme Is Nothing Then
            For Each r As System.Data.DataRow In lTheme.FieldTable.Rows
                cmbTFName.Items.Add(r.Item(XMLStructure.TORTERIOTheme.ThemeFieldCols.Name))
            Next
        End If

        ' The placeholder keeps the list from ever being empty, so TFName then returns "keine
        ' Felder definiert" rather than a field name.
        If Me.cmbTFName.Items.Count > 0 Then
            cmbTFName.SelectedIndex = 0
        Else
            cmbTFName.Items.Add("keine Felder definiert")
            cmbTFName.SelectedIndex = 0
        End If


    End Sub

    Private Sub chkTFEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTFEnabled.CheckedChanged
        ' All text-field settings follow the checkbox, so they are editable only while the option
        ' is enabled.
        Me.cmbTFName.Enabled = Me.chkTFEnabled.Checked
        Me.cmbTFPosition.Enabled = Me.chkTFEnabled.Checked
        Me.cmbTFDelimiter.Enabled = Me.chkTFEnabled.Checked
        Me.chkTFShowTime.Enabled = Me.chkTFEnabled.Checked
    End Sub

#Region "Enumerators"
    Public Enum TFAlignEnum
        Left = 0
        Right = 1
    End Enum
#End Region

    Private Sub cmdOutFolderSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOutFolderSelect.Click
        ' Only a confirmed selection overwrites the directory text; cancelling keeps what was
        ' typed.
        If Me.dlgSelectFolder.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Me.txtOutDir.Text = Me.dlgSelectFolder.SelectedPath
        End If
    End Sub
End Class
