Imports System.Configuration

Namespace My

    ''' <summary>
    ''' Keeps the settings through UserSettingsProvider.
    ''' </summary>
    <SettingsProvider(GetType(UserSettingsProvider))> _
    Partial Friend NotInheritable Class MySettings
    End Class

    ''' <summary>
    ''' Stores the user settings in one XML file under the user's local application data. Mono's own
    ''' file provider writes every setting still at its default back blank, and never sees a change
    ''' made inside a collection (SavedDeviceTable.Add), so this provider writes every value it is
    ''' given. One file serves all versions, so Upgrade has nothing to copy.
    ''' </summary>
    Friend Class UserSettingsProvider
        Inherits SettingsProvider
        Implements IApplicationSettingsProvider

        ''' <summary>
        ''' The path is built afresh on every read, and its folder may not exist until
        ''' SetPropertyValues first creates it.
        ''' </summary>
        Private Shared ReadOnly Property FilePath As String
            Get
                Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "privaBex", "user.config")
            End Get
        End Property

        ''' <summary>
        ''' FilePath builds its own folder name, so changing this value does not move the settings
        ''' file.
        ''' </summary>
        Public Overrides Property ApplicationName As String = "privaBex"

        Public Overrides Sub Initialize(ByVal name As String, ByVal config As Collections.Specialized.NameValueCollection)
            ' If(name, ...) replaces only Nothing, so the base class always receives a provider
            ' name when the settings system passes none.
            MyBase.Initialize(If(name, "UserSettingsProvider"), config)
        End Sub

        Private Shared Function Load() As XElement
            ' Nothing is cached, so each read and each write reloads the file. A missing file
            ' gives an empty root, so every property falls back to its default.
            If IO.File.Exists(FilePath) Then Return XElement.Load(FilePath)
            Return New XElement("settings")
        End Function

        Public Overrides Function GetPropertyValues(ByVal context As SettingsContext, ByVal collection As SettingsPropertyCollection) As SettingsPropertyValueCollection
            Dim stored = Load(), values As New SettingsPropertyValueCollection
            For Each p As SettingsProperty In collection
                ' The first element whose name attribute matches is used. An element without the
                ' attribute yields Nothing and never matches.
                Dim s = stored.Elements("setting").FirstOrDefault(Function(x) x.@name = p.Name)
                Dim v As New SettingsPropertyValue(p)
                ' Default text goes through the same conversion as stored text. For example, a
                ' Boolean with no element and default "True" becomes True.
                v.PropertyValue = FromText(p, If(s Is Nothing, CStr(p.DefaultValue), s.Value))
                ' Freshly loaded values are marked clean, so they do not count as unsaved changes.
                v.IsDirty = False
                values.Add(v)
            Next
            Return values
        End Function

        Public Overrides Sub SetPropertyValues(ByVal context As SettingsContext, ByVal collection As SettingsPropertyValueCollection)
            Dim stored = Load()
            For Each v As SettingsPropertyValue In collection
                ' Removing every older element with this name first keeps exactly one element per
                ' setting.
                stored.Elements("setting").Where(Function(x) x.@name = v.Name).Remove()
                stored.Add(<setting name=<%= v.Name %>><%= ToText(v.Property, v.PropertyValue) %></setting>)
            Next
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FilePath))
            ' The whole document is rewritten, so stored settings that are absent from this
            ' collection are kept.
            stored.Save(FilePath)
        End Sub

        Private Shared Function FromText(ByVal p As SettingsProperty, ByVal s As String) As Object
            ' The invariant culture keeps numbers and dates in one format under any locale, so 1.5
            ' is written and read as "1.5", never "1,5".
            If p.SerializeAs <> SettingsSerializeAs.Xml Then Return ComponentModel.TypeDescriptor.GetConverter(p.PropertyType).ConvertFromInvariantString(s)
            ' For XML-serialized settings, the element text is a complete XML document that ToText
            ' produced.
            Return New Xml.Serialization.XmlSerializer(p.PropertyType).Deserialize(New IO.StringReader(s))
        End Function

        Private Shared Function ToText(ByVal p As SettingsProperty, ByVal value As Object) As String
            If p.SerializeAs <> SettingsSerializeAs.Xml Then Return ComponentModel.TypeDescriptor.GetConverter(p.PropertyType).ConvertToInvariantString(value)
            Dim w As New IO.StringWriter
            Call New Xml.Serialization.XmlSerializer(p.PropertyType).Serialize(w, value)
            Return w.ToString
        End Function

        Public Function GetPreviousVersion(ByVal context As SettingsContext, ByVal [property] As SettingsProperty) As SettingsPropertyValue Implements IApplicationSettingsProvider.GetPreviousVersion
            ' Returning Nothing reports that no earlier value exists.
            Return Nothing
        End Function

        Public Sub Reset(ByVal context As SettingsContext) Implements IApplicationSettingsProvider.Reset
            ' After deletion, the next GetPropertyValues finds no file and returns every default.
            IO.File.Delete(FilePath)
        End Sub

        Public Sub Upgrade(ByVal context As SettingsContext, ByVal properties As SettingsPropertyCollection) Implements IApplicationSettingsProvider.Upgrade
        End Sub
    End Class
End Namespace
