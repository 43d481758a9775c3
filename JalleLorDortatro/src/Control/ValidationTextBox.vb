' A TextBox that, when NumericalOnly is on, checks the text after each change and drops the last
' character if it breaks the number being typed. An emptied box is reset to 0.
Imports System.ComponentModel
Namespace Control
Public Class ValidationTextBox
    Inherits System.Windows.Forms.TextBox

#Region " NumericOnly Property "
    Private _NumericalOnly As Boolean

    <Category("Validation"), Description("Text accepts numerical input only.")> _
    Public Property NumericalOnly() As Boolean
        Get
            Return _NumericalOnly
        End Get
        Set(ByVal Value As Boolean)
            _NumericalOnly = Value
        End Set
    End Property

#End Region
    Public Sub New()
        NumericalOnly = False
    End Sub

    ''' <summary>
    ''' The base handler runs first, so TextChanged subscribers see every edit. Writing Text below
    ''' raises this method again, so the shortened text or the reset 0 is checked once more.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)

        MyBase.OnTextChanged(e)

        If NumericalOnly Then
            Dim invalid As Boolean = False
            'If there is no text, default to zero
            If Text = "" Then
                ' The 0 becomes "0". Selecting that character lets the next keystroke replace it
                ' instead of appending to it.
                Text = 0
                Me.Select(0, 1)
                Return
            End If

            ' Only the final character is tested, except that a trailing point or a leading minus
            ' makes the whole text go through IsNumeric. For example "12a" becomes "12", and a
            ' lone "-" is kept.
            Dim lastChar As Char = Text.Chars(Text.Length - 1)
            If lastChar = "." Then
                If Not IsNumeric(Text) Then 'Only allowed if this makes a valid number
                    invalid = True
                End If
            ElseIf Text.StartsWith("-") Then
                If Text.Length > 1 AndAlso Not IsNumeric(Text) Then
                    invalid = True
                End If
            ElseIf Not IsNumeric(lastChar) Then
                invalid = True
            End If

            If invalid Then
                Text = Text.Substring(0, Text.Length - 1)
                Me.Select(Text.Length, 0)
            End If
        End If
    End Sub

End Class
End Namespace
