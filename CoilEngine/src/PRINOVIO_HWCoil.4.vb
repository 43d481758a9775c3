Option Compare Text

Partial Public Class PRINOVIO_HWCoil

    ''' <summary>
    ''' Convert the coil connection size from a string to a numeric.  Only supported sizes are currently configured.
    ''' </summary>
    ''' <param name="prinovioConnSize">Connection size in the format that PRINOVIO uses.  The values are all in inches in string format,with spaces or slashes in place of decimal points.</param>
    ''' <returns>Inch size of coil connection</returns>
    Private Function ConvertConnectionSizeToDouble(prinovioConnSize As String) As Double

        ' Exact text match with no trimming: any unlisted, padded or Nothing value matches no
        ' Case, and the function returns the Double default of 0.
        Select Case prinovioConnSize
            Case "1/2"
                Return 0.5
            ' Apart from "1/2", each listed size is 1/8 inch above its result, e.g. "1 3/8" gives
            ' 1.25.
            Case "7/8"
                Return 0.75
            Case "1 1/8"
                Return 1
            Case "1 3/8"
                Return 1.25
            Case "1 5/8"
                Return 1.5
            Case "2 1/8"
                Return 2
            Case "2 5/8"
                Return 2.5
            Case "3 1/8"
                Return 3
            Case "4 1/8"
                Return 4

        End Select
    End Function

End Class
