Imports System.ComponentModel
Imports System.Drawing.Design

Namespace XMLStructure

    ''' <summary>
    ''' A bag of named values shown in a PropertyGrid as if they were properties. Values live in a
    ''' dictionary (which may be a graph node's value collection); every change raises PropertyValueChanged
    ''' with the changed cTORTERIOProperty as sender.
    ''' </summary>
    Public Class TORTERIOTypeDescriptor
        Implements ICustomTypeDescriptor

        Public Event PropertyValueChanged(sender As Object, e As PropertyChangedEventArgs)

        Private ReadOnly pProps As New PropertyDescriptorCollection(Nothing)
        Private ReadOnly pValues As IDictionary(Of String, Object)

        ''' <summary>The object the values belong to; with ChangeValueAutomatic a change is also written to its property of the same name.</summary>
        Public Property CallerClass As Object
        Public Property ChangeValueAutomatic As Boolean = True

        Public Sub New()
            Me.New(New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase))
        End Sub

        Friend Sub New(values As IDictionary(Of String, Object))
            pValues = values
        End Sub

        Default Public Property Item(key As String) As Object
            Get
                Dim v As Object = Nothing
                pValues.TryGetValue(key, v)
                Return v
            End Get
            Set(value As Object)
                Dim p As PropertyDescriptor = pProps.Find(key, True)
                If p IsNot Nothing Then p.SetValue(Me, value) Else pValues(key) = value
            End Set
        End Property

        Public Sub AddProperty(name As String, displayName As String, type As Type, description As String, value As Object, category As String,
                               Optional editor As Object = Nothing, Optional hidden As Boolean = False, Optional isReadOnly As Boolean = False)
            Dim old As PropertyDescriptor = pProps.Find(name, True)
            If old IsNot Nothing Then pProps.Remove(old)
            pProps.Add(New cTORTERIOProperty(Me, name, displayName, type, description, category, editor, hidden, isReadOnly))
            pValues(name) = value
        End Sub

        Public Sub AddProperty(name As String, displayName As String, type As Type, description As String, value As Object, category As String,
                               hidden As Boolean, isReadOnly As Boolean)
            AddProperty(name, displayName, type, description, value, category, Nothing, hidden, isReadOnly)
        End Sub

        Friend Sub OnValueChanged(prop As cTORTERIOProperty, value As Object)
            pValues(prop.Name) = value
            If ChangeValueAutomatic AndAlso CallerClass IsNot Nothing Then
                Dim pi = CallerClass.GetType().GetProperty(prop.Name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)
                If pi IsNot Nothing AndAlso pi.CanWrite Then
                    Try
                        pi.SetValue(CallerClass, value, Nothing)
                    Catch ex As Exception
                        LogHandler.LogError(GetType(TORTERIOTypeDescriptor), "Wert konnte nicht übernommen werden: " & prop.Name, ex)
                    End Try
                End If
            End If
            RaiseEvent PropertyValueChanged(prop, New PropertyChangedEventArgs(prop.Name))
        End Sub

