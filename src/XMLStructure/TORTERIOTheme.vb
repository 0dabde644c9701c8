Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports TORTERIO.TORTERIOCollections

Namespace XMLStructure

    ''' <summary>
    ''' A theme: the list of fields (FieldTable, one row per field, columns in ThemeFieldCols order) that
    ''' graph nodes of this theme carry values for, and categories naming subsets of those fields.
    ''' </summary>
    <Serializable>
    Public Class TORTERIOTheme

        Public Enum ThemeFieldCols
            Name = 0
            Description = 1
            TypeInt = 2
            StdValue = 3
            Format = 4
            ReadOnlyF = 5
            ToolTip = 6
        End Enum

        Public Enum ThemeFieldDataTyp
            TextField = 0
            IntegerField = 1
            DoubleField = 2
            BooleanField = 3
            DateField = 4
            SuggestionField = 5
        End Enum

        ''' <summary>The category chosen in the viewer's category combo ("keine" = all fields).</summary>
        Public Shared Property CurrentCategory As String = "keine"

        Private pThemeName As String
        Private pFieldTable As DataTable
        Private pCategories As New TORTERIOHashArrayList
        <NonSerialized> Private pCategoryChanged As EventHandler

        Public Sub New()
            Me.New("")
        End Sub

        Public Sub New(name As String)
            pThemeName = name
            pFieldTable = NewFieldTable()
        End Sub

        Public Shared Function NewFieldTable() As DataTable
            Dim dt As New DataTable("Fields")
            dt.Columns.Add("Name", GetType(String))
            dt.Columns.Add("Description", GetType(String))
            dt.Columns.Add("Type", GetType(Integer)).DefaultValue = ThemeFieldDataTyp.TextField
            dt.Columns.Add("StdValue", GetType(String))
            dt.Columns.Add("Format", GetType(String))
            dt.Columns.Add("ReadOnly", GetType(Boolean)).DefaultValue = False
            dt.Columns.Add("ToolTip", GetType(Boolean)).DefaultValue = False
            Return dt
        End Function

        <Category("Thema"), DisplayName("Name"), [ReadOnly](True)>
        Public ReadOnly Property ThemeName As String
            Get
                Return pThemeName
            End Get
        End Property

        <Browsable(False)> Public ReadOnly Property GetKey As String
            Get
                Return pThemeName
            End Get
        End Property

        Public Sub SetKey(name As String)
            pThemeName = name
        End Sub

        <Category("Thema"), DisplayName("Felder"), Editor(GetType(FieldTableEditor), GetType(UITypeEditor)), TypeConverter(GetType(FieldTableConverter))>
        Public Property FieldTable As DataTable
            Get
                Return pFieldTable
            End Get
            Set(value As DataTable)
                pFieldTable = value
            End Set
        End Property

        <Browsable(False)>
        Public Property Categories As TORTERIOHashArrayList
            Get
                Return pCategories
            End Get
            Set(value As TORTERIOHashArrayList)
                pCategories = value
                pCategoryChanged?.Invoke(Me, EventArgs.Empty)
            End Set
        End Property

        <Browsable(False)>
        Public Property CategoryChangedEventHander As EventHandler
            Get
                Return pCategoryChanged
            End Get
            Set(value As EventHandler)
                pCategoryChanged = value
            End Set
        End Property

        Public Function GetField(name As String) As DataRow
            For Each r As DataRow In pFieldTable.Rows
                If String.Equals(CStr(r(ThemeFieldCols.Name)), name, StringComparison.OrdinalIgnoreCase) Then Return r
            Next
            Return Nothing
        End Function

        Public Shared Function GetTypeFromThemeType(themeType As String) As Type
            Dim t As Integer
            Integer.TryParse(themeType, t)
            Select Case CType(t, ThemeFieldDataTyp)
                Case ThemeFieldDataTyp.IntegerField : Return GetType(Integer)
                Case ThemeFieldDataTyp.DoubleField : Return GetType(Double)
                Case ThemeFieldDataTyp.BooleanField : Return GetType(Boolean)
                Case ThemeFieldDataTyp.DateField : Return GetType(Date)
                Case Else : Return GetType(String)
            End Select
        End Function

        Public Overrides Function ToString() As String
            Return pThemeName
        End Function

        Private Class FieldTableConverter : Inherits TypeConverter
            Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As Globalization.CultureInfo, value As Object, destinationType As Type) As Object
                If destinationType Is GetType(String) AndAlso TypeOf value Is DataTable Then Return DirectCast(value, DataTable).Rows.Count & " Felder"
                Return MyBase.ConvertTo(context, culture, value, destinationType)
            End Function
        End Class

        ''' <summary>Edits the field list in a grid; the grid works on a copy that replaces the table on OK.</summary>
        Private Class FieldTableEditor : Inherits UITypeEditor
            Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
                Return UITypeEditorEditStyle.Modal
            End Function
            Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
                Dim copy As DataTable = If(TryCast(value, DataTable)?.Copy(), NewFieldTable())
                Using frm As New Form With {.Text = "Felder", .Width = 760, .Height = 420, .StartPosition = FormStartPosition.CenterParent}
                    Dim grid As New DataGridView With {.Dock = DockStyle.Fill, .DataSource = copy}
                    Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
                    frm.Controls.Add(grid)
                    frm.Controls.Add(ok)
                    frm.AcceptButton = ok
                    If frm.ShowDialog() = DialogResult.OK Then
                        grid.EndEdit()
                        Return copy
                    End If
                End Using
                Return value
            End Function
        End Class
    End Class

    ''' <summary>A named subset of a theme's fields (ReleatedFields: field name -> field name).</summary>
    <Serializable>
    Public Class TORTERIOCategory
        Public Property Name As String
        Public Property Description As String
        Public Property ReleatedFields As New Hashtable

        Public Sub New()
        End Sub

        Public Sub New(name As String, description As String)
            Me.Name = name
            Me.Description = description
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

End Namespace
