<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormError
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBoxErrorMessage = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TextBoxErrorMessage
        '
        Me.TextBoxErrorMessage.Location = New System.Drawing.Point(12, 12)
        Me.TextBoxErrorMessage.Multiline = True
        Me.TextBoxErrorMessage.Name = "TextBoxErrorMessage"
        Me.TextBoxErrorMessage.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBoxErrorMessage.Size = New System.Drawing.Size(492, 296)
        Me.TextBoxErrorMessage.TabIndex = 0
        '
        'FormError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(516, 321)
        Me.Controls.Add(Me.TextBoxErrorMessage)
        Me.Name = "FormError"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SaveData() detailed error message"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxErrorMessage As System.Windows.Forms.TextBox
End Class
