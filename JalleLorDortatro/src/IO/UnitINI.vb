' Opens a unit INI file, by default at a fixed path, and exposes its unit settings as typed
' properties through one UnitINIInformation that shares this object.
Imports System.IO
Imports JalleLor.Dortatro.IO.PrivateClasses

Namespace IO
    Public Class UnitINI
        Inherits INIFile
        Private mUnit As UnitINIInformation


        Public Sub New(Optional ByVal Path As String = "C:\Dortatro\PS3\Unit.ini")
            MyBase.New(Path)
            mUnit = New UnitINIInformation(Me)
        End Sub

        Public ReadOnly Property Unit() As UnitINIInformation
            Get
                Return mUnit
            End Get
        End Property

    End Class
End Namespace
