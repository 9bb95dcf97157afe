' Holds data objects for devices and list items, a settings helper backed by an INI file, and a
' native layout for power-broadcast data. DeviceOptions keeps one device's display, sort and alert
' options, each behind a plain property with a default. TaggedString and Capi pair stored values
' with a label that ToString returns, so string formatting of them yields only that label.
' tenSettings sends every read and write to the single file path given to its constructor, through
' the private-profile string functions. PowerBroadcast_Setting describes the fixed-layout header
' that a message's LParam is unmarshalled into.
Imports System.Runtime.InteropServices

Delegate Sub UpdateDevicesDelegate(parms As Object)

Public Class DeviceOptions
    ''' <summary>
    ''' Shared by all instances and read only by the _SortPosition initializer below, so it acts as
    ''' the base for default sort positions.
    ''' </summary>
    Shared LastSortPosition As Integer = 32000
    Private _ReferenceNumber As Integer
    Private _Selected As Boolean = True
    Private _Location As String = ""
    Private _Location2 As String = ""
    Private _Name As String = ""
    Private _Status As Integer = 0
    Private _Value As Integer = 0
    Private _Updated As Boolean = False
    ''' <summary>
    ''' Each instance gets its own empty list at construction; the Values setter swaps in the
    ''' caller's list instead of copying entries into this one.
    ''' </summary>
    Private _Values As New SortedList(Of String, String)
    Private _DeviceString As String = ""
    Private _CapiStatus As String = ""
    Private _CapiImage As String = ""
    Private _CriteriaBasedOnStatus As Boolean = True
    Private _Criteria1 As String = "2"
    Private _Criteria2 As String = ""
    ''' <summary>
    ''' Default criteria strings; the third defaults to a comma-separated pair of values, while the
    ''' second defaults to empty.
    ''' </summary>
    Private _Criteria3 As String = "4,5"
    Private _Format1 As String = "%N: %i0%t"
    ''' <summary>
    ''' Field initializers run in declaration order, so _Format2 and _Format3 both start as "%N:
    ''' %i0%t"; since strings are immutable, a later change to Format1 does not change them.
    ''' </summary>
    Private _Format2 As String = _Format1
    Private _Format3 As String = _Format1
    Private _SmallImages As Boolean = True
    ''' <summary>
    ''' With LastSortPosition at 32000 and no shown code changing it, every new instance starts at
    ''' sort position 31999.
    ''' </summary>
    Private _SortPosition As Integer = LastSortPosition - 1
    Private _EnableAlerts As Boolean = True


    Friend Property Referencenumber As Integer
        Get
            Return _ReferenceNumber
        End Get
        Set(value As Integer)
            _ReferenceNumber = value
        End Set
    End Property

    Friend Property Selected As Boolean
        Get
            Return _Selected
        End Get
        Set(value As Boolean)
            _Selected = value
        End Set
    End Property

    Friend Property Location As String
        Get
            Return _Location
        End Get
        Set(value As String)
            _Location = value
        End Set
    End Property

    Friend Property Location2 As String
        Get
            Return _Location2
        End Get
        Set(value As String)
            _Location2 = value
        End Set
    End Property

    Friend Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    Friend Property Status As Integer
        Get
            Return _Status
        End Get
        Set(value As Integer)
            _Status = value
        End Set
    End Property

    Friend Property Value As Integer
        Get
            Return _Value
        End Get
        Set(value As Integer)
            _Value = value
        End Set
    End Property

    Friend Property Updated As Boolean
        Get
            Return _Updated
        End Get
        Set(value As Boolean)
            _Updated = value
        End Set
    End Property

    Friend Property Values As SortedList(Of String, String)
        Get
            Return _Values
        End Get
        Set(value As SortedList(Of String, String))
            _Values = value
        End Set
    End Property

    Friend Property DeviceString As String
        Get
            Return _DeviceString
        End Get
        Set(value As String)
            _DeviceString = value
        End Set
    End Property

    Friend Property CapiStatus As String
        Get
            Return _CapiStatus
        End Get
        Set(value As String)
            _CapiStatus = value
        End Set
    End Property

    Friend Property CapiImage As String
        Get
            Return _CapiImage
        End Get
        Set(value As String)
            _CapiImage = value
        End Set
    End Property

    Friend Property CriteriaBasedOnStatus As Boolean
        Get
            Return _CriteriaBasedOnStatus
        End Get
        Set(value As Boolean)
            _CriteriaBasedOnStatus = value
        End Set
    End Property

    Friend Property Criteria1 As String
        Get
            Return _Criteria1
        End Get
        Set(value As String)
            _Criteria1 = value
        End Set
    End Property

    Friend Property Criteria2 As String
        Get
            Return _Criteria2
        End Get
        Set(value As String)
            _Criteria2 = value
        End Set
    End Property

    Friend Property Criteria3 As String
        Get
            Return _Criteria3
        End Get
        Set(value As String)
            _Criteria3 = value
        End Set
    End Property

    Friend Property Format1 As String
        Get
            Return _Format1
        End Get
        Set(value As String)
            _Format1 = value
        End Set
    End Property

    Friend Property Format2 As String
        Get
            Return _Format2
        End Get
        Set(value As String)
            _Format2 = value
        End Set
    End Property

    Friend Property Format3 As String
        Get
            Return _Format3
        End Get
        Set(value As String)
            _Format3 = value
        End Set
    End Property

    Friend Property SmallImages As Boolean
        Get
            Return _SmallImages
        End Get
        Set(value As Boolean)
            _SmallImages = value
        End Set
    End Property

    Friend Property SortPosition As Integer
        Get
            Return _SortPosition
        End Get
        Set(value As Integer)
            _SortPosition = value
        End Set
    End Property

    Friend Property EnableAlerts As Boolean
        Get
            Return _EnableAlerts
        End Get
        Set(value As Boolean)
            _EnableAlerts = value
        End Set
    End Property
