Namespace My

    ''' <summary>
    ''' The program's user-scoped settings, saved per user by the settings provider.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property AlertOnTop() As Boolean
            Get
                Return CType(Me("AlertOnTop"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AlertOnTop") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property DebugLoggingEnabled() As Boolean
            Get
                Return CType(Me("DebugLoggingEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DebugLoggingEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("40,760,360,244")> _
        Public Property DeviceListWindow() As String
            Get
                Return CType(Me("DeviceListWindow"), String)
            End Get
            Set(ByVal value As String)
                Me("DeviceListWindow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("420,460")> _
        Public Property DevicesWindow() As String
            Get
                Return CType(Me("DevicesWindow"), String)
            End Get
            Set(ByVal value As String)
                Me("DevicesWindow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("40,520,360,240")> _
        Public Property EventListWindow() As String
            Get
                Return CType(Me("EventListWindow"), String)
            End Get
            Set(ByVal value As String)
                Me("EventListWindow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("localhost")> _
        Public Property HsComputer() As String
            Get
                Return CType(Me("HsComputer"), String)
            End Get
            Set(ByVal value As String)
                Me("HsComputer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("560,40,260,640")> _
        Public Property HsLogWindow() As String
            Get
                Return CType(Me("HsLogWindow"), String)
            End Get
            Set(ByVal value As String)
                Me("HsLogWindow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("default")> _
        Public Property HsPassword() As String
            Get
                Return CType(Me("HsPassword"), String)
            End Get
            Set(ByVal value As String)
                Me("HsPassword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("80")> _
        Public Property HsPort() As String
            Get
                Return CType(Me("HsPort"), String)
            End Get
            Set(ByVal value As String)
                Me("HsPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("http://localhost")> _
        Public Property HsUrl() As String
            Get
                Return CType(Me("HsUrl"), String)
            End Get
            Set(ByVal value As String)
                Me("HsUrl") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("default")> _
        Public Property HsUsername() As String
            Get
                Return CType(Me("HsUsername"), String)
            End Get
            Set(ByVal value As String)
                Me("HsUsername") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?><ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""></ArrayOfString>")> _
        Public Property LinkDisplays() As System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("LinkDisplays"), System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As System.Collections.Specialized.StringCollection)
                Me("LinkDisplays") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?><ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""></ArrayOfString>")> _
        Public Property LinkLinks() As System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("LinkLinks"), System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As System.Collections.Specialized.StringCollection)
                Me("LinkLinks") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?><ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""><string /><string /><string /><string /></ArrayOfString>")> _
        Public Property LogSearch1() As System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("LogSearch1"), System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As System.Collections.Specialized.StringCollection)
                Me("LogSearch1") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?><ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""><string /><string /><string /><string /></ArrayOfString>")> _
        Public Property LogSearch2() As System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("LogSearch2"), System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As System.Collections.Specialized.StringCollection)
                Me("LogSearch2") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?><ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""><string /><string /><string /><string /></ArrayOfString>")> _
        Public Property LogSearch3() As System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("LogSearch3"), System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As System.Collections.Specialized.StringCollection)
                Me("LogSearch3") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?><ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""><string /><string /><string /><string /></ArrayOfString>")> _
        Public Property LogSearch4() As System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("LogSearch4"), System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As System.Collections.Specialized.StringCollection)
                Me("LogSearch4") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property MonitorConnection() As Boolean
            Get
                Return CType(Me("MonitorConnection"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MonitorConnection") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property MonitorConnectionDevice() As String
            Get
                Return CType(Me("MonitorConnectionDevice"), String)
            End Get
            Set(ByVal value As String)
                Me("MonitorConnectionDevice") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("560,700,260,560")> _
        Public Property MyLogWindow() As String
            Get
                Return CType(Me("MyLogWindow"), String)
            End Get
            Set(ByVal value As String)
                Me("MyLogWindow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property NeedToUpdateSettings() As Boolean
            Get
                Return CType(Me("NeedToUpdateSettings"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("NeedToUpdateSettings") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property OnTop() As Boolean
            Get
                Return CType(Me("OnTop"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("OnTop") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("60,160,460,560")> _
        Public Property OptionsWindow() As String
            Get
                Return CType(Me("OptionsWindow"), String)
            End Get
            Set(ByVal value As String)
                Me("OptionsWindow") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?><ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""></ArrayOfString>")> _
        Public Property SavedDeviceTable() As System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("SavedDeviceTable"), System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As System.Collections.Specialized.StringCollection)
                Me("SavedDeviceTable") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?><ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""></ArrayOfString>")> _
        Public Property SavedEvents() As System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("SavedEvents"), System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As System.Collections.Specialized.StringCollection)
                Me("SavedEvents") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?><ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema""></ArrayOfString>")> _
        Public Property SavedLocations() As System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("SavedLocations"), System.Collections.Specialized.StringCollection)
            End Get
            Set(ByVal value As System.Collections.Specialized.StringCollection)
                Me("SavedLocations") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property ShowBorder() As Boolean
            Get
                Return CType(Me("ShowBorder"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ShowBorder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ShowLog() As Boolean
            Get
                Return CType(Me("ShowLog"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ShowLog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ShowLogMatch() As Boolean
            Get
                Return CType(Me("ShowLogMatch"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ShowLogMatch") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ShowMyLog() As Boolean
            Get
                Return CType(Me("ShowMyLog"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ShowMyLog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property ShowOnlySelectedDevices() As Boolean
            Get
                Return CType(Me("ShowOnlySelectedDevices"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ShowOnlySelectedDevices") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property SmallImages() As Boolean
            Get
                Return CType(Me("SmallImages"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SmallImages") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SsEnabled() As Boolean
            Get
                Return CType(Me("SsEnabled"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SsEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SsStartEvent() As String
            Get
                Return CType(Me("SsStartEvent"), String)
            End Get
            Set(ByVal value As String)
                Me("SsStartEvent") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SsStopEvent() As String
            Get
                Return CType(Me("SsStopEvent"), String)
            End Get
            Set(ByVal value As String)
                Me("SsStopEvent") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.privaBex.My.MySettings
            Get
                Return Global.privaBex.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
