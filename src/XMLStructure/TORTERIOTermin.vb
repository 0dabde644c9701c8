Namespace XMLStructure

    ''' <summary>An appointment of a graph node or a file link. New(list) asks for it in FTermin (CreateDialogResult).</summary>
    <Serializable>
    Public Class TORTERIOTermin
        Public Property Name As String = ""
        ''' <summary>Anruf, Treffen, Termin or Sonst.</summary>
        Public Property Type As String = "Termin"
        Public Property Datum As Date = Date.Today
        Public Property Description As String = ""
        Public Property ParFilename As String = ""
        Public Property ParLink As String = ""
        Public Property ParObject As String = ""
        <NonSerialized> Private pResult As DialogResult = DialogResult.None

        Public Sub New()
        End Sub

        Public Sub New(list As Collection)
            Using dlg As New FTermin(list)
                dlg.Termin = Me
                pResult = dlg.ShowDialog()
            End Using
        End Sub

        Public ReadOnly Property CreateDialogResult As DialogResult
            Get
                Return pResult
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>Edits an appointment; the name must be unique in the owner's list.</summary>
    Public Class FTermin : Inherits Form

        Private ReadOnly pList As Collection
        Private pTermin As TORTERIOTermin
        Private pOldName As String
        Private ReadOnly txtName As New TextBox With {.Dock = DockStyle.Top}
        Private ReadOnly cmbType As New ComboBox With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly dtpDatum As New DateTimePicker With {.Dock = DockStyle.Top, .Format = DateTimePickerFormat.Custom, .CustomFormat = "dd.MM.yyyy HH:mm"}
        Private ReadOnly txtDesc As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Vertical}

        Public Sub New()
            Me.New(Nothing)
        End Sub

        Public Sub New(list As Collection)
            pList = list
            Text = "Termin"
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(360, 260)
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False : MaximizeBox = False
            cmbType.Items.AddRange(New Object() {"Anruf", "Treffen", "Termin", "Sonst"})
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 34}
            Dim cmdCancel As New Button With {.Text = "Abbrechen", .DialogResult = DialogResult.Cancel}
            Dim cmdOK As New Button With {.Text = "OK"}
            AddHandler cmdOK.Click, AddressOf cmdOK_Click
            buttons.Controls.AddRange({cmdCancel, cmdOK})
            Controls.Add(txtDesc)
            For Each c As Control In {New Label With {.Text = "Beschreibung", .Dock = DockStyle.Top}, dtpDatum, New Label With {.Text = "Datum", .Dock = DockStyle.Top},
                                      cmbType, New Label With {.Text = "Art", .Dock = DockStyle.Top}, txtName, New Label With {.Text = "Name", .Dock = DockStyle.Top}}
                Controls.Add(c)
            Next
            Controls.Add(buttons)
            AcceptButton = cmdOK : CancelButton = cmdCancel
            Termin = New TORTERIOTermin
        End Sub

        Public Property Termin As TORTERIOTermin
            Get
                Return pTermin
            End Get
            Set(value As TORTERIOTermin)
                pTermin = If(value, New TORTERIOTermin)
                pOldName = pTermin.Name
                txtName.Text = pTermin.Name
                cmbType.SelectedItem = If(cmbType.Items.Contains(pTermin.Type), pTermin.Type, "Sonst")
                dtpDatum.Value = If(pTermin.Datum < dtpDatum.MinDate, Date.Today, pTermin.Datum)
                txtDesc.Text = pTermin.Description
            End Set
        End Property

        Private Sub cmdOK_Click(sender As Object, e As EventArgs)
            Dim name As String = txtName.Text.Trim()
            If name = "" Then
                MsgBox("Bitte einen Namen für den Termin angeben.", MsgBoxStyle.Exclamation, Text)
                Return
            End If
            If pList IsNot Nothing AndAlso Not String.Equals(name, pOldName, StringComparison.OrdinalIgnoreCase) AndAlso pList.Contains(name) Then
                MsgBox("Ein Termin mit diesem Namen existiert bereits.", MsgBoxStyle.Exclamation, Text)
                Return
            End If
            pTermin.Name = name
            pTermin.Type = CStr(cmbType.SelectedItem)
            pTermin.Datum = dtpDatum.Value
            pTermin.Description = txtDesc.Text
            DialogResult = DialogResult.OK
        End Sub
    End Class

End Namespace
