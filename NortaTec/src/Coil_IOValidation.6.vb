Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module Coil_IOValidation
	
	'*******************************************************************
	' Name:		NumbersOnly
	' Inputs:
	'	T - textbox that is being checked for numerical values
	'	KeyAscii - a reference to the Keypress value from the OnKeyPress event
	' Outputs: KeyAscii - will return 0 if the ascii value is invalid
	'	meaning not a number
	' Calls:
	' Purpose: this function's primary purpose is to limit the
	'	entries in a textbox to numbers only by changing the
	'	keystroke value to zero
	'-------------------------------------------------------------------
	' Revision History
	'	05/28/97	Designed and Coded
	'	03/19/2005  Added check for minus sign
	'*******************************************************************
	Public Sub NumbersOnly(ByRef T As System.Windows.Forms.TextBox, ByRef KeyAscii As Short)

        Dim Pos As Short

        'Control characters are passed through
        If KeyAscii < 32 Then GoTo Done
        'If the character is a space, return
        If KeyAscii = 32 Then GoTo Done
        'Look for a decimal point already present in the entry
        Pos = CShort(InStr(1, T.Text, "."))
        If Pos > 0 And KeyAscii = Asc(".") And InStr(1, T.SelectedText, ".") = 0 Then
            KeyAscii = 0
            Exit Sub
        End If

        'This is the main check of the valid number values
        If (KeyAscii >= Asc("0") And KeyAscii <= Asc("9")) Then
            'if it is a number do nothing
        ElseIf KeyAscii = Asc(" ") Then
            Exit Sub
        ElseIf KeyAscii = Asc(".") Then
            Exit Sub
        ElseIf KeyAscii = Asc("-") And T.SelectionStart = 0 Then
            ' A minus sign passes only when the caret sits at the very start, so it can lead the
            ' entry but not appear inside a number.
            Exit Sub
        Else
            ' KeyAscii is passed ByRef, so setting it to zero tells the caller to cancel the
            ' keystroke.
            KeyAscii = 0
        End If
' Control keys and spaces jump here with KeyAscii left unchanged.
Done: 
    End Sub
End Module
