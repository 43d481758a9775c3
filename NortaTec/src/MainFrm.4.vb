' Blocks every keystroke typed into the connections combo box, so its text cannot be edited from
' the keyboard.
Option Strict Off
Option Explicit On

Imports CoilEngine
Imports CoilEngine.TPO
Imports CoilEngine.Enums
Imports JalleLor.CompressorConstants
Imports JalleLor.Common

Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form
    '
    Private Sub cbConnections_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbConnections.KeyPress
        Dim KeyCode As Short = CShort(Asc(eventArgs.KeyChar))
        ' Overwriting the code with zero discards the pressed key, so the test below always
        ' succeeds.
        KeyCode = 0
        eventArgs.KeyChar = Chr(KeyCode)
        ' Setting Handled keeps the combo box from inserting the null character.
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

End Class
