' Collects a name, description and short text for a new layer setting or group in a modal dialog,
' which the caller reads back through the read-only properties after an OK result. The isGroup
' constructor stores a flag that the Load handler uses to switch the first label and window title
' to group wording. OK is enabled only while the name is non-empty, and the dialog closes with OK
' only when CheckString accepts the name. Otherwise it warns the user and keeps the dialog open.
Imports TORTERIO.Localization


Public Class FLayerSettingNew
    Public ReadOnly Property LayerSettingName() As String
        Get
            Return Me.txtLaySetName.Text
        End Get
    End Property

    Public ReadOnly Property LayerSettingDesc() As String
        Get
            Return Me.txtDesc.Text
        End Get
    End Property

    ''' <summary>
    ''' Kurztext der Layerschaltung/Gruppe
    ''' </summary>
    Public ReadOnly Property LayerSettingShort() As String
        Get
            Return txtKurzText.Text
        End Get
    End Property

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ApplyLocalisation()
    End Sub


    ''' <summary>
    ''' The flag is stored after ApplyLocalisation, so the group-specific texts cannot be set here.
    ''' They are applied later in Load, overriding the default label and title.
    ''' </summary>
    Public Sub New(isGroup As Boolean)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ApplyLocalisation()

        m_IsGroup = isGroup
    End Sub

    Private Sub ApplyLocalisation()
        Me.Text = CStr(ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingNew.Fenster$Text", New String() {}))
        Me.cmdCancel.Text = CStr(ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingNew.Button$cmdCancel", New String() {}))
        Me.cmdOK.Text = CStr(ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingNew.Button$cmdOK", New String() {}))
        Me.Label1.Text = CStr(ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingNew.Label$Label1", New String() {}))
        Me.Label2.Text = CStr(ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingNew.Label$Label2", New String() {}))
        Me.Label3.Text = CStr(ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingNew.Label$Label3", New String() {}))
    End Sub

    Private m_IsGroup As Boolean = False


    ''' <summary>
    ''' Load runs after either constructor has finished. The parameterless constructor leaves the
    ''' flag False, so the default texts stay.
    ''' </summary>
    Private Sub FLayerSettingNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.m_IsGroup Then
            Me.Label1.Text = CStr(ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingNew.Label$Label1Group", New String() {}))
            Me.Text = CStr(ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingNew.Fenster1$Text", New String() {}))

        End If
    End Sub

    Private Sub txtLaySetName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLaySetName.TextChanged
        ' Each edit that leaves the name empty disables OK. Typing at least one character
        ' re-enables it.
        Me.cmdOK.Enabled = Me.txtLaySetName.Text.Length > 0
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' A name that CheckString rejects leaves DialogResult unset, so the dialog stays open.
        If TORTERIO.Utilites.M_Utilities.CheckString(Me.txtLaySetName.Text) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            Dim gruppen As String = CStr(ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingNew.Text$Layerschaltung", New String() {}))
            ' The noun in the warning follows the group flag, matching the wording chosen in Load.
            If Me.m_IsGroup Then gruppen = CStr(ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingNew.Text$Gruppe", New String() {}))

            MsgBox("Bitte ändern Sie den Namen der " & gruppen & "! Es dürfen nur die Zeichen 0-9, A-Z und a-z verwendet werden.", MsgBoxStyle.Exclamation)
            ' Focusing and selecting the rejected name lets the user overwrite it directly.
            Me.txtLaySetName.Focus()
            Me.txtLaySetName.SelectAll()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting Cancel before closing lets the caller tell this path apart from OK.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
