Friend Module OutErrors

    ''' <summary>All messages of a coil class's OutErrors list, one a line.</summary>
    Friend Function OutErrorsText(ByVal Coil As Object) As String
        Dim s As String = ""
        For i As Integer = 1 To Coil.OutErrors_Count
            s &= Coil.OutErrors(i) & vbLf
        Next
        Return s
    End Function

End Module
