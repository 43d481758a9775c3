' Builds a text specification of master drawings and their variable values, writes it to a file,
' runs an external Synthesis.exe on that file, and can append extra text to the output DXF
' afterwards. Synth holds MasterSection entries, and each of those holds VariableSection entries.
' ToString on each level produces text blocks, which ac writes out in insertion order. Each
' MasterSection receives the Synth's output DXF path when it is created.
Namespace IO
Public Class Synth

    Public Class MasterSection

        Dim mOutputDxf As String
        Dim mMasterDxf As String
        Dim mX, mY, mScale, mRotation As Double
        Dim mVariableSections As New Collection

        Friend Sub New(ByVal OutputDxf As String, ByVal MasterDxf As String, ByVal X As Double, ByVal Y As Double, ByVal Scale As Double, ByVal Rotation As Double)

            mOutputDxf = OutputDxf
            mMasterDxf = MasterDxf
            mX = X
            mY = Y
            mScale = Scale
            mRotation = Rotation

        End Sub

        Public Sub AddVariableSection(ByVal Lable As String, ByVal Value As Double, Optional ByVal Text As String = "")

            mVariableSections.Add(New VariableSection(Lable, Value, Text))

        End Sub

        ''' <summary>
        ''' Variable blocks come first between VARSEC and ENDSEC, then MASTSEC with output path,
        ''' master path, X, Y, scale and rotation, one per line. Doubles are formatted by
        ''' concatenation in the current culture.
        ''' </summary>
        Public Overrides Function ToString() As String

            Dim OutString As String

            OutString = "VARSEC" & vbCrLf
            For Each mVariableSection As VariableSection In mVariableSections
                OutString = OutString & mVariableSection.ToString
            Next
            OutString = OutString & "ENDSEC" & vbCrLf
            OutString = OutString & " " & vbCrLf
            OutString = OutString & "MASTSEC" & vbCrLf
            OutString = OutString & mOutputDxf & vbCrLf
            OutString = OutString & mMasterDxf & vbCrLf
            OutString = OutString & mX & vbCrLf
            OutString = OutString & mY & vbCrLf
            OutString = OutString & mScale & vbCrLf
            OutString = OutString & mRotation & vbCrLf
            OutString = OutString & "ENDSEC" & vbCrLf
            OutString = OutString & " " & vbCrLf

            Return OutString

        End Function

        ''' <summary>
        ''' Variables added earlier are dropped, but the section itself stays in its Synth.
        ''' </summary>
        Public Sub Clear()

            mVariableSections = New Collection

        End Sub

        Friend Class VariableSection

            Dim mLable As String
            Dim mValue As Double
            Dim mText As String

            Friend Sub New(ByVal Lable As String, ByVal Value As Double, ByVal Text As String)

                mLable = Lable
                mValue = Value
                mText = Text

            End Sub

            Public Overrides Function ToString() As String

                ' Lable "W", Value 2.5 and Text "" give the lines "[W]", "2.5", " " and " ".
                Return "[" & mLable & "]" & vbCrLf & mValue & vbCrLf & " " & mText & vbCrLf & " " & vbCrLf

            End Function

        End Class

    End Class

    Dim mMasterSections As New Collection
    Dim mSPCFile As String
    Dim mOutputDxf As String
    Public Property ExtendedData As String

    Public Sub New(ByVal SPCFile As String, ByVal OutputDxf As String)

        mSPCFile = SPCFile
        mOutputDxf = OutputDxf

    End Sub

    ''' <summary>
    ''' The section is returned so the caller can add variables to it afterwards.
    ''' </summary>
    Public Function AddMasterSection(ByVal MasterDxf As String, ByVal X As Double, ByVal Y As Double, Optional ByVal Scale As Double = 1, Optional ByVal Rotation As Double = 0) As MasterSection

        Dim mMasterSection As New MasterSection(mOutputDxf, MasterDxf, X, Y, Scale, Rotation)
        mMasterSections.Add(mMasterSection)
        Return mMasterSection

    End Function

    Public Sub Clear()

        mMasterSections = New Collection

    End Sub

    Public ReadOnly Property SPCFile As String

        Get
            Return mSPCFile
        End Get

    End Property

    Public ReadOnly Property DXFFile As String

        Get
            Return mOutputDxf
        End Get

    End Property

    ''' <summary>
    ''' Append False overwrites the spec file. The call blocks until the process exits, so
    ''' ExtendedData is appended only after it has finished; the quotes keep a path with spaces as
    ''' one argument.
    ''' </summary>
    Public Sub ac(Optional ByVal Append As Boolean = False)

        Dim mStreamWriter As New System.IO.StreamWriter(mSPCFile, Append)
        For Each mMasterSection As MasterSection In mMasterSections
            mStreamWriter.Write(mMasterSection.ToString)
        Next
        mStreamWriter.Close()

        Dim mProcess As New Process
        mProcess.StartInfo.FileName = Utility.AppPath & "Synthesis.exe"
        mProcess.StartInfo.Arguments = ControlChars.Quote & mSPCFile & ControlChars.Quote
        mProcess.Start()
        mProcess.WaitForExit()
        mProcess.Dispose()

        ' Whitespace-only ExtendedData is skipped.
        If ExtendedData IsNot Nothing AndAlso ExtendedData.Trim.Length > 0 Then
            mStreamWriter = New System.IO.StreamWriter(mOutputDxf, True)
            mStreamWriter.Write(ExtendedData)
            mStreamWriter.Close()
        End If

    End Sub

End Class
End Namespace
