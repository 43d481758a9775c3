' Gives typed read and write access to the settings of a unit INI file, mostly in the Unit_Info
' section and, for the two drawing values, the JobManager section. Every property goes through the
' UnitINI passed to the constructor. Getters call its Key property with a fallback value, or its
' default indexer for wall thickness, cabinet size, base height and weight. Every setter assigns
' through Key with "N/A" as the third argument. Yes/no options are stored as "Y" or "N" and screw
' type as 1 or 0. RoofCurbSize, Style, PaintType and WallThickness derive their result, and the
' PaintType setter also updates Painted.
Namespace IO.PrivateClasses
    Public Class UnitINIInformation
        ''' <summary>
        ''' The file object shared with the owning UnitINI. No property here caches a value; each
        ''' get and set calls through this object.
        ''' </summary>
        Private mINI As UnitINI
        ''' <summary>
        ''' Friend, so only code in this assembly can create one. UnitINI builds it with itself as
        ''' the argument.
        ''' </summary>
        Friend Sub New(ByVal INI As UnitINI)
            mINI = INI
        End Sub

#Region "Unit Properties"

        ''' <summary>
        ''' The implicit conversion rounds a stored fraction to the nearest integer, with ties going
        ''' to the even one, so "2.5" reads as 2 and "3.5" as 4. Text that isn't numeric makes the
        ''' getter throw.
        ''' </summary>
        Public Property CFM() As Integer
            Get
                ' The default "0" is numeric, so if the lookup falls back to it, the
                ' conversion to Integer gives 0.
                Return mINI.Key("Unit_Info", "SupplyCFM", "0")
            End Get
            Set(ByVal Value As Integer)
                mINI.Key("Unit_Info", "SupplyCFM", "N/A") = Value
            End Set
        End Property

        ''' <summary>
        ''' Read and written under the same rules as CFM, with UnitFV as the key.
        ''' </summary>
        Public Property FV() As Integer
            Get
                Return mINI.Key("Unit_Info", "UnitFV", "0")
            End Get
            Set(ByVal Value As Integer)
                mINI.Key("Unit_Info", "UnitFV", "N/A") = Value
            End Set
        End Property

        Public Property VFD() As String
            Get
                Return mINI.Key("Unit_Info", "VFD", "NONE")
            End Get

            Set(ByVal value As String)
                mINI.Key("Unit_Info", "VFD", "N/A") = value
            End Set
        End Property

        Public Property Vestibule() As String
            Get
                Return mINI.Key("Unit_Info", "Vestibule", "NONE")
            End Get

            Set(ByVal value As String)
                mINI.Key("Unit_Info", "Vestibule", "N/A") = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as text even though it holds a width: the stored string comes back unconverted, and
        ''' the fallback is the text "0" rather than a number.
        ''' </summary>
        Public Property VestibuleWidth() As String
            Get
                Return mINI.Key("Unit_Info", "VestibuleWidth", "0")
            End Get

            Set(ByVal value As String)
                mINI.Key("Unit_Info", "VestibuleWidth", "N/A") = value
            End Set
        End Property

        ''' <summary>
        ''' Supplies a default size of "12" when a roof curb is chosen but no usable size is stored.
        ''' </summary>
        Public Property RoofCurbSize() As String
            Get
                ' Val reads only leading digits, so a missing size (fallback "NONE"), "0", or text
                ' that doesn't start with a number all give 0. Example: RoofCurb "Y" with no
                ' RoofCurbSize returns "12". RoofCurb "Y" with "14in" returns "14in" unchanged,
                ' since Val gives 14. A missing RoofCurb returns the stored size or "NONE".
                If mINI.Key("Unit_Info", "RoofCurb", "NONE").ToUpper <> "NONE" AndAlso Val(mINI.Key("Unit_Info", "RoofCurbSize", "NONE")) = 0 Then
                    Return "12"
                Else
                    Return mINI.Key("Unit_Info", "RoofCurbSize", "NONE")
                End If
            End Get

            Set(ByVal value As String)
                mINI.Key("Unit_Info", "RoofCurbSize", "N/A") = value
            End Set
        End Property

        Public Property RoofCurbPipeChase() As String
            Get
                Return mINI.Key("Unit_Info", "RoofCurbChase", "NONE")
            End Get

            Set(ByVal value As String)
                mINI.Key("Unit_Info", "RoofCurbChase", "N/A") = value
            End Set
        End Property

        Public Property RoofCurbMaterial() As String
            Get
                Return mINI.Key("Unit_Info", "RoofCurbMaterial", "14 ga Galv.")
            End Get

            Set(ByVal value As String)
                mINI.Key("Unit_Info", "RoofCurbMaterial", "N/A") = value
            End Set
        End Property

        ''' <summary>
        ''' Only "Y", in any case, reads as True; "N", a missing key or any other text reads as
        ''' False. The four properties below follow the same pattern.
        ''' </summary>
        Public Property IsRoofCurbInsulation() As Boolean
            Get
                If mINI.Key("Unit_Info", "RoofCurbInsulation", "N").ToUpper = "Y" Then
                    Return True
                Else
                    Return False
                End If
            End Get
            Set(ByVal value As Boolean)
                ' Always writes the uppercase letter, so a stored "y" reads as True but becomes
                ' "Y" after the next set.
                If value = True Then
                    mINI.Key("Unit_Info", "RoofCurbInsulation", "N/A") = "Y"
                Else
                    mINI.Key("Unit_Info", "RoofCurbInsulation", "N/A") = "N"
                End If
            End Set
        End Property

        Public Property IsCeilingHung() As Boolean
            Get
                If mINI.Key("Unit_Info", "CeilingHung", "N").ToUpper = "Y" Then
                    Return True
                Else
                    Return False
                End If
            End Get
            Set(ByVal value As Boolean)
                If value = True Then
                    mINI.Key("Unit_Info", "CeilingHung", "N/A") = "Y"
                Else
                    mINI.Key("Unit_Info", "CeilingHung", "N/A") = "N"
                End If
            End Set
        End Property

        Public Property IsEconomizer() As Boolean
            Get
                If mINI.Key("Unit_Info", "Economizer", "N").ToUpper = "Y" Then
                    Return True
                Else
                    Return False
                End If
            End Get
            Set(ByVal value As Boolean)
                If value = True Then
                    mINI.Key("Unit_Info", "Economizer", "N/A") = "Y"
                Else
                    mINI.Key("Unit_Info", "Economizer", "N/A") = "N"
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored under its own key, separate from Economizer, so setting one never changes the
        ''' other.
        ''' </summary>
        Public Property IsEconomizerWRetFan() As Boolean
            Get
                If mINI.Key("Unit_Info", "EconomizerWRetFan", "N").ToUpper = "Y" Then
                    Return True
                Else
                    Return False
                End If
            End Get
            Set(ByVal value As Boolean)
                If value = True Then
                    mINI.Key("Unit_Info", "EconomizerWRetFan", "N/A") = "Y"
                Else
                    mINI.Key("Unit_Info", "EconomizerWRetFan", "N/A") = "N"
                End If
            End Set
        End Property

        Public Property IsMultizone() As Boolean
            Get
                If mINI.Key("Unit_Info", "Multizone", "N").ToUpper = "Y" Then
                    Return True
                Else
                    Return False
                End If
            End Get
            Set(ByVal value As Boolean)
                If value = True Then
                    mINI.Key("Unit_Info", "Multizone", "N/A") = "Y"
                Else
                    mINI.Key("Unit_Info", "Multizone", "N/A") = "N"
                End If
            End Set
        End Property

        ''' <summary>
        ''' ScrewType is treated as a number: any stored value above 0 reads as True, so 2 is also
        ''' True, while 0 or a negative value is False.
        ''' </summary>
        Public Property IsCoatedScrews() As Boolean
            Get
                ' Comparing with the Integer 0 converts the stored text to a number, so a
                ' non-numeric ScrewType makes the getter throw. A missing key falls back to "0".
                If mINI.Key("Unit_Info", "ScrewType", "0") > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Get
            Set(ByVal value As Boolean)
                If value = True Then
                    ' Writing back collapses any earlier ScrewType value to 1 or 0.
                    mINI.Key("Unit_Info", "ScrewType", "N/A") = 1
                Else
                    mINI.Key("Unit_Info", "ScrewType", "N/A") = 0
                End If
            End Set
        End Property

        Public Property ElectComplexity() As String
            Get
                ' The fallback is a single space character, so an absent key yields " ".
                ' UnitComplexity, PaintDescription and SpecialBase below use the same fallback.
                Return mINI.Key("Unit_Info", "ElectComplexity", " ")
            End Get
            Set(ByVal value As String)
                mINI.Key("Unit_Info", "ElectComplexity", "N/A") = value
            End Set
        End Property

        Public Property UnitComplexity() As String
            Get
                Return mINI.Key("Unit_Info", "UnitComplexity", " ")
            End Get
            Set(ByVal value As String)
                mINI.Key("Unit_Info", "UnitComplexity", "N/A") = value
            End Set
        End Property

        Public Property Type() As String
            Get
                ' A missing UnitType reads as "INDOOR", and that also decides the fallback used by
                ' Style.
                Return mINI.Key("Unit_Info", "UnitType", "INDOOR")
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "UnitType", "N/A") = Value
            End Set
        End Property

        Public Property Style() As String
            Get
                ' Only the fallback depends on Type; a stored UnitStyle is returned whatever the
                ' type. Example: UnitType "Outdoor" with no UnitStyle gives "Blow
                ' Thru(Horizontal)", since "OUTDOOR" is not "INDOOR". A missing UnitType gives
                ' "Draw Thru(Horizontal)".
                If Type.ToUpper = "INDOOR" Then
                    Return mINI.Key("Unit_Info", "UnitStyle", "Draw Thru(Horizontal)")
                Else
                    Return mINI.Key("Unit_Info", "UnitStyle", "Blow Thru(Horizontal)")
                End If
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "UnitStyle", "N/A") = Value
            End Set
        End Property

        ''' <summary>
        ''' Converted to Double, so a stored "12.5" keeps its fraction, unlike the Integer
        ''' properties.
        ''' </summary>
        Public Property Elevation() As Double
            Get
                ' As with CFM, falling back to "0" converts to 0.
                Return mINI.Key("Unit_Info", "Elevation", "0")
            End Get
            Set(ByVal Value As Double)
                mINI.Key("Unit_Info", "Elevation", "N/A") = Value
            End Set
        End Property

        Public Property Painted() As String
            Get
                Return mINI.Key("Unit_Info", "Painted", "N/A")
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "Painted", "N/A") = Value
            End Set
        End Property

        Public Property PaintType() As String
            Get
                'Due to the fact that the original app would always lowercase entries once 
                'reloaded from the ini, this was added to make the string consistent until 
                'the new apps are out.
                If mINI.Key("Unit_Info", "PaintType", "None") = "N/A" Then
                    ' Example: a stored "N/A" and a missing key both give "None". Any other stored
                    ' text, such as "Enamel", is returned unchanged.
                    Return "None"
                Else
                    Return mINI.Key("Unit_Info", "PaintType", "None")
                End If
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "PaintType", "N/A") = Value
                ' Keeps Painted in step with PaintType. Any value other than "none" in any case
                ' writes Painted "Y", while "None" or "NONE" writes "N". Value must not be
                ' Nothing, since ToUpper is called on it. Setting Painted directly does not touch
                ' PaintType, so the two can disagree.
                If Value.ToUpper <> "NONE" Then
                    mINI.Key("Unit_Info", "Painted", "N/A") = "Y"
                Else
                    mINI.Key("Unit_Info", "Painted", "N/A") = "N"
                End If
            End Set
        End Property

        Public Property PaintDescription() As String
            Get
                Return mINI.Key("Unit_Info", "PaintDescription", " ")
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "PaintDescription", "N/A") = Value
            End Set
        End Property

        Public Property SpecialBase() As String
            Get
                Return mINI.Key("Unit_Info", "SpecialBase", " ")
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "SpecialBase", "N/A") = Value
            End Set
        End Property

        Public Property SerialNumber() As String
            Get
                Return mINI.Key("Unit_Info", "SerialNumber", "N/A")
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "SerialNumber", "N/A") = Value
            End Set
        End Property

        Public Property Product() As String
            Get
                ' This fallback matters to WallThickness, which treats a missing Product as "ITF".
                Return mINI.Key("Unit_Info", "Product", "ITF")
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "Product", "N/A") = Value
            End Set
        End Property

        Public Property Construction() As String
            Get
                Return mINI.Key("Unit_Info", "Construction", "1x2")
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "Construction", "N/A") = Value
            End Set
        End Property

        Public Property EndWall() As String
            Get
                Return mINI.Key("Unit_Info", "EndWall", "BOTH")
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "EndWall", "N/A") = Value
            End Set
        End Property

        Public Property Model() As String
            Get
                Return mINI.Key("Unit_Info", "Model", "N/A")
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "Model", "N/A") = Value
            End Set
        End Property

        Public Property TitleBlock() As String
            Get
                Return mINI.Key("Unit_Info", "TitleBlockType", "N/A")
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "TitleBlockType", "N/A") = Value
            End Set
        End Property

        Public Property ShopTitleBlock() As String
            Get
                Return mINI.Key("Unit_Info", "ShopTitleBlockType", "N/A")
            End Get
            Set(ByVal Value As String)
                mINI.Key("Unit_Info", "ShopTitleBlockType", "N/A") = Value
            End Set
        End Property

        Public Property WallThickness() As Double
            Get
                ' Only the fallback depends on Product: "ITF" gives 3.0 and any other product 2.0,
                ' while a stored WallThickness is returned as is. Example: with no Product and no
                ' WallThickness the result is 3.0, because Product falls back to "ITF".
                If Product = "ITF" Then
                    ' Reads through UnitINI's default indexer with a Double fallback rather than
                    ' through Key with a text fallback. The cabinet dimensions, BaseHeight and
                    ' UnitWeight getters below use the same form.
                    Return mINI("Unit_Info", "WallThickness", 3.0)
                Else
                    Return mINI("Unit_Info", "WallThickness", 2.0)
                End If
            End Get
            Set(ByVal Value As Double)
                mINI.Key("Unit_Info", "WallThickness", "N/A") = Value
            End Set
        End Property

        Public Property Length() As Double
            Get
                ' With the 0.0 fallback, a missing dimension reads as zero, so callers can't tell
                ' an absent value from a stored 0.
                Return mINI("Unit_Info", "ExternalCabinetLength", 0.0)
            End Get
            Set(ByVal Value As Double)
                mINI.Key("Unit_Info", "ExternalCabinetLength", "N/A") = Value
            End Set
        End Property

        Public Property Height() As Double
            Get
                Return mINI("Unit_Info", "ExternalCabinetHeight", 0.0)
            End Get
            Set(ByVal Value As Double)
                mINI.Key("Unit_Info", "ExternalCabinetHeight", "N/A") = Value
            End Set
        End Property

        Public Property Width() As Double
            Get
                Return mINI("Unit_Info", "ExternalCabinetWidth", 0.0)
            End Get
            Set(ByVal Value As Double)
                mINI.Key("Unit_Info", "ExternalCabinetWidth", "N/A") = Value
            End Set
        End Property

        Public Property Base() As Double
            Get
                Return mINI("Unit_Info", "BaseHeight", 0.0)
            End Get
            Set(ByVal Value As Double)
                mINI.Key("Unit_Info", "BaseHeight", "N/A") = Value
            End Set
        End Property

        ''' <summary>
        ''' Shares the UnitWeight key with the read-only UnitWeight property below. This one
        ''' converts to Double with a 0.0 fallback; that one returns the raw text with an "N/A"
        ''' fallback.
        ''' </summary>
        Public Property Weight() As Double
            Get
                Return mINI("Unit_Info", "UnitWeight", 0.0)
            End Get
            Set(ByVal Value As Double)
                mINI.Key("Unit_Info", "UnitWeight", "N/A") = Value
            End Set
        End Property

        ''' <summary>
        ''' Read-only, like DortatroEngineer, JobName, ProgramVersion, RepContact, RepFirm and
        ''' UnitTag. No setter in this class writes their keys.
        ''' </summary>
        Public ReadOnly Property ShopOrder() As String
            Get
                Return mINI.Key("Unit_Info", "ShopOrder", "N/A")
            End Get
        End Property

        Public ReadOnly Property DortatroEngineer() As String
            Get
                Return mINI.Key("Unit_Info", "DortatroEngineer", "N/A")
            End Get
        End Property

        Public Property NoOfPieces() As Integer
            Get
                ' As with CFM, falling back to "0" converts to 0.
                Return mINI.Key("Unit_Info", "NoOfPieces", "0")
            End Get
            Set(ByVal Value As Integer)
                mINI.Key("Unit_Info", "NoOfPieces", "N/A") = Value
            End Set
        End Property

        Public ReadOnly Property JobName() As String
            Get
                Return mINI.Key("Unit_Info", "JobName", "N/A")
            End Get
        End Property

        Public ReadOnly Property ProgramVersion() As String
            Get
                Return mINI.Key("Unit_Info", "ShopReleaseVersion", "N/A")
            End Get
        End Property

        Public ReadOnly Property RepContact() As String
            Get
                Return mINI.Key("Unit_Info", "RepContact", "N/A")
            End Get
        End Property

        Public ReadOnly Property RepFirm() As String
            Get
                Return mINI.Key("Unit_Info", "RepFirm", "N/A")
            End Get
        End Property

        Public ReadOnly Property UnitTag() As String
            Get
                Return mINI.Key("Unit_Info", "UnitTag", "N/A")
            End Get
        End Property

        Public ReadOnly Property UnitWeight() As String
            Get
                ' Returns the stored text without conversion, so a missing weight reads "N/A"
                ' rather than 0.
                Return mINI.Key("Unit_Info", "UnitWeight", "N/A")
            End Get
        End Property

        Public ReadOnly Property DwgRevision() As String
            Get
                ' DwgRevision and DwgType are the only properties here that read from the
                ' JobManager section instead of Unit_Info.
                Return mINI.Key("JobManager", "DwgRev", "N/A")
            End Get
        End Property

        Public ReadOnly Property DwgType() As String
            Get
                Return mINI.Key("JobManager", "DwgType", "N/A")
            End Get
        End Property

        Public Property InternalWallOption() As String
            Get
                Return mINI.Key("Unit_Info", "InternalWallOption", "N/A")
            End Get
            Set(ByVal value As String)
                mINI.Key("Unit_Info", "InternalWallOption", "N/A") = value
            End Set
        End Property

#End Region

    End Class

End Namespace
