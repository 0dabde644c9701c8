Imports System.Xml
Imports System.Globalization

''' <summary>
''' Excel 2003 XML (SpreadsheetML) document read from a template. FillXML writes a DataTable as
''' rows into the first worksheet's table; the first row gets the template's "Header" style.
''' </summary>
Public Class XLMLDocument

    Public Const SpreadsheetNS As String = "urn:schemas-microsoft-com:office:spreadsheet"

    Public ReadOnly Property XMLDoc As New XmlDocument

    Public Sub New(templatePath As String)
        XMLDoc.Load(templatePath)
    End Sub

    Public Function Worksheets(index As Integer) As Worksheet
        Return New Worksheet(CType(XMLDoc.GetElementsByTagName("Worksheet", SpreadsheetNS)(index), XmlElement))
    End Function

    Public Sub FillXML(dt As DataTable)
        Dim sheet As Worksheet = Worksheets(0)
        Dim table As XmlElement = sheet.Table.Element
        For Each oldRow As XmlNode In table.SelectNodes("*[local-name()='Row']").Cast(Of XmlNode).ToList()
            table.RemoveChild(oldRow)
        Next
        For r As Integer = 0 To dt.Rows.Count - 1
            Dim row As XmlElement = NewElement("Row")
            If r = 0 Then row.SetAttribute("StyleID", SpreadsheetNS, "Header")
            For c As Integer = 0 To dt.Columns.Count - 1
                Dim cell As XmlElement = NewElement("Cell")
                Dim value As Object = dt.Rows(r)(c)
                If value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso value.ToString() <> String.Empty Then
                    Dim data As XmlElement = NewElement("Data")
                    Dim isNumber As Boolean = r > 0 AndAlso IsNumericType(dt.Columns(c).DataType)
                    data.SetAttribute("Type", SpreadsheetNS, If(isNumber, "Number", "String"))
                    data.InnerText = If(isNumber, Convert.ToString(value, CultureInfo.InvariantCulture), value.ToString())
                    cell.AppendChild(data)
                End If
                row.AppendChild(cell)
            Next
            table.AppendChild(row)
        Next
        sheet.Table.ExpandedColCount = dt.Columns.Count
        sheet.Table.ExpandedRowCount = dt.Rows.Count
    End Sub

    Private Function NewElement(name As String) As XmlElement
        Return XMLDoc.CreateElement(name, SpreadsheetNS)
    End Function

    Private Shared Function IsNumericType(t As Type) As Boolean
        Select Case Type.GetTypeCode(t)
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                 TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                Return True
        End Select
        Return False
    End Function

    Public Class Worksheet
        Public ReadOnly Property Element As XmlElement
        Public ReadOnly Property Table As Table

        Public Sub New(element As XmlElement)
            Me.Element = element
            Dim tableElement As XmlElement = CType(element.SelectSingleNode("*[local-name()='Table']"), XmlElement)
            If tableElement Is Nothing Then
                tableElement = element.OwnerDocument.CreateElement("Table", SpreadsheetNS)
                element.PrependChild(tableElement)
            End If
            Table = New Table(tableElement)
        End Sub
    End Class

    Public Class Table
        Public ReadOnly Property Element As XmlElement

        Public Sub New(element As XmlElement)
            Me.Element = element
        End Sub

        Public Property ExpandedColCount As Integer
            Get
                Return CInt(Val(Element.GetAttribute("ExpandedColumnCount", SpreadsheetNS)))
            End Get
            Set(value As Integer)
                Element.SetAttribute("ExpandedColumnCount", SpreadsheetNS, value.ToString(CultureInfo.InvariantCulture))
            End Set
        End Property

        Public Property ExpandedRowCount As Integer
            Get
                Return CInt(Val(Element.GetAttribute("ExpandedRowCount", SpreadsheetNS)))
            End Get
            Set(value As Integer)
                Element.SetAttribute("ExpandedRowCount", SpreadsheetNS, value.ToString(CultureInfo.InvariantCulture))
            End Set
        End Property
    End Class

End Class
