Option Strict Off
Option Explicit On

Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the coil on the form: saves it, loads ACD from its record and calls the engine routine
    ''' of the coil type.
    ''' </summary>
    Public Sub RunCoils()
        SaveData(rsTemp, Me)
        rsTemp.Seek("=", SeekValue)
        AssignToStructure(False)
        Select Case strCoilType
            Case "CW", "HW" : CalculateWC()
            Case "DX" : CalculateDX()
            Case "ST" : CalculateSteamCoil()
            Case "BC" : CalculateBC()
            Case "CX" : CalculateCX()
            Case "CA" : AdvExecuteCondenser()
        End Select
    End Sub

    ''' <summary>
    ''' Connection choices for the circuit picked in the grid; the RUN work fills strConnText.
    ''' </summary>
    Public Sub LoadMinimizedConnectionData(ByVal serpentine As Single)
    End Sub

    ''' <summary>
    ''' Copies a database file (import, export and backup of Manage Database).
    ''' </summary>
    Public Function CopyDatabase(ByVal sourceFile As String, ByVal destinationFile As String, ByVal overwrite As Boolean) As Boolean
        Try
            IO.File.Copy(sourceFile, destinationFile, overwrite)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
