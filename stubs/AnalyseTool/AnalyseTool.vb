' Stand-in for the maker's separate analysis program (AnalyseTool: FMain, DBConnection): a form listing the data
' sources and files it is given.
Namespace Global.AnalyseTool
    Public Class DBConnection
        Public ReadOnly Property DataSource As Object
        Public ReadOnly Property Name As String
        Public Sub New(dataSource As Object, name As String)
            Me.DataSource = dataSource
            Me.Name = name
        End Sub
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Class AnalyseSettings
        Public Property AbfrageVisible As Boolean = True
        Public ReadOnly Property DBs As New List(Of DBConnection)
        Public ReadOnly Property Files As New List(Of String)
    End Class

    Public Class FMain
        Inherits Form
        Private ReadOnly m_List As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
        Public ReadOnly Property AnalyseTool As New AnalyseSettings

        Public Sub New()
            Text = "Analyse"
            Size = New Size(500, 350)
            Controls.Add(m_List)
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            m_List.Items.Clear()
            For Each db In AnalyseTool.DBs
                m_List.Items.Add("Datenbank: " & db.Name)
            Next
            For Each f In AnalyseTool.Files
                m_List.Items.Add("Datei: " & f)
            Next
        End Sub
    End Class
End Namespace
