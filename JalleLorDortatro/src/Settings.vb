' Loads, caches and saves the application's settings as one XML file under the common application
' data folder, using the XML serializer on this class and its nested Environment items. Instance
' fixes the file path on first use and caches the result of Open. Open seeds the file from the
' embedded Settings resource when it is missing, then chooses between the file and the resource
' copy by comparing their Version values. Open and the parameterless Save use the path Instance
' sets, so Instance must run first. GetCurrentEnvironment then picks the active Environment by
' name.
Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection

<Xml.Serialization.XmlRoot("Settings")> Partial Public Class Settings
    ''' <summary>
    ''' The serializer calls this constructor before applying the file, so any root attribute
    ''' missing from the XML keeps the value set here; these repeat the field initializers, and
    ''' Environments starts as an empty list rather than Nothing.
    ''' </summary>
    Public Sub New()
        Me.Version = 1
        Me.CurrentEnvironment = ""
        Me.LocalProcessingPath = "C:\Dortatro\CNC\"
        Me.FileStoragePath = "C:\NASDA\Projects\"
        Me.CESDAPathDebug = "C:\Projects\CES Design Assistant\Da.Net-Main\Da.Net\bin\Debug\Da.Net.exe"
        Me.CESDAPath64 = "C:\Program Files (x86)\CES\Da.Net\Da.Net.exe"
        Me.CESDAPath32 = "C:\Program Files\CES\Da.Net\Da.Net.exe"
        Me.CESDAFileVersion = "15"
        Me.AutoCadPath64 = "C:\Program Files\Autodesk\ACADM 2011\acad.exe"
        Me.AutoCadPath32 = "C:\Program Files\Autodesk\ACADM 2011\acad.exe"
        Me.NetloadRegistryLocation = "Software\Autodesk\AutoCAD\R18.1\ACAD-9005:409\Applications"
        Me.Environments = New List(Of Environment)()
    End Sub
    ''' <summary>
    ''' Compared in Open against the embedded resource's Version to decide whether the stored file
    ''' is replaced.
    ''' </summary>
    <Xml.Serialization.XmlAttribute("Version")> _
    Public Version As Integer = 1

    ''' <summary>
    ''' Empty until the first Instance call fills it; Open and the parameterless Save both read and
    ''' write through this path.
    ''' </summary>
    Private Shared DefaultSettingsFileLocation As String = ""
    ''' <summary>
    ''' Trimming the backslash avoids a doubled separator when joining, so an application folder of
    ''' C:\App\ gives C:\App\Config\Settings.xml.
    ''' </summary>
    Private Shared DefaultSettingsFileLocationOLD As String = My.Application.Info.DirectoryPath.Trim("\"c) + "\Config\Settings.xml"

    ''' <summary>
    ''' Stored as a root attribute; an empty value is replaced with Okarche by Open and by
    ''' GetCurrentEnvironment.
    ''' </summary>
    Private _CurrentEnvironment As String = ""
    <Xml.Serialization.XmlAttribute("CurrentEnvironment"), Description("The last know selected environment.")> _
    Public Property CurrentEnvironment() As String
        Get
            Return Me._CurrentEnvironment
        End Get
        Set(value As String)
            Me._CurrentEnvironment = value
        End Set
    End Property

    Private _LocalProcessingPath As String = "C:\Dortatro\CNC\"
    <Xml.Serialization.XmlAttribute("LocalProcessingPath"), Category("Settings"), Description("A local hard drive path for processing synth dxf files.")> _
    Public Property LocalProcessingPath() As String
        Get
            Return Me._LocalProcessingPath
        End Get
        Set(value As String)
            Me._LocalProcessingPath = value
        End Set
    End Property

    Private _FileStoragePath As String = "C:\NASDA\Projects\"
    <Xml.Serialization.XmlAttribute("FileStoragePath"), Description("The base directory location of where the files will be stored, Ex: C:\NASDA\Projects\")> _
    Public Property FileStoragePath() As String
        Get
            Return Me._FileStoragePath
        End Get
        Set(value As String)
            Me._FileStoragePath = value
        End Set
    End Property

    Private _CESDAPathDebug As String = "C:\Projects\CES Design Assistant\Da.Net-Main\Da.Net\bin\Debug\Da.Net.exe"
    <Xml.Serialization.XmlAttribute("CESDAPathDebug"), Description("Location of CESDA debug bin folder.")> _
    Public Property CESDAPathDebug() As String
        Get
            Return Me._CESDAPathDebug
        End Get
        Set(value As String)
            Me._CESDAPathDebug = value
        End Set
    End Property

    Private _CESDAPath64 As String = "C:\Program Files (x86)\CES\Da.Net\Da.Net.exe"
    <Xml.Serialization.XmlAttribute("CESDAPath64"), Description("Location of CESDA installed on 64 bit systems.")> _
    Public Property CESDAPath64() As String
        Get
            Return Me._CESDAPath64
        End Get
        Set(value As String)
            Me._CESDAPath64 = value
        End Set
    End Property

    Private _CESDAPath32 As String = "C:\Program Files\CES\Da.Net\Da.Net.exe"
    <Xml.Serialization.XmlAttribute("CESDAPath32"), Description("Location of CESDA installed on 32 bit systems.")> _
    Public Property CESDAPath32() As String
        Get
            Return Me._CESDAPath32
        End Get
        Set(value As String)
            Me._CESDAPath32 = value
        End Set
    End Property

    Private _CESDAFileVersion As String = "15"
    <Xml.Serialization.XmlAttribute("CESDAFileVersion"), Description("The highest supported file version for .cesda files.")> _
    Public Property CESDAFileVersion() As String
        Get
            Return Me._CESDAFileVersion
        End Get
        Set(value As String)
            Me._CESDAFileVersion = value
        End Set
    End Property

    Private _AutoCadPath64 As String = "C:\Program Files\Autodesk\ACADM 2011\acad.exe"
    <Xml.Serialization.XmlAttribute("AutoCadPath64"), Description("Location of AutoCad installed on 64 bit systems.")> _
    Public Property AutoCadPath64() As String
        Get
            Return Me._AutoCadPath64
        End Get
        Set(value As String)
            Me._AutoCadPath64 = value
        End Set
    End Property

    Private _AutoCadPath32 As String = "C:\Program Files\Autodesk\ACADM 2011\acad.exe"
    <Xml.Serialization.XmlAttribute("AutoCadPath32"), Description("Location of AutoCad installed on 32 bit systems.")> _
    Public Property AutoCadPath32() As String
        Get
            Return Me._AutoCadPath32
        End Get
        Set(value As String)
            Me._AutoCadPath32 = value
        End Set
    End Property

    Private _NetloadRegistryLocation As String = "Software\Autodesk\AutoCAD\R18.1\ACAD-9005:409\Applications"
    <Xml.Serialization.XmlAttribute("NetloadRegistryLocation"), Description("This is the location of AutoCad Netload Registry Keys.")> _
    Public Property NetloadRegistryLocation() As String
        Get
            Return Me._NetloadRegistryLocation
        End Get
        Set(value As String)
            Me._NetloadRegistryLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Because XmlElement sits on a list, each Environment is written as its own Environments
    ''' element directly under the root with no wrapping element; renaming the tag stops existing
    ''' files from loading their environments.
    ''' </summary>
    Private _Environments As List(Of Environment)
    <Xml.Serialization.XmlElement("Environments"), Description("List of Environment settings.")> _
    Public Property Environments() As List(Of Environment)
        Get
            Return Me._Environments
        End Get
        Set(value As List(Of Environment))
            Me._Environments = value
        End Set
    End Property

    ''' <summary>
    ''' Cached result of Open; it stays Nothing while Open keeps failing, so each Instance call
    ''' retries the load until one succeeds.
    ''' </summary>
    Private Shared mInstance As Settings
    ''' <summary>
    ''' AssemblyName only matters on the first call, because once DefaultSettingsFileLocation is set
    ''' later arguments are ignored; an explicit name picks the settings folder instead of the
    ''' executable's name.
    ''' </summary>
    Public Shared ReadOnly Property Instance(Optional ByVal AssemblyName As String = "") As Settings
        Get
            If (DefaultSettingsFileLocation = "") Then
                If (AssemblyName = "") Then
                    ' GetEntryAssembly is Nothing when managed code is hosted without a managed
                    ' entry point, so the fallback uses the assembly that called this property.
                    If (System.Reflection.Assembly.GetEntryAssembly IsNot Nothing) Then
                        ' Extensions are stripped before dots, so JalleLor.exe becomes
                        ' JalleLor and the file is
                        ' CommonApplicationData\Dortatro\JalleLor\Settings.xml.
                        AssemblyName = System.Reflection.Assembly.GetEntryAssembly.ManifestModule.Name.Replace(".exe", "").Replace(".dll", "").Replace(".", "")
                    Else
                        AssemblyName = System.Reflection.Assembly.GetCallingAssembly.ManifestModule.Name.Replace(".exe", "").Replace(".dll", "").Replace(".", "")
                    End If
                End If
                DefaultSettingsFileLocation = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData), "Dortatro", AssemblyName, "Settings.xml")

            End If
            If mInstance Is Nothing Then
                mInstance = Settings.Open()
            End If
            Return mInstance
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing instead of throwing when the file cannot be created, read or recognised, or
    ''' when a later step such as loading the resource copy or saving fails, since every step sits
    ''' inside one Try.
    ''' </summary>
    Public Shared Function Open() As Settings
        Dim reader As Xml.XmlTextReader = Nothing
        Dim XMLSerializer As Xml.Serialization.XmlSerializer
        XMLSerializer = New Xml.Serialization.XmlSerializer(GetType(Settings))
        Dim ResourceSettings As Settings
        Try
            ' A missing file is seeded with the embedded resource text, creating its folder first,
            ' so the reader below has a file to open.
            If Not My.Computer.FileSystem.FileExists(DefaultSettingsFileLocation) Then
                If Not My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.GetParentPath(DefaultSettingsFileLocation)) Then
                    My.Computer.FileSystem.CreateDirectory(My.Computer.FileSystem.GetParentPath(DefaultSettingsFileLocation))
                End If
                My.Computer.FileSystem.WriteAllText(DefaultSettingsFileLocation, My.Resources.Settings, False)
            End If
            reader = New Xml.XmlTextReader(DefaultSettingsFileLocation)
            ' With no resolver, the reader does not fetch external DTDs or entities referenced by
            ' the file.
            reader.XmlResolver = Nothing

            ' CanDeserialize only checks that the root element matches Settings; a different root
            ' yields Nothing instead of an exception.
            If XMLSerializer.CanDeserialize(reader) Then
                Dim defaultsettings As Settings = CType(XMLSerializer.Deserialize(reader), Settings)
                ' An empty CurrentEnvironment from the file falls back to Okarche here, and this
                ' value carries into a newer resource copy below.
                If defaultsettings.CurrentEnvironment = "" Then defaultsettings.CurrentEnvironment = "Okarche"
                ResourceSettings = Settings.GetResourceSettings()
                ' Closed before Save so the file is no longer held open when it is overwritten at
                ' the same path.
                reader.Close()
                ' Example: a file with Version 1 and a resource with Version 2 makes the resource
                ' copy win, keeping only the file's CurrentEnvironment and overwriting the file,
                ' so its other values are lost; an equal or higher file version is used as read.
                If defaultsettings.Version < ResourceSettings.Version Then
                    ResourceSettings.CurrentEnvironment = defaultsettings.CurrentEnvironment
                    ResourceSettings.Save()
                Else
                    ResourceSettings = defaultsettings
                End If
                Return ResourceSettings
            Else
                reader.Close()
                Return Nothing
            End If
        Catch e As Exception
            If reader IsNot Nothing Then reader.Close()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Moves a settings file from another location: if the default file already exists it is used
    ''' and Path is left alone; otherwise Path's CurrentEnvironment is copied onto fresh resource
    ''' settings, saved to the default location, and Path is deleted. Unreadable input or any
    ''' failure falls back to Open, which seeds the default file from the resource.
    ''' </summary>
    <Obsolete("Use .Instance instead of .Open(Path as String)")> _
    Public Shared Function Open(ByVal Path As String) As Settings
        If My.Computer.FileSystem.FileExists(DefaultSettingsFileLocation) Then
            Return Settings.Open()
        End If
        Dim reader As Xml.XmlTextReader = Nothing
        Dim XMLSerializer As Xml.Serialization.XmlSerializer
        XMLSerializer = New Xml.Serialization.XmlSerializer(GetType(Settings))
        reader = New Xml.XmlTextReader(Path)
        reader.XmlResolver = Nothing
        Try
            If XMLSerializer.CanDeserialize(reader) Then
                Dim defaultsettings As Settings = DirectCast(XMLSerializer.Deserialize(reader), Settings)
                reader.Close()
                Dim resoursesettings As Settings = Settings.GetResourceSettings()
                resoursesettings.CurrentEnvironment = defaultsettings.CurrentEnvironment
                resoursesettings.Save()
                ' Deletion comes after a successful save, so a failed save leaves the old file in
                ' place for the next attempt.
                My.Computer.FileSystem.DeleteFile(Path)
                Return resoursesettings
            Else
                Return Settings.Open()
            End If
        Catch e As Exception
            reader.Close()
            Return Settings.Open()
        End Try
    End Function

    ''' <summary>
    ''' Parses the embedded Settings resource string through a UTF-8 memory stream and returns a new
    ''' object on each call, or Nothing if it cannot be read; callers can change and save it without
    ''' touching the cached instance.
    ''' </summary>
    Private Shared Function GetResourceSettings() As Settings
        Dim reader As Xml.XmlTextReader = Nothing
        Dim XMLSerializer As Xml.Serialization.XmlSerializer
        XMLSerializer = New Xml.Serialization.XmlSerializer(GetType(Settings))
        Try
            Dim xmlStream As New MemoryStream(System.Text.Encoding.UTF8.GetBytes(My.Resources.Settings))
            reader = New Xml.XmlTextReader(xmlStream)
            reader.XmlResolver = Nothing
            If XMLSerializer.CanDeserialize(reader) Then
                Dim defaultsettings As Settings = DirectCast(XMLSerializer.Deserialize(reader), Settings)
                reader.Close()
                Return defaultsettings
            Else
                reader.Close()
                Return Nothing
            End If
        Catch e As Exception
            reader.Close()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Replaces the file at Path with unindented XML; a Nothing encoding makes the writer use
    ''' UTF-8.
    ''' </summary>
    Public Sub Save(ByVal Path As String)
        Dim writer As New Xml.XmlTextWriter(Path, Nothing)
        Dim XmlSerializer As New Xml.Serialization.XmlSerializer(GetType(Settings))
        XmlSerializer.Serialize(writer, Me)
        writer.Close()
    End Sub

    ''' <summary>
    ''' Overwrites the default settings file with indented XML; Open's version upgrade and
    ''' Open(Path)'s move both write through here.
    ''' </summary>
    Public Sub Save()
        Dim writer As New Xml.XmlTextWriter(DefaultSettingsFileLocation, Nothing)
        writer.Formatting = Xml.Formatting.Indented
        Dim XmlSerializer As New Xml.Serialization.XmlSerializer(GetType(Settings))
        XmlSerializer.Serialize(writer, Me)
        writer.Close()
    End Sub


    ''' <summary>
    ''' An empty CurrentEnvironment becomes Okarche on this object without being saved, then the
    ''' first Environment whose Name equals it is returned; later duplicates are never reached, and
    ''' no match returns Nothing.
    ''' </summary>
    Public Function GetCurrentEnvironment() As Settings.Environment
        If Me.CurrentEnvironment = "" Then Me.CurrentEnvironment = "Okarche"
        For Each Env As Settings.Environment In Environments
            If Env.Name = CurrentEnvironment Then Return Env
        Next
        Return Nothing
    End Function

End Class