End Class

''' <summary>
''' Couples display text with an integer tag; ToString returns only the text, so the tag stays out
''' of any string formatting of the object.
''' </summary>
Class TaggedString
    Public Sub New(ByVal s As String, ByVal i As Integer)
        _strItem = s
        _Tag = i
    End Sub
    Public Overrides Function ToString() As String
        Return _strItem
    End Function
    Dim _strItem As String
    Dim _Tag As Integer


    Friend Property strItem As String
        Get
            Return _strItem
        End Get
        Set(value As String)
            _strItem = value
        End Set
    End Property

    Friend Property Tag As Integer
        Get
            Return _Tag
        End Get
        Set(value As Integer)
            _Tag = value
        End Set
    End Property

End Class

Class Capi
    ''' <summary>
    ''' Reads Label, ControlType, ControlValue and ControlData once, at construction; the object
    ''' keeps those values, not the control itself.
    ''' </summary>
    Friend Sub New(ByVal CapiControl As Scheduler.CAPIControl)
        _Label = CapiControl.Label
        _Type = CapiControl.ControlType
        _Value = CapiControl.ControlValue
        _Data = CapiControl.ControlData
    End Sub

    Public Overrides Function ToString() As String
        Return _Label
    End Function

    Dim _Label As String
    Dim _Type As String
    ''' <summary>
    ''' Declared without a type, so _Value and _Data are Object and can hold whatever the control
    ''' supplied.
    ''' </summary>
    Dim _Value
    Dim _Data

    Friend Property Label As String
        Get
            Return _Label
        End Get
        Set(value As String)
            _Label = value
        End Set
    End Property

    Friend Property Type As String
        Get
            Return _Type
        End Get
        Set(value As String)
            _Type = value
        End Set
    End Property

    Friend Property Value
        Get
            Return _Value
        End Get
        Set(value)
            _Value = value
        End Set
    End Property

    Friend Property Data
        Get
            Return _Data
        End Get
        Set(value)
            _Data = value
        End Set
    End Property

End Class
''' <summary>
''' Every setting goes to the one INI path passed to the constructor, addressed by section and key.
''' </summary>
Class tenSettings
    Private IniFile As String
    Private IFACE_NAME As String = "privaBex"

    Public Sub New(IniFilePath As String)
        IniFile = IniFilePath
    End Sub

    Public Sub SaveSetting(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        SetIni(Section, Key, Value)
    End Sub

    Public Function GetSetting(ByVal Section As String, ByVal Key As String) As String
        Return GetIni(Section, Key)
    End Function

    Private Sub tenLog(ByVal a As String, ByVal b As String)
    End Sub

    Private Sub SetIni(ByRef strSection As String, ByRef strKey As String, ByRef strValue As String)
        ' Look in file for section, look for the key if section found
        ' Replace value if found.  Otherwise create key. Otherwise create section and key
        WritePrivateProfileString(strSection, strKey, strValue, IniFile)
    End Sub
    Private Function GetIni(ByRef strSection As String, ByRef strKey As String) As String
        ' Returns requested value found.  
        ' ReadFromIniFile: Ini section may be anything you desire.
        Dim l As Integer
        Dim strReturn As String = ""

        ' The profile API writes into a preallocated buffer, so the string is filled with 500 null
        ' characters to give it 500 slots.
        strReturn = New String(Chr(0), 500)
        l = GetPrivateProfileString(strSection, strKey, "", strReturn, 500, IniFile)
        ' A return of size minus one (499 here) means the value was truncated, so the read is
        ' repeated with a 16000-character buffer; for example a 600-character value returns 499
        ' first, then 600 on the retry. Values longer than 15999 characters are still cut off at
        ' 15999.
        If l >= 499 Then
            strReturn = New String(Chr(0), 16000)
            l = GetPrivateProfileString(strSection, strKey, "", strReturn, 16000, IniFile)
        End If
        ' A missing key and an empty value both yield 0, since the default passed is empty, so
        ' both cases return "".
        If l = 0 Then
            Return ""
        Else
            ' The returned count excludes the terminating null, so Left keeps exactly the
            ' characters read and drops the unused padding.
            Return Left(strReturn, l)
        End If
    End Function
End Class


''' <summary>
''' Sequential layout with 4-byte packing puts the 16-byte GUID first, DataLength at offset 16 and
''' Data at offset 20; Data is a single signed byte, so only the first byte of the payload is read.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=4, CharSet:=CharSet.Unicode)> _
Friend Structure PowerBroadcast_Setting
    Friend PowerSetting As System.Guid
    Friend DataLength As Int32
    Friend Data As SByte
End Structure
