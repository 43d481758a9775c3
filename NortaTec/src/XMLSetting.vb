Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Holds user settings as string pairs in a dictionary, which Load fills from Settings.xml under
''' settingPath and Save writes back; the file's root element is UserSetting, so Deserialize can
''' read what Save writes.
''' </summary>
Public Class XMLSetting

    ''' <summary>
    ''' The file name is appended straight to this path, so it must end with a directory separator,
    ''' e.g. "C:\Data\" gives "C:\Data\Settings.xml".
    ''' </summary>
    Private _settingsPath As String  'Private store of path iot maintain access to the setter
    Property settingPath() As String  'Property for public access
        Get
            Return Me._settingsPath
        End Get
        Set(value As String)
            Me._settingsPath = value
        End Set
    End Property

    'In case one wants to just instantiate the setting object without setting a specifi path and just use the default
    Public ReadOnly defaultSettingsDirectory As String = "\CoilSelection\Data\".Replace("\"c, Path.DirectorySeparatorChar)
    Private Const SettingsFileName As String = "Settings.xml"

    Private _item As Dictionary(Of String, String)
    Public Property item As Dictionary(Of String, String)
        Set(value As Dictionary(Of String, String))
            Me._item = value
        End Set
        Get
            Return Me._item
        End Get
    End Property

    'Constrcutors
    Sub New()
        _item = New Dictionary(Of String, String)
    End Sub
    ''' <summary>
    ''' Loading runs right away, so a missing file leads to default settings being written to
    ''' dataPath.
    ''' </summary>
    Sub New(dataPath As String)
        _item = New Dictionary(Of String, String)

        settingPath = dataPath
        Load()
    End Sub

    'Load settings from file _settingsPath
    Function Load(Optional dataPath As String = "") As Boolean
        Try
            ' An empty argument keeps the current settingPath, so Load() with no argument reloads
            ' from the same place.
            If Not String.IsNullOrEmpty(dataPath) Then settingPath = dataPath
            ' Both the folder and the file must exist; otherwise defaults are created and saved,
            ' which also creates the folder.
            If Directory.Exists(settingPath) AndAlso (File.Exists(settingPath & SettingsFileName)) Then
                ' Malformed XML or a root element other than UserSetting throws here, and the
                ' Catch makes Load return False.
                Dim setting As UserSetting = Deserialize(Of UserSetting)(File.ReadAllText(settingPath & SettingsFileName))
                With _item
                    ' Clearing first matters because Add throws on a key that already exists;
                    ' after this, the four keys are present, with missing elements stored as empty
                    ' strings.
                    .Clear()
                    .Add("Installed", CStr(IIf(setting.Installed IsNot Nothing, setting.Installed, "")))
                    .Add("LastVersionRan", CStr(IIf(setting.LastVersionRan IsNot Nothing, setting.LastVersionRan, "")))
                    .Add("PrinterName", CStr(IIf(setting.PrinterName IsNot Nothing, setting.PrinterName, "")))
                    .Add("CustomPRINOVIODataFolder", CStr(IIf(setting.CustomPRINOVIODataFolder IsNot Nothing, setting.CustomPRINOVIODataFolder, "")))
                End With
                If _item.Count < 0 Then
                    Return CreateDefaultSettings()
                Else
                    Return True
                End If
            Else
                Return CreateDefaultSettings()
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    'If file or directory does not exist, create file with default values
    Private Function CreateDefaultSettings() As Boolean
        Try
            ' Overwrites these three entries and keeps any others; CustomPRINOVIODataFolder is not
            ' added here.
            Update("Installed", Date.Now.ToString)
            Update("PrinterName", "")
            Update("LastVersionRan", My.Application.Info.Version.ToString())
            ' The outcome depends on Save, so a write failure makes Load or CreateDefaultSettings
            ' report False.
            Return Save()
        Catch ex As Exception
            Return False
        End Try
    End Function

    'Save _settingsPath from _item
    Function Save() As Boolean
        Try

            ' An empty dictionary writes no file but still counts as success.
            If _item.Count > 0 Then
                Dim settings As New XmlWriterSettings
                settings.Indent = True

                'If Directory does not exist, create it
                If Not Directory.Exists(settingPath) Then Directory.CreateDirectory(settingPath)
                'create new xml file in same directory and write the XML
                Using writer As XmlWriter = XmlWriter.Create(settingPath & SettingsFileName, settings)
                    With writer
                        .WriteStartDocument()
                        .WriteStartElement("UserSetting")
                        ' Each key becomes an element name, so keys must be valid XML names;
                        ' elements with no matching UserSetting field are skipped when Load
                        ' deserializes.
                        For Each n In _item
                            .WriteElementString(n.Key, n.Value)
                        Next
                        .WriteEndElement()
                        .WriteEndDocument()

                    End With
                End Using
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'Add or Update item to _item
    Function Update(key As String, value As String) As Boolean
        ' Adds a new key or replaces the value of an existing one, so calling it twice with the
        ' same key keeps only the last value.
        If _item.ContainsKey(key) Then
            _item.Item(key) = value
        Else
            _item.Add(key, value)
        End If
    End Function

    'Retrieves _item value
    Function Retrieve(key As String) As String
        ' A missing key and an empty value both come back as "".
        If _item.ContainsKey(key) Then
            Return _item.Item(key).ToString
        Else
            Return ""
        End If
    End Function

    'Serialize Class to XML String
    Public Function Serialize(Of T)(ObjectToSerialize As T) As String
        ' The serializer is built from the object's runtime type, not T, so a derived instance is
        ' written with its own members.
        Dim XmlSerial As XmlSerializer = New XmlSerializer(ObjectToSerialize.GetType)
        Using writer As StringWriter = New StringWriter()
            XmlSerial.Serialize(writer, ObjectToSerialize)
            Return writer.ToString()
        End Using
    End Function

    'De-serialize from XML Settings file
    Public Function Deserialize(Of T As Class)(ByVal input As String) As T
        Dim XmlSerial As New XmlSerializer(GetType(T))
        Using reader As StringReader = New StringReader(input)
            Return CType(XmlSerial.Deserialize(reader), T)
        End Using
    End Function
End Class

''' <summary>
''' Field names match the element names Save writes and the keys Load adds.
''' </summary>
Public Class UserSetting
    Public Installed As String
    Public LastVersionRan As String
    Public PrinterName As String
    Public CustomPRINOVIODataFolder As String
End Class
