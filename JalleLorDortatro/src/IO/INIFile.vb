' Reads and writes one existing INI file through the Windows profile functions, at a path fixed
' when the object is built. Key reads one value into a buffer that doubles until the value fits.
' KeyAsDouble parses numbers on top of Key. Section reads or replaces a whole section as
' null-separated entries, and SectionNames lists the sections. A thread abort hands back a
' fallback value; any other failure is rethrown as a plain exception that keeps only the original
' message.
Option Strict On


Namespace IO
Public Class INIFile
    Private mPath As String

    Public Sub New(ByVal Path As String)
        If My.Computer.FileSystem.FileExists(Path) Then
            mPath = Path
        Else
            Throw New Exception("INIFile Error: " & ControlChars.Lf & Path & " does not exist.")
        End If
    End Sub

#Region " Auto Translated Functions "

    ' The profile functions come from the Kernel32Profile stand-in (stubs/Kernel32Profile).

#End Region 'String manipulation functions


    ''' <summary>
    ''' Val reads only the leading number and gives 0 when there is none. For example, "12.5mm"
    ''' gives 12.5 and "abc" gives 0. Val always reads a point as the decimal separator, so the
    ''' values are written with the invariant culture.
    ''' </summary>
    Default Public Property [KeyAsDouble](ByVal Section As String, ByVal Name As String, Optional ByVal [Default] As Double = 0.0) As Double
        Get
            ' The default goes to Key as invariant text so that Val reads it back unchanged: a
            ' default of 2.5 is passed as "2.5", and 2.5 comes back when the key is missing.
            Return CDbl(Val(Me.Key(Section, Name, [Default].ToString(System.Globalization.CultureInfo.InvariantCulture))))
        End Get
        Set(ByVal Value As Double)
            Me.Key(Section, Name) = Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End Set
    End Property

    Public Property [Key](ByVal Section As String, ByVal Name As String, Optional ByVal [Default] As String = "N/A") As String
        Get
            Try
                Dim y As Integer
                Dim I As Integer = 128
                Dim sKeyResults As String
                Do
                    I *= 2
                    sKeyResults = Space(I)
                    y = GetPrivateProfileString(Section, Name, [Default], sKeyResults, sKeyResults.Length, mPath)
                Loop Until y < I - 1
                ' A leading null means nothing was copied, so the space padding is not returned as
                ' the value. Otherwise only the y copied characters are kept.
                If Not Left(sKeyResults, 1) = Chr(0) Then
                    sKeyResults = sKeyResults.Substring(0, y)
                Else
                    sKeyResults = ""
                End If
                Return sKeyResults.Trim
            Catch ex As Threading.ThreadAbortException
                Return [Default]
            Catch ex As Exception
                Throw New Exception("INIFile Error: " & ControlChars.Lf & ex.Message)
            End Try
        End Get
        Set(ByVal Value As String)
            ' Nothing is passed straight through, which under the profile API deletes the key.
            If Value Is Nothing Then WritePrivateProfileStringA(Section, Name, Value, mPath) : Exit Property
            ' Line breaks are removed because a value must stay on one line, so "a\r\nb" is stored
            ' as "ab".
            Dim tVal As String = Value.Replace(ControlChars.Lf, "").Replace(ControlChars.Cr, "")
            WritePrivateProfileStringA(Section, Name, tVal, mPath)
        End Set
    End Property

    Public Property [Section](ByVal Name As String) As String
        Get
            Try
                Dim y As Integer
                Dim [Default] As String = "N/A"
                ' The first call gets 8192 characters. The limit is I - 2 because section data
                ' ends in two nulls, and a cut-off result comes back as size minus two.
                Dim I As Integer = 4096
                Dim sSection As String = Space(I * 2)
                Do
                    I *= 2
                    sSection = Space(I)
                    y = GetPrivateProfileSection(Name, sSection, sSection.Length, mPath)
                Loop Until y < I - 2
                ' An empty or missing section gives "N/A", where Key would give an empty string.
                If Not Left(sSection, 1) = Chr(0) Then
                    sSection = sSection.Substring(0, y)
                Else
                    sSection = [Default]
                End If
                Return sSection.Trim
            Catch ex As Threading.ThreadAbortException
                Return Nothing
            Catch ex As Exception
                Throw New Exception("INIFile Error: " & ControlChars.Lf & ex.Message)
            End Try
        End Get
        Set(ByVal Value As String)
            WritePrivateProfileSection(Name, Value, mPath)
        End Set
    End Property

    Public ReadOnly Property [SectionNames]() As String()
        Get
            Dim y As Integer
            Dim I As Integer = 1024
            Dim sSectionNames As String = Space(I * 2)
            Try
                Do
                    I *= 2
                    sSectionNames = Space(I)
                    ' The names come back separated by null characters. The split below drops the
                    ' empty entry left by the last terminator.
                    y = GetPrivateProfileSectionNames(sSectionNames, I, mPath)
                Loop Until y < I - 2
            Catch ex As Threading.ThreadAbortException
                Return Nothing
            Catch ex As Exception
                Throw New Exception("INIFile Error: " & ControlChars.Lf & ex.Message)
            End Try
            sSectionNames = sSectionNames.Substring(0, y)
            Dim sSections() As String = sSectionNames.Split(New String() {Chr(0)}, StringSplitOptions.RemoveEmptyEntries)
            Return sSections
        End Get
    End Property

End Class
End Namespace
