' Builds a TORTERIOTypeDescriptor from each application setting whose name starts with "us_",
' reading its description, display text and optional converter or editor type from a matching
' "pd_" resource string. It then keeps the descriptor and My.Settings in step.
' GetUserSettingsClass must run first, because it stores the descriptor and wires both change
' handlers. After that, edits made through the descriptor flow into My.Settings, and settings
' changes flow back into the descriptor.
Imports System.Reflection
Imports System.ComponentModel
Imports TORTERIO.XMLStructure.TORTERIOTypeDescriptor
Imports System.Drawing.Design
Module M_TORTERIOSettings

    ''' <summary>
    ''' Holds the descriptor most recently returned by GetUserSettingsClass; both handlers read it.
    ''' </summary>
    Private pTypeDescriptor As TORTERIO.XMLStructure.TORTERIOTypeDescriptor
    ''' <summary>
    ''' Is True only while SettingChanged writes into the descriptor, so a nested SettingChanged
    ''' during that write is ignored.
    ''' </summary>
    Private pRejectEvents As Boolean

    Public Function GetUserSettingsClass() As XMLStructure.TORTERIOTypeDescriptor
        Dim Setting As String
        Dim Name As String
        Dim DisplayText As String = ""
        Dim AssemblyName As String = ""
        Dim TypeName As String
        Dim AssemblyObject As Reflection.Assembly = Nothing
        Dim TypeString As String = ""
        Dim TypeObject As Type = Nothing
        Dim Converter As TypeConverter
        Dim UITtypeEditor As Object = Nothing
        Dim SettingInfos As PropertyInfo() = My.Settings.GetType.GetProperties
        Dim TypeDescriptor As XMLStructure.TORTERIOTypeDescriptor

        'Alle 'us_'-Werte in indizierte Liste 'UserSettings' eintragen:
        TypeDescriptor = New XMLStructure.TORTERIOTypeDescriptor
        For Each SettingInfo As PropertyInfo In SettingInfos
            Name = SettingInfo.Name
            ' The prefix test ignores case; for "us_Language", the resource key looked up is
            ' "pd_Language".
            If Name.Substring(0, 3).ToUpper = "US_" Then
                Setting = My.Resources.ResourceManager.GetString("pd_" & Name.Substring(3))
                DisplayText = ""
                AssemblyName = ""
                TypeString = ""
                AssemblyObject = Nothing
                Converter = Nothing
                UITtypeEditor = Nothing

                ' A missing resource leaves Setting as Nothing, and text without ";" is used whole
                ' as the description. For "Zoom;Zoom factor;MyLib;MyLib.ZoomEditor", the parts
                ' give description, display text, assembly and type in that order; any parts after
                ' the fourth are ignored.
                If Not (Setting Is Nothing) AndAlso Setting.Contains(";"c) Then ' Description ; DisplayText ; AssemblyName ; TypeName

                    Dim SingleOptions As String() = Setting.Split(";"c)

                    If SingleOptions.Length > 0 Then Setting = SingleOptions(0)
                    If SingleOptions.Length > 1 Then DisplayText = SingleOptions(1)
                    If SingleOptions.Length > 2 Then AssemblyName = SingleOptions(2)
                    If SingleOptions.Length > 3 Then TypeString = SingleOptions(3)

                End If

                ' A load failure is swallowed, which sends the setting to the plain AddProperty
                ' call at the end.
                If AssemblyName.Length > 0 Then
                    Try
                        AssemblyObject = Reflection.Assembly.Load(AssemblyName)
                    Catch ex As Exception
                        AssemblyObject = Nothing
                    End Try
                End If

                If TypeString.Length > 0 AndAlso Not (AssemblyObject Is Nothing) Then
                    ' throwOnError is False, so an unknown type name gives Nothing here and the
                    ' setting is skipped.
                    TypeObject = AssemblyObject.GetType(TypeString, False, True)
                    ' Only a type whose direct base is UITypeEditor counts as an editor. Any other
                    ' type is built with its parameterless constructor and cast to TypeConverter,
                    ' and a failed cast is logged below.
                    If Not (TypeObject Is Nothing) Then
                        Try
                            If TypeObject.BaseType Is GetType(UITypeEditor) Then
                                UITtypeEditor = TypeObject.InvokeMember(Nothing, (BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.CreateInstance), Nothing, Nothing, Nothing)
                                Converter = Nothing
                            Else
                                Converter = CType(TypeObject.InvokeMember(Nothing, (BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.CreateInstance), Nothing, Nothing, Nothing), TypeConverter)
                            End If
                        Catch ex As Exception
                            LogHandler.LogError(GetType(M_TORTERIOSettings), "Error while applying settings.", ex)
                        End Try
                    End If

                    ' If a type was named but neither object was created, no branch applies and
                    ' the setting is left out of the descriptor.
                    If Not (Converter Is Nothing) Then
                        TypeDescriptor.AddProperty(Name, Setting, My.Settings.Item(Name).GetType, " ", My.Settings.Item(Name), DisplayText, Converter, False, False)
                    ElseIf Not (UITtypeEditor Is Nothing) Then
                        TypeDescriptor.AddProperty(Name, Setting, My.Settings.Item(Name).GetType, " ", My.Settings.Item(Name), DisplayText, UITtypeEditor, False, False)
                    End If
                Else
                    TypeDescriptor.AddProperty(Name, Setting, My.Settings.Item(Name).GetType, " ", My.Settings.Item(Name), DisplayText, False, False)
                End If

            End If
        Next


        AddHandler TypeDescriptor.PropertyValueChanged, AddressOf PropertyValueChangedHandler
        ' Removing the handler first keeps repeated calls from attaching SettingChanged to
        ' My.Settings more than once; removing a handler that is not attached does nothing.
        RemoveHandler My.Settings.PropertyChanged, AddressOf SettingChanged
        AddHandler My.Settings.PropertyChanged, AddressOf SettingChanged

        pTypeDescriptor = TypeDescriptor

        Return TypeDescriptor

    End Function

    ''' <summary>
    ''' Copies a value edited in the descriptor into My.Settings under the same name. If that
    ''' assignment throws, the value goes to PropertyService with "__" turned into ".", so
    ''' "Viewer__Zoom" becomes "Viewer.Zoom". The outer Try discards any remaining error.
    ''' </summary>
    Private Sub PropertyValueChangedHandler(sender As Object, e As PropertyChangedEventArgs)
        Try
            If Not (sender Is Nothing) Then
                Try
                    My.Settings.Item(e.PropertyName) = CType(sender, cTORTERIOProperty).GetValue(pTypeDescriptor)
                Catch ex As Exception
                    PropertyService.Set(e.PropertyName.Replace("__", "."), CType(sender, cTORTERIOProperty).GetValue(pTypeDescriptor))
                End Try
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors a My.Settings change into the descriptor under the same name, and does nothing until
    ''' GetUserSettingsClass has run.
    ''' </summary>
    Private Sub SettingChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If Not (pRejectEvents) AndAlso Not (pTypeDescriptor Is Nothing) Then
            pRejectEvents = True
            pTypeDescriptor.Item(e.PropertyName) = My.Settings.Item(e.PropertyName)
            pRejectEvents = False
        End If
    End Sub

End Module
