' Stand-in for the Office-style ribbon controls of System.Windows.Forms.Ribbon.dll (RibbonWinForms, not served): the ribbon is
' drawn as plain controls, a tab page per ribbon tab, a group box per panel, buttons and combo boxes for its items.
Imports System.ComponentModel

Namespace Global.System.Windows.Forms
    Public Enum RibbonElementSizeMode
        None
        Compact
        Medium
        Large
    End Enum

    Public Enum RibbonOrbStyle
        Office_2007
        Office_2013
    End Enum

    Public Enum RibbonPanelFlowDirection
        Bottom
        Right
    End Enum

    Public MustInherit Class RibbonItem
        Inherits Component
        Public Property Name As String
        Public Property Text As String
        Friend MustOverride Function CreateView() As Control
    End Class

    Public Class RibbonButton
        Inherits RibbonItem
        Public Property Image As Image
        Public Property LargeImage As Image
        Public Property SmallImage As Image
        Public Property MaxSizeMode As RibbonElementSizeMode
        Public ReadOnly Property DropDownItems As New List(Of RibbonItem)

        Friend Overrides Function CreateView() As Control
            Dim large = MaxSizeMode = RibbonElementSizeMode.None OrElse MaxSizeMode = RibbonElementSizeMode.Large
            Dim b As New Button With {.Name = Name, .Text = If(MaxSizeMode = RibbonElementSizeMode.Compact, "", Text), .Image = If(large, LargeImage, SmallImage),
                .FlatStyle = FlatStyle.Flat, .AutoSize = True, .TextImageRelation = If(large, TextImageRelation.ImageAboveText, TextImageRelation.ImageBeforeText)}
            b.FlatAppearance.BorderSize = 0
            If DropDownItems.Count > 0 Then
                Dim menu As New ContextMenuStrip()
                For Each i In DropDownItems
                    menu.Items.Add(i.Text)
                Next
                AddHandler b.Click, Sub() menu.Show(b, 0, b.Height)
            End If
            Return b
        End Function
    End Class

    Public Class RibbonComboBox
        Inherits RibbonItem
        Public Property TextBoxText As String
        Public Property TextBoxWidth As Integer = 100

        Friend Overrides Function CreateView() As Control
            Dim p As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
            p.Controls.Add(New Label With {.Text = Text, .AutoSize = True, .Anchor = AnchorStyles.Left})
            p.Controls.Add(New ComboBox With {.Name = Name, .Width = TextBoxWidth, .Text = TextBoxText})
            Return p
        End Function
    End Class

    Public Class RibbonItemGroup
        Inherits RibbonItem
        Public ReadOnly Property Items As New List(Of RibbonItem)

        Friend Overrides Function CreateView() As Control
            Dim p As New FlowLayoutPanel With {.Name = Name, .AutoSize = True, .WrapContents = False}
            For Each i In Items
                p.Controls.Add(i.CreateView())
            Next
            Return p
        End Function
    End Class

    Public Class RibbonQuickAccessToolbar
        Inherits RibbonItem
        Public Property Visible As Boolean = True
        Friend Overrides Function CreateView() As Control
            Return New FlowLayoutPanel With {.AutoSize = True, .Visible = Visible}
        End Function
    End Class

    Public Class RibbonPanel
        Inherits Component
        Public Property Name As String
        Public Property Text As String
        Public Property FlowsTo As RibbonPanelFlowDirection
        Public ReadOnly Property Items As New List(Of RibbonItem)
    End Class

    Public Class RibbonTab
        Inherits Component
        Public Property Name As String
        Public Property Text As String
        Public ReadOnly Property Panels As New List(Of RibbonPanel)
    End Class

    Public Class RibbonOrbDropDown
        Inherits Control
        Public Property BorderRoundness As Integer
    End Class

    Public Class Ribbon
        Inherits Control
        Private ReadOnly m_Pages As New TabControl With {.Dock = DockStyle.Fill}

        Public Property Minimized As Boolean
        Public Property OrbStyle As RibbonOrbStyle
        Public Property OrbText As String
        Public Property RibbonTabFont As Font
        Public Property TabSpacing As Integer
        Public Property TabsMargin As Padding
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property OrbDropDown As New RibbonOrbDropDown
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property QuickAccessToolbar As New RibbonQuickAccessToolbar
        Public ReadOnly Property Tabs As New List(Of RibbonTab)

        Public Sub New()
            Dock = DockStyle.Top
            Controls.Add(m_Pages)
        End Sub

        ''' <summary>The tabs are filled in after construction, so the controls are built when the ribbon is first shown.</summary>
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If RibbonTabFont IsNot Nothing Then m_Pages.Font = RibbonTabFont
            For Each t In Tabs
                Dim page As New TabPage(t.Text) With {.Name = t.Name}
                Dim row As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .WrapContents = False, .AutoScroll = True, .Font = Font}
                For Each p In t.Panels
                    Dim box As New GroupBox With {.Text = p.Text, .Name = p.Name, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
                    Dim items As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoSize = True,
                        .FlowDirection = If(p.FlowsTo = RibbonPanelFlowDirection.Right, FlowDirection.LeftToRight, FlowDirection.TopDown)}
                    For Each i In p.Items
                        items.Controls.Add(i.CreateView())
                    Next
                    box.Controls.Add(items)
                    row.Controls.Add(box)
                Next
                page.Controls.Add(row)
                m_Pages.TabPages.Add(page)
            Next
        End Sub
    End Class
End Namespace
