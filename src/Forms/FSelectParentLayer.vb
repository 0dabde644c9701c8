Imports TORTERIO.TORTERIO2DEngine.TORTERIOLayers

''' <summary>
''' Picks the layer that becomes the parent of a copied layer; the current parent is preselected.
''' ParentLayer is Nothing when no layer is selected.
''' </summary>
Public Class FSelectParentLayer

    Private ReadOnly m_Layers As Dictionary(Of String, TORTERIOLayer)

    Public Sub New(parent As TORTERIOLayer, layers As Dictionary(Of String, TORTERIOLayer))
        InitializeComponent()
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FSelectParentLayer.Fenster$Text")
        lblParent.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FSelectParentLayer.Label$lblParent")
        cmdOK.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FSelectParentLayer.Button$cmdOK")
        cmdCancel.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FSelectParentLayer.Button$cmdCancel")

        m_Layers = If(layers, New Dictionary(Of String, TORTERIOLayer))
        For Each name As String In m_Layers.Keys
            lstLayers.Items.Add(name)
        Next
        If parent IsNot Nothing AndAlso lstLayers.Items.Contains(parent.Name) Then lstLayers.SelectedItem = parent.Name
    End Sub

    Public ReadOnly Property ParentLayer As TORTERIOLayer
        Get
            If lstLayers.SelectedItem Is Nothing Then Return Nothing
            Return m_Layers(CStr(lstLayers.SelectedItem))
        End Get
    End Property

    Private Sub lstLayers_DoubleClick(sender As Object, e As EventArgs) Handles lstLayers.DoubleClick
        If lstLayers.SelectedItem IsNot Nothing Then cmdOK.PerformClick()
    End Sub

End Class
