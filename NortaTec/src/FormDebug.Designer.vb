<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDebug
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
        Me.DataGridViewUserSettings = New System.Windows.Forms.DataGridView()
        Me.SettingKeyValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SettingValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridViewUserSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewUserSettings
        '
        Me.DataGridViewUserSettings.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DataGridViewUserSettings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewUserSettings.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SettingKeyValue, Me.SettingValue})
        Me.DataGridViewUserSettings.Location = New System.Drawing.Point(12, 12)
        Me.DataGridViewUserSettings.Name = "DataGridViewUserSettings"
        Me.DataGridViewUserSettings.ShowEditingIcon = False
        Me.DataGridViewUserSettings.Size = New System.Drawing.Size(574, 290)
        Me.DataGridViewUserSettings.TabIndex = 0
        '
        'SettingKeyValue
        '
        Me.SettingKeyValue.HeaderText = "Key Name"
        Me.SettingKeyValue.Name = "SettingKeyValue"
        '
        'SettingValue
        '
        Me.SettingValue.HeaderText = "Value"
        Me.SettingValue.Name = "SettingValue"
        '
        'FormDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(598, 314)
        Me.Controls.Add(Me.DataGridViewUserSettings)
        Me.Name = "FormDebug"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        CType(Me.DataGridViewUserSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridViewUserSettings As System.Windows.Forms.DataGridView
    Friend WithEvents SettingKeyValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SettingValue As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
