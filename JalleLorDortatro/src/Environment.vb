' Holds one named set of connection strings, database kinds and data-folder credentials, nested in
' Settings so the XML serializer reads and writes it as an item of Settings.Environments. Each
' read/write property carries an XmlElement name and becomes a child element. The Category and
' Description tags only affect tools that read component metadata, such as a property grid, and do
' not change the XML. Fields with initializers keep their defaults when an element is absent,
' while the plain auto-properties stay Nothing.
Imports System
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Drawing.Imaging

Partial Public Class Settings
    Partial Public Class Environment
        ''' <summary>
        ''' Starts as an empty string, so an environment read without a Name element still has a
        ''' usable value for ToString and for the name match in Settings.GetCurrentEnvironment.
        ''' </summary>
        Private _Name As String = ""
        <Xml.Serialization.XmlElement("Name"), Description("Text name of the Environment. Will populate in the selection options in the application.")> Public Property Name() As String
            Get
                Return Me._Name
            End Get
            Set(value As String)
                Me._Name = value
            End Set
        End Property

        ''' <summary>
        ''' These auto-properties have no initializer and stay Nothing when their elements are
        ''' missing; the serializer writes no element for a Nothing string, so an unset value stays
        ''' Nothing across a save and reload.
        ''' </summary>
        <Xml.Serialization.XmlElement("ConnectionString"), Description("Connection String needed to connect to the Project Manager Database")> _
        Public Property ConnectionString() As String
        <Xml.Serialization.XmlElement("ERPConnectionString"), Description("Connection String needed to connect to the ERP Database")> _
        Public Property ERPConnectionString() As String
        <Xml.Serialization.XmlElement("FabConnectionString"), Description("Connection String needed to connect to the CNCParts Fabrication Database")> _
        Public Property FabConnectionString() As String
        <Xml.Serialization.XmlElement("DADBConnectionString"), Description("Connection String needed to connect to the DA database")> _
        Public Property DADBConnectionString() As String
        <Xml.Serialization.XmlElement("UnitTagsConnectionString"), Description("Connection String needed to connect to the DA database")> _
        Public Property UnitTagsConnectionString() As String

        ''' <summary>
        ''' Defaults to SQL; the serializer stores enums by member name, so the file holds SQL or
        ''' MDB rather than 0 or 1.
        ''' </summary>
        Private _DatabaseType As DatabaseType = Settings.DatabaseType.SQL
        <Xml.Serialization.XmlElement("DatabaseType"), Description("Project Manager Database Type")> _
        Public Property DatabaseType() As DatabaseType
            Get
                Return Me._DatabaseType
            End Get
            Set(value As DatabaseType)
                Me._DatabaseType = value
            End Set
        End Property

        Private _ERPDatabaseType As DatabaseType = Settings.DatabaseType.SQL
        <Xml.Serialization.XmlElement("ERPDatabaseType"), Description("ERP Database Type")> _
        Public Property ERPDatabaseType() As DatabaseType
            Get
                Return Me._ERPDatabaseType
            End Get
            Set(value As DatabaseType)
                Me._ERPDatabaseType = value
            End Set
        End Property

        ''' <summary>
        ''' The folder, domain, user and password defaults below apply whenever the matching element
        ''' is absent, because the serializer only assigns values it finds in the file.
        ''' </summary>
        Private _FinnPowerData As String = "Z:\"
        <Xml.Serialization.XmlElement("FinnPowerData"), Category("FinnPower"), Description("Folder location where data is copied to the FinnPower server.  Default: Z:\")> _
        Public Property FinnPowerData() As String
            Get
                Return Me._FinnPowerData
            End Get
            Set(value As String)
                Me._FinnPowerData = value
            End Set
        End Property

        Private _FinnPowerDomain As String = "fp_fms"
        <Xml.Serialization.XmlElement("FinnPowerDomain"), Category("FinnPower")> _
        Public Property FinnPowerDomain() As String
            Get
                Return Me._FinnPowerDomain
            End Get
            Set(value As String)
                Me._FinnPowerDomain = value
            End Set
        End Property

        Private _FinnPowerUser As String = "fp"
        <Xml.Serialization.XmlElement("FinnPowerUser"), Category("FinnPower")> _
        Public Property FinnPowerUser() As String
            Get
                Return Me._FinnPowerUser
            End Get
            Set(value As String)
                Me._FinnPowerUser = value
            End Set
        End Property

        Private _FinnPowerPassword As String = "CHANGE_ME_PASSWORD"
        <Xml.Serialization.XmlElement("FinnPowerPassword"), Category("FinnPower")> _
        Public Property FinnPowerPassword() As String
            Get
                Return Me._FinnPowerPassword
            End Get
            Set(value As String)
                Me._FinnPowerPassword = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only alias of FabConnectionString; having no setter, it is skipped by the
        ''' serializer and never appears in the XML.
        ''' </summary>
        Public ReadOnly Property PartsConnectionString() As String
            Get
                Return Me.FabConnectionString
            End Get
        End Property

        ''' <summary>
        ''' Returns Name so that anything formatting an environment as text shows its name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Name
        End Function
    End Class
End Class
