' Opens the INI file named by the ProSelect key of a company INI and exposes paths from its
' General section as read-only properties. The company INI defaults to Company.ini joined to
' AppPath. The ProSelect value is joined to WinDir before INIFile's constructor checks that the
' file exists. Most properties read one General key, a few under a different key name, and the
' last four open their own INI file, joined to WinDir, on every call.
Imports JalleLor.Dortatro.Utility
Imports JalleLor.Dortatro.IO
Namespace IO
Public Class PathingINI
    Inherits INIFile
    Public Sub New(Optional ByVal CompanyINI As String = "")
        ' If ProSelect is missing, Key returns "N/A". The path tried is then WinDir followed by
        ' N/A, and construction fails unless such a file exists.
        MyBase.New(WinDir & New INIFile(IIf(CompanyINI.Length = 0, AppPath & "Company.ini", CompanyINI)).Key("General", "ProSelect", "N/A"))
    End Sub

    Public ReadOnly Property WorkPath() As String
        Get
            ' Like the other getters, this returns "N/A" when the key is missing.
            Return Me.Key("General", "WorkPath")
        End Get
    End Property
    Public ReadOnly Property JobRootPath() As String
        Get
            Return Me.Key("General", "JobRootPath")
        End Get
    End Property
    Public ReadOnly Property DxfFilesPath() As String
        Get
            Return Me.Key("General", "DxfFilesPath")
        End Get
    End Property
    Public ReadOnly Property MasterDxfPath() As String
        Get
            Return Me.Key("General", "DxfPath")
        End Get
    End Property
    Public ReadOnly Property ExeFilesPath() As String
        Get
            Return Me.Key("General", "ExeFilesPath")
        End Get
    End Property

    Public ReadOnly Property ShopBlocksPath() As String
        Get
            Return Me.Key("General", "ShopBlocksPath")
        End Get
    End Property

    Public ReadOnly Property ExternalBlocksPath() As String
        Get
            Return Me.Key("General", "ExternalBlocksPath")
        End Get
    End Property

    Public ReadOnly Property DwgSavePath() As String
        Get
            Return Me.Key("General", "DwgSavePath")
        End Get
    End Property

    Public ReadOnly Property CesReportPath() As String
        Get
            Return Me.Key("General", "CesReportPath")
        End Get
    End Property

    Public ReadOnly Property TsrSavePath() As String
        Get
            ' Reads MdbFilesPath, not a key matching the property name.
            Return Me.Key("General", "MdbFilesPath")
        End Get
    End Property

    Public ReadOnly Property CutListExeFilePath() As String
        Get
            Return Me.Key("General", "CutListExeFilePath")
        End Get
    End Property

    Public ReadOnly Property ManualPanelExeFilePath(Optional ByVal Path As String = "ShopRlse.ini") As String
        Get
            ' A new INIFile is built on each call, so a missing file throws from this getter.
            Dim x As New INIFile(WinDir & Path)
            Return x.Key("ITF_ManualPanels", "ManualPanelExeFilePath")
        End Get
    End Property

    Public ReadOnly Property DrawFansPath(Optional ByVal Path As String = "Brarotia_dfan.ini") As String
        Get
            Dim x As New INIFile(WinDir & Path)

            Return x.Key("General", "ExePath")
        End Get
    End Property
    Public ReadOnly Property PricingProgramPath(Optional ByVal Path As String = "Brarotia_Price.ini") As String
        Get
            Dim x As New INIFile(WinDir & Path)

            Return x.Key("General", "ExePath")
        End Get
    End Property
    Public ReadOnly Property FansDataPath(Optional ByVal Path As String = "CES_Fans.ini") As String
        Get
            Dim x As New INIFile(WinDir & Path)

            Return x.Key("General", "PgmDatPath")
        End Get
    End Property

End Class
End Namespace
