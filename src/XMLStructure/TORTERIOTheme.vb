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

        ''' <summary>
        ''' Edits the field list: the fields in a list, the chosen one in a property grid, buttons to add and
        ''' remove fields. It works on a copy that replaces the table on OK.
        ''' </summary>
        Private Class FieldTableEditor : Inherits UITypeEditor
            Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
                Return UITypeEditorEditStyle.Modal
            End Function
            Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
                Dim copy As DataTable = If(TryCast(value, DataTable)?.Copy(), NewFieldTable())
                Using frm As New Form With {.Text = "Felder", .Width = 760, .Height = 420, .StartPosition = FormStartPosition.CenterParent}
                    Dim list As New ListBox With {.Dock = DockStyle.Left, .Width = 220, .IntegralHeight = False}
                    Dim grid As New PropertyGrid With {.Dock = DockStyle.Fill, .ToolbarVisible = False}
                    Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
                    Dim cancel As New Button With {.Text = "Abbrechen", .DialogResult = DialogResult.Cancel}
                    Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
                    Dim remove As New Button With {.Text = "Entfernen"}
                    Dim add As New Button With {.Text = "Neu"}
                    bar.Controls.AddRange({cancel, ok, remove, add})
                    frm.Controls.AddRange({grid, list, bar})
                    frm.AcceptButton = ok
                    frm.CancelButton = cancel
                    For Each r As DataRow In copy.Rows
                        list.Items.Add(New FieldItem(r))
                    Next
                    AddHandler list.SelectedIndexChanged, Sub() grid.SelectedObject = list.SelectedItem
                    AddHandler grid.PropertyValueChanged, Sub() list.Items(list.SelectedIndex) = list.SelectedItem
                    AddHandler add.Click, Sub()
                                              Dim n As Integer = copy.Rows.Count + 1
                                              Do While FieldItem.NameTaken(copy, "Feld" & n, Nothing)
                                                  n += 1
                                              Loop
                                              Dim r As DataRow = copy.NewRow()
                                              r(ThemeFieldCols.Name) = "Feld" & n
                                              copy.Rows.Add(r)
                                              list.SelectedIndex = list.Items.Add(New FieldItem(r))
                                          End Sub
                    AddHandler remove.Click, Sub()
                                                 If list.SelectedItem Is Nothing Then Return
                                                 copy.Rows.Remove(DirectCast(list.SelectedItem, FieldItem).Row)
                                                 list.Items.Remove(list.SelectedItem)
                                                 grid.SelectedObject = list.SelectedItem
                                             End Sub
                    If list.Items.Count > 0 Then list.SelectedIndex = 0
                    If frm.ShowDialog() = DialogResult.OK Then Return copy
                End Using
                Return value
            End Function
        End Class

        ''' <summary>One field (a row of the editor's copy) as the editor's property grid shows it.</summary>
        Private Class FieldItem
            Friend ReadOnly Row As DataRow

            Public Sub New(row As DataRow)
                Me.Row = row
            End Sub

            Friend Shared Function NameTaken(table As DataTable, name As String, except As DataRow) As Boolean
                Return table.Rows.Cast(Of DataRow)().Any(Function(r) r IsNot except AndAlso String.Equals(Convert.ToString(r(ThemeFieldCols.Name)), name, StringComparison.OrdinalIgnoreCase))
            End Function

            Public Property Name As String
                Get
                    Return Convert.ToString(Row(ThemeFieldCols.Name))
                End Get
                Set(value As String)
                    If Trim(value) = "" OrElse NameTaken(Row.Table, value, Row) Then Throw New ArgumentException("Der Feldname ist leer oder schon vergeben.")
                    Row(ThemeFieldCols.Name) = value
                End Set
            End Property

            <DisplayName("Beschreibung")>
            Public Property Description As String
                Get
                    Return Convert.ToString(Row(ThemeFieldCols.Description))
                End Get
                Set(value As String)
                    Row(ThemeFieldCols.Description) = value
                End Set
            End Property

            <DisplayName("Typ")>
            Public Property Type As ThemeFieldDataTyp
                Get
                    Return CType(Row(ThemeFieldCols.TypeInt), ThemeFieldDataTyp)
                End Get
                Set(value As ThemeFieldDataTyp)
                    Row(ThemeFieldCols.TypeInt) = CInt(value)
                End Set
            End Property

            <DisplayName("Standardwert"), Description("Bei einer Vorschlagsliste (SuggestionField) die Werte, mit ; getrennt.")>
            Public Property StdValue As String
                Get
                    Return Convert.ToString(Row(ThemeFieldCols.StdValue))
                End Get
                Set(value As String)
                    Row(ThemeFieldCols.StdValue) = value
                End Set
            End Property

            Public Property Format As String
                Get
                    Return Convert.ToString(Row(ThemeFieldCols.Format))
                End Get
                Set(value As String)
                    Row(ThemeFieldCols.Format) = value
                End Set
            End Property

            <DisplayName("Schreibgeschützt")>
            Public Property ReadOnlyField As Boolean
                Get
                    Return True.Equals(Row(ThemeFieldCols.ReadOnlyF))
                End Get
                Set(value As Boolean)
                    Row(ThemeFieldCols.ReadOnlyF) = value
                End Set
            End Property

            Public Property ToolTip As Boolean
                Get
                    Return True.Equals(Row(ThemeFieldCols.ToolTip))
                End Get
                Set(value As Boolean)
                    Row(ThemeFieldCols.ToolTip) = value
                End Set
            End Property

            Public Overrides Function ToString() As String
                Return Name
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
