Imports TORTERIO.TORTERIOCollections
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

Namespace TORTERIO2DEngine.TORTERIOLayers

    ''' <summary>Drawing layer. Frozen layers are neither drawn nor selectable; lower DrawOrder is drawn on top.</summary>
    Public Class TORTERIOLayer
        Public Shared Property SelectAlpha As Byte = 100

        Private pParentName As String
        Public Property Name As String
        Public Property Color As Color = Color.Blue
        Public Property Alpha As Byte = 255
        Public Property LineWidth As Single = 1
        Public Property DrawOrder As Short
        Public Property Frozen As Boolean
        Public Property SelectAble As Boolean = True
        Public Property Locked As Boolean
        Public Property PrintAble As Boolean = True
        Public Property InheritFromParent As Boolean
        Public Property OutLineFullAlpha As Boolean
        Public Property SystemLayer As Boolean
        Public Property LayerManager As TORTERIOLayerManager
        Public Property SubLayers As New Dictionary(Of String, TORTERIOLayer)

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property ParentLayer As TORTERIOLayer
            Get
                Return LayerManager?.GetLayer(pParentName)
            End Get
        End Property

        Public ReadOnly Property ContainsGraphElements As Boolean
            Get
                Dim doc = LayerManager?.Document
                Return doc IsNot Nothing AndAlso doc.GraphObjects.Cast(Of ISHGBase).Any(Function(o) o.Layer Is Me)
            End Get
        End Property

        ''' <summary>Layer whose colour, opacity and line width apply (the parent's when inherited).</summary>
        Friend ReadOnly Property Effective As TORTERIOLayer
            Get
                Dim p = ParentLayer
                Return If(InheritFromParent AndAlso p IsNot Nothing AndAlso p IsNot Me, p.Effective, Me)
            End Get
        End Property

        ''' <summary>Unattached copy of the settings (no sublayers, not a system layer).</summary>
        Public Function Copy() As TORTERIOLayer
            Dim c = DirectCast(MemberwiseClone(), TORTERIOLayer)
            c.Name = Name & "_Kopie"
            c.SubLayers = New Dictionary(Of String, TORTERIOLayer)
            c.LayerManager = Nothing
            c.SystemLayer = False
            Return c
        End Function

        ''' <summary>Hangs the layer under the named parent.</summary>
        Public Sub SetParentLayer(parentName As String)
            ParentLayer?.SubLayers.Remove(Name)
            pParentName = parentName
            Dim p = ParentLayer
            If p IsNot Nothing Then p.SubLayers(Name) = Me
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>All layers of a document under the system root layer "TORTERIO".</summary>
    Public Class TORTERIOLayerManager
        Public Const RootName As String = "TORTERIO"
        Public Delegate Sub CurLayerChangedDelegate(curlayer As TORTERIOLayer)

        Public ReadOnly Property AllLayers As New TORTERIOHashArrayList
        Public Property CurLayerChangedEv As CurLayerChangedDelegate
        Public ReadOnly Property CurrentLayer As TORTERIOLayer
        Friend ReadOnly Property Document As ISHGDocument

        Public Sub New(Optional document As ISHGDocument = Nothing)
            Me.Document = document
            Dim root As New TORTERIOLayer(RootName) With {.SystemLayer = True}
            AddLayer(root, CType(Nothing, TORTERIOLayer))
            _CurrentLayer = root
        End Sub

        Public Function GetLayer(name As String) As TORTERIOLayer
            Return If(name Is Nothing, Nothing, TryCast(AllLayers(name), TORTERIOLayer))
        End Function

        Public Function Layers() As List(Of TORTERIOLayer)
            Return AllLayers.Cast(Of TORTERIOLayer).ToList()
        End Function

        ''' <summary>New layer under parentName (the root when empty); an existing name returns that layer.</summary>
        Public Function AddLayer(name As String, Optional parentName As String = Nothing) As TORTERIOLayer
            Dim l = GetLayer(name)
            If l IsNot Nothing Then Return l
            Return AddLayer(New TORTERIOLayer(name), GetLayer(If(String.IsNullOrEmpty(parentName), RootName, parentName)))
        End Function

        ''' <summary>Adds a layer object under parent (the root when Nothing); a taken name gets a number appended.</summary>
        Public Function AddLayer(layer As TORTERIOLayer, parent As TORTERIOLayer) As TORTERIOLayer
            Dim baseName = layer.Name, n = 1
            While AllLayers.ContainsKey(layer.Name)
                n += 1
                layer.Name = baseName & "_" & n
            End While
            layer.LayerManager = Me
            AllLayers.Add(layer, layer.Name)
            If parent Is Nothing AndAlso layer.Name <> RootName Then parent = GetLayer(RootName)
            If parent IsNot Nothing Then layer.SetParentLayer(parent.Name)
            Return layer
        End Function

        ''' <summary>Renames a layer; Nothing when the old name is unknown or the new one taken.</summary>
        Public Function ChangeLayerName(oldName As String, newName As String) As TORTERIOLayer
            Dim l = GetLayer(oldName)
            If l Is Nothing OrElse String.IsNullOrEmpty(newName) OrElse AllLayers.ContainsKey(newName) Then Return Nothing
            Dim p = l.ParentLayer
            p?.SubLayers.Remove(oldName)
            l.Name = newName
            If p IsNot Nothing Then p.SubLayers(newName) = l
            AllLayers.ReKey(oldName, newName)
            For Each s In l.SubLayers.Values
                s.SetParentLayer(newName)
            Next
            Return l
        End Function

        ''' <summary>Removes a layer; its objects are deleted (deleteObjects) or moved to the parent layer.</summary>
        Public Sub RemoveLayer(name As String, deleteObjects As Boolean)
            Dim l = GetLayer(name)
            If l Is Nothing OrElse l.SystemLayer Then Return
            Dim p = If(l.ParentLayer, GetLayer(RootName))
            If Document IsNot Nothing Then
                For Each o In Document.GraphObjects.Cast(Of ISHGBase).Where(Function(x) x.Layer Is l).ToList()
                    If deleteObjects Then Document.RemoveGraphObject(o) Else o.Layer = p
                Next
            End If
            For Each s In l.SubLayers.Values.ToList()
                s.SetParentLayer(p.Name)
            Next
            p.SubLayers.Remove(name)
            AllLayers.Remove(name)
            If CurrentLayer Is l Then SetCurrentLayer(p.Name)
        End Sub

        Public Sub SetCurrentLayer(name As String)
            Dim l = GetLayer(name)
            If l Is Nothing Then Return
            _CurrentLayer = l
            CurLayerChangedEv?.Invoke(l)
        End Sub
    End Class

End Namespace