#Region "ICustomTypeDescriptor"
        Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Return pProps
        End Function

        Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Return pProps
        End Function

        Private Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            Return AttributeCollection.Empty
        End Function
        Private Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return Nothing
        End Function
        Private Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
            Return Nothing
        End Function
        Private Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
            Return New TypeConverter
        End Function
        Private Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
            Return Nothing
        End Function
        Private Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
            Return Nothing
        End Function
        Private Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return Nothing
        End Function
        Private Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return EventDescriptorCollection.Empty
        End Function
        Private Function GetEvents(attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return EventDescriptorCollection.Empty
        End Function
        Private Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            Return Me
        End Function
#End Region

        ''' <summary>One value of a TORTERIOTypeDescriptor. editor is a TypeConverter, a UITypeEditor or a list of suggestions (String()).</summary>
        Public Class cTORTERIOProperty : Inherits PropertyDescriptor

            Private ReadOnly pType As Type
            Private ReadOnly pDisplayName As String
            Private ReadOnly pCategory As String
            Private ReadOnly pDescription As String
            Private ReadOnly pEditor As Object
            Private ReadOnly pHidden As Boolean
            Private ReadOnly pReadOnly As Boolean

            Public ReadOnly Property ParentDescriptor As TORTERIOTypeDescriptor

            Public Sub New(parent As TORTERIOTypeDescriptor, name As String, displayName As String, type As Type, description As String,
                           category As String, editor As Object, hidden As Boolean, isReadOnly As Boolean)
                MyBase.New(name, Nothing)
                ParentDescriptor = parent
                pType = If(type, GetType(String))
                pDisplayName = If(String.IsNullOrEmpty(displayName), name, displayName)
                pDescription = description
                pCategory = If(String.IsNullOrEmpty(category), "Allgemein", category)
                pEditor = editor
                pHidden = hidden
                pReadOnly = isReadOnly
            End Sub

            Public ReadOnly Property CallerClass As Object
                Get
                    Return ParentDescriptor.CallerClass
                End Get
            End Property

            Public Overrides ReadOnly Property DisplayName As String
                Get
                    Return pDisplayName
                End Get
            End Property
            Public Overrides ReadOnly Property Category As String
                Get
                    Return pCategory
                End Get
            End Property
            Public Overrides ReadOnly Property Description As String
                Get
                    Return pDescription
                End Get
            End Property
            Public Overrides ReadOnly Property IsBrowsable As Boolean
                Get
                    Return Not pHidden
                End Get
            End Property
            Public Overrides ReadOnly Property ComponentType As Type
                Get
                    Return GetType(TORTERIOTypeDescriptor)
                End Get
            End Property
            Public Overrides ReadOnly Property IsReadOnly As Boolean
                Get
                    Return pReadOnly
                End Get
            End Property
            Public Overrides ReadOnly Property PropertyType As Type
                Get
                    Return pType
                End Get
            End Property

            Public Overrides ReadOnly Property Converter As TypeConverter
                Get
                    If TypeOf pEditor Is TypeConverter Then Return DirectCast(pEditor, TypeConverter)
                    If TypeOf pEditor Is String() Then Return New TypeConverters.SuggestionConverter(DirectCast(pEditor, String()))
                    Return MyBase.Converter
                End Get
            End Property

            Public Overrides Function GetEditor(editorBaseType As Type) As Object
                If TypeOf pEditor Is UITypeEditor Then Return pEditor
                Return MyBase.GetEditor(editorBaseType)
            End Function

            Public Overrides Function GetValue(component As Object) As Object
                Return ParentDescriptor.Item(Name)
            End Function

            Public Overrides Sub SetValue(component As Object, value As Object)
                ParentDescriptor.OnValueChanged(Me, value)
                OnValueChanged(component, EventArgs.Empty)
            End Sub

            Public Overrides Function CanResetValue(component As Object) As Boolean
                Return False
            End Function
            Public Overrides Sub ResetValue(component As Object)
            End Sub
            Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
                Return False
            End Function
        End Class
    End Class

    Public Class TypeConverters

        ''' <summary>Shows Boolean values as Ja / Nein.</summary>
        Public Class BooleanConverter : Inherits System.ComponentModel.BooleanConverter
            Public Overrides Function ConvertTo(context As ITypeDescriptorContext, culture As Globalization.CultureInfo, value As Object, destinationType As Type) As Object
                If destinationType Is GetType(String) AndAlso (TypeOf value Is Boolean OrElse TypeOf value Is String) Then
                    Dim b As Boolean
                    If TypeOf value Is Boolean OrElse Boolean.TryParse(CStr(value), b) Then Return If(CBool(value), "Ja", "Nein")
                End If
                Return MyBase.ConvertTo(context, culture, value, destinationType)
            End Function
            Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As Globalization.CultureInfo, value As Object) As Object
                If TypeOf value Is String Then
                    Select Case CStr(value).Trim().ToLower()
                        Case "ja" : Return True
                        Case "nein" : Return False
                    End Select
                End If
                Return MyBase.ConvertFrom(context, culture, value)
            End Function
            Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
                Return New StandardValuesCollection(New Object() {True, False})
            End Function
        End Class

        ''' <summary>Free text with a drop-down of suggested values.</summary>
        Public Class SuggestionConverter : Inherits StringConverter
            Private ReadOnly pValues As String()
            Public Sub New(values As String())
                pValues = values
            End Sub
            Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
                Return True
            End Function
            Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
                Return False
            End Function
            Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
                Return New StandardValuesCollection(pValues)
            End Function
        End Class
    End Class

End Namespace
