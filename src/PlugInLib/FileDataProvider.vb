Imports System.IO
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

Namespace PlugInLib

    ''' <summary>
    ''' The theme report's data: one table per theme (columns op_elementname, op_plan and the
    ''' element's report properties, each column's category in ExtendedProperties("Category")),
    ''' read from one open drawing or from the data files of several drawings.
    ''' </summary>
    Public Class FileDataProvider

        Public Class ExtendedRowInfo
            Public Property DocumentPath As String
            Public Property ElementKey As String
        End Class

        Public Event BusyStateChanged(sender As Object, e As EventArgs)

        Private ReadOnly m_Files As New List(Of String)
        Private m_Worker As Task
        Private m_Cancel As Boolean
        Private m_IsBusy As Boolean

        Public Property ElementDataProviders As Dictionary(Of String, IElementsDataProvider)
        Public ReadOnly Property Data As New DataSet
        Public ReadOnly Property ExtendedRowInfos As New Dictionary(Of DataRow, ExtendedRowInfo)
        ''' <summary>Percent of the files read.</summary>
        Public ReadOnly Property CurrentProgress As Double
        Public ReadOnly Property CurrentFile As String = ""

        Public ReadOnly Property IsBusy As Boolean
            Get
                Return m_IsBusy
            End Get
        End Property

        ''' <summary>A drawing (.dwf) whose data file is read by ReadData().</summary>
        Public Sub AddFile(drawingPath As String)
            m_Files.Add(drawingPath)
        End Sub

        Public Sub Reset()
            Cancel()
            m_Files.Clear()
            Data.Tables.Clear()
            ExtendedRowInfos.Clear()
            _CurrentProgress = 0
            _CurrentFile = ""
        End Sub

        Public Sub Cancel()
            m_Cancel = True
            Wait()
            m_Cancel = False
        End Sub

        Public Sub Wait()
            m_Worker?.Wait()
        End Sub

        ''' <summary>
        ''' Reads doc (only its selected elements when onlySelected), or, without doc, the data
        ''' files of the added drawings. background runs the reading on a worker thread.
        ''' </summary>
        Public Sub ReadData(Optional doc As XMLDoc = Nothing, Optional onlySelected As Boolean = False, Optional background As Boolean = True)
            Dim files = m_Files.ToList()
            Dim work = Sub()
                           Try
                               If doc IsNot Nothing Then
                                   ReadDocument(doc, doc.XMLPath, onlySelected)
                               Else
                                   For i = 0 To files.Count - 1
                                       If m_Cancel Then Exit For
                                       _CurrentFile = files(i)
                                       _CurrentProgress = 100.0 * i / files.Count
                                       Dim xmlPath = Path.ChangeExtension(files(i), My.Settings.us_XMLDataExt)
                                       If File.Exists(xmlPath) Then ReadDocument(XMLDoc.LoadFromXML(xmlPath, My.Settings.us_CompressXML, False, My.Settings.us_BinaryData), xmlPath, False)
                                   Next
                                   _CurrentProgress = 100
                               End If
                           Catch ex As Exception
                               LogHandler.LogError(GetType(FileDataProvider), "Fehler beim Lesen der Themenberichtsdaten.", ex)
                           Finally
                               SetBusy(False)
                           End Try
                       End Sub
            SetBusy(True)
            If background Then
                m_Worker = Task.Run(work)
            Else
                m_Worker = Nothing
                work()
            End If
        End Sub

        Private Sub SetBusy(value As Boolean)
            m_IsBusy = value
            RaiseEvent BusyStateChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub ReadDocument(doc As XMLDoc, documentPath As String, onlySelected As Boolean)
            If doc Is Nothing OrElse doc.GraphDoc Is Nothing Then Return
            For Each element As ISHGBase In doc.GraphDoc.GraphObjects
                If m_Cancel Then Return
                Dim node = TryCast(element.AttachedObjects, TORTERIOGraphNode)
                If node Is Nothing OrElse node.Theme Is Nothing OrElse (onlySelected AndAlso Not element.Selected) Then Continue For
                Dim table = GetTable(node.Theme.ThemeName)
                Dim row = table.NewRow()
                row("op_elementname") = element.Name
                row("op_plan") = Path.GetFileNameWithoutExtension(documentPath)
                Dim values = node.ThemeFieldValuesReport
                For Each p As TORTERIOTypeDescriptor.cTORTERIOProperty In values.GetProperties
                    If Not table.Columns.Contains(p.Name) Then
                        Dim col = table.Columns.Add(p.Name, GetType(String))
                        col.Caption = p.DisplayName
                        col.ExtendedProperties("Category") = p.Category
                    End If
                    row(p.Name) = p.GetValue(values)
                Next
                table.Rows.Add(row)
                SyncLock ExtendedRowInfos
                    ExtendedRowInfos(row) = New ExtendedRowInfo With {.DocumentPath = documentPath, .ElementKey = element.Name}
                End SyncLock
            Next
        End Sub

        Private Function GetTable(name As String) As DataTable
            If Data.Tables.Contains(name) Then Return Data.Tables(name)
            Dim table = Data.Tables.Add(name)
            table.Columns.Add("op_elementname", GetType(String))
            table.Columns.Add("op_plan", GetType(String))
            Return table
        End Function

    End Class

End Namespace
