Imports System.ComponentModel
Imports System.Reflection

Namespace PropertyGridEx

    ''' <summary>
    ''' A PropertyGrid that hands out its own tool strip and the labels of its description pane, found in the
    ''' framework's (m_labelTitle/m_labelDesc) or Mono's (help_title_label/help_description_label) inner controls.
    ''' </summary>
    Public Class PropertyGridEx
        Inherits PropertyGrid

        Private ReadOnly m_ToolStrip As ToolStrip
        Private ReadOnly m_Title As Label
        Private ReadOnly m_Description As Label
        Private ReadOnly m_Added As New List(Of ToolStripItem)

        ''' <summary>Kept here because Mono's PropertyGrid has no DisabledItemForeColor.</summary>
        Public Shadows Property DisabledItemForeColor As Color

        Public Sub New()
            m_ToolStrip = Controls.OfType(Of ToolStrip)().FirstOrDefault()
            If m_ToolStrip Is Nothing Then m_ToolStrip = New ToolStrip
            AddHandler m_ToolStrip.ItemAdded, Sub(s, e) If e.Item.GetType().DeclaringType IsNot GetType(PropertyGrid) AndAlso Not m_Added.Contains(e.Item) Then m_Added.Add(e.Item)
            m_Title = If(FindLabel("m_labelTitle", "help_title_label"), New Label)
            m_Description = If(FindLabel("m_labelDesc", "help_description_label"), New Label)
        End Sub

        ''' <summary>Mono's grid rebuilds its tool strip when the selection changes; the items callers added are put back.</summary>
        Protected Overrides Sub OnSelectedObjectsChanged(e As EventArgs)
            MyBase.OnSelectedObjectsChanged(e)
            For Each item In m_Added.Where(Function(i) Not m_ToolStrip.Items.Contains(i)).ToList()
                m_ToolStrip.Items.Add(item)
            Next
        End Sub

        Private Function FindLabel(ParamArray names As String()) As Label
            Dim owners As New List(Of Object) From {Me}
            owners.AddRange(Controls.Cast(Of Object))
            For Each owner In owners
                Dim t = owner.GetType()
                While t IsNot Nothing
                    For Each fieldName In names
                        Dim fi = t.GetField(fieldName, BindingFlags.Instance Or BindingFlags.NonPublic)
                        If fi IsNot Nothing AndAlso TypeOf fi.GetValue(owner) Is Label Then Return DirectCast(fi.GetValue(owner), Label)
                    Next
                    t = t.BaseType
                End While
            Next
            Return Nothing
        End Function

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ToolStrip As ToolStrip
            Get
                Return m_ToolStrip
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DocCommentTitle As Label
            Get
                Return m_Title
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DocCommentDescription As Label
            Get
                Return m_Description
            End Get
        End Property

        Public Property DocCommentImage As Image

    End Class

End Namespace
