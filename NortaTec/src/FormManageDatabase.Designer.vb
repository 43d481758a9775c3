<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormManageDatabase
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
        Me.TabControlManageDatabase = New System.Windows.Forms.TabControl()
        Me.TabPageCompactDatabase = New System.Windows.Forms.TabPage()
        Me.LabelCompactDatabase = New System.Windows.Forms.Label()
        Me.ButtonCompactDatabase = New System.Windows.Forms.Button()
        Me.TabPageExportDatabase = New System.Windows.Forms.TabPage()
        Me.LabelExportDatabaseExplanation = New System.Windows.Forms.Label()
        Me.ButtonExportDatabase = New System.Windows.Forms.Button()
        Me.TabPageImportDatabase = New System.Windows.Forms.TabPage()
        Me.LabelImportDatabaseExplanation = New System.Windows.Forms.Label()
        Me.ButtonImportDatabase = New System.Windows.Forms.Button()
        Me.TabPageRecreateDatabase = New System.Windows.Forms.TabPage()
        Me.LabelClearDatabaseExplanation = New System.Windows.Forms.Label()
        Me.ButtonClearDatabase = New System.Windows.Forms.Button()
        Me.TabControlManageDatabase.SuspendLayout()
        Me.TabPageCompactDatabase.SuspendLayout()
        Me.TabPageExportDatabase.SuspendLayout()
        Me.TabPageImportDatabase.SuspendLayout()
        Me.TabPageRecreateDatabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControlManageDatabase
        '
        Me.TabControlManageDatabase.Controls.Add(Me.TabPageCompactDatabase)
        Me.TabControlManageDatabase.Controls.Add(Me.TabPageExportDatabase)
        Me.TabControlManageDatabase.Controls.Add(Me.TabPageImportDatabase)
        Me.TabControlManageDatabase.Controls.Add(Me.TabPageRecreateDatabase)
        Me.TabControlManageDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControlManageDatabase.Location = New System.Drawing.Point(12, 12)
        Me.TabControlManageDatabase.Name = "TabControlManageDatabase"
        Me.TabControlManageDatabase.SelectedIndex = 0
        Me.TabControlManageDatabase.Size = New System.Drawing.Size(323, 180)
        Me.TabControlManageDatabase.TabIndex = 0
        '
        'TabPageCompactDatabase
        '
        Me.TabPageCompactDatabase.Controls.Add(Me.LabelCompactDatabase)
        Me.TabPageCompactDatabase.Controls.Add(Me.ButtonCompactDatabase)
        Me.TabPageCompactDatabase.Location = New System.Drawing.Point(4, 24)
        Me.TabPageCompactDatabase.Name = "TabPageCompactDatabase"
        Me.TabPageCompactDatabase.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCompactDatabase.Size = New System.Drawing.Size(315, 152)
        Me.TabPageCompactDatabase.TabIndex = 3
        Me.TabPageCompactDatabase.Text = "Compact"
        Me.TabPageCompactDatabase.UseVisualStyleBackColor = True
        '
        'LabelCompactDatabase
        '
        Me.LabelCompactDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCompactDatabase.Location = New System.Drawing.Point(5, 12)
        Me.LabelCompactDatabase.Name = "LabelCompactDatabase"
        Me.LabelCompactDatabase.Size = New System.Drawing.Size(300, 51)
        Me.LabelCompactDatabase.TabIndex = 5
        Me.LabelCompactDatabase.Text = "Compact the database to fix issues."
        '
        'ButtonCompactDatabase
        '
        Me.ButtonCompactDatabase.Location = New System.Drawing.Point(76, 100)
        Me.ButtonCompactDatabase.Name = "ButtonCompactDatabase"
        Me.ButtonCompactDatabase.Size = New System.Drawing.Size(162, 26)
        Me.ButtonCompactDatabase.TabIndex = 0
        Me.ButtonCompactDatabase.Text = "Compact Database..."
        Me.ButtonCompactDatabase.UseVisualStyleBackColor = True
        '
        'TabPageExportDatabase
        '
        Me.TabPageExportDatabase.Controls.Add(Me.LabelExportDatabaseExplanation)
        Me.TabPageExportDatabase.Controls.Add(Me.ButtonExportDatabase)
        Me.TabPageExportDatabase.Location = New System.Drawing.Point(4, 24)
        Me.TabPageExportDatabase.Name = "TabPageExportDatabase"
        Me.TabPageExportDatabase.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageExportDatabase.Size = New System.Drawing.Size(315, 152)
        Me.TabPageExportDatabase.TabIndex = 1
        Me.TabPageExportDatabase.Text = "Export"
        Me.TabPageExportDatabase.UseVisualStyleBackColor = True
        '
        'LabelExportDatabaseExplanation
        '
        Me.LabelExportDatabaseExplanation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelExportDatabaseExplanation.Location = New System.Drawing.Point(6, 12)
        Me.LabelExportDatabaseExplanation.Name = "LabelExportDatabaseExplanation"
        Me.LabelExportDatabaseExplanation.Size = New System.Drawing.Size(302, 51)
        Me.LabelExportDatabaseExplanation.TabIndex = 4
        Me.LabelExportDatabaseExplanation.Text = "Save a copy of the database onto your computer."
        '
        'ButtonExportDatabase
        '
        Me.ButtonExportDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonExportDatabase.Location = New System.Drawing.Point(76, 100)
        Me.ButtonExportDatabase.Name = "ButtonExportDatabase"
        Me.ButtonExportDatabase.Size = New System.Drawing.Size(162, 26)
        Me.ButtonExportDatabase.TabIndex = 3
        Me.ButtonExportDatabase.Text = "Export Database..."
        Me.ButtonExportDatabase.UseVisualStyleBackColor = True
        '
        'TabPageImportDatabase
        '
        Me.TabPageImportDatabase.Controls.Add(Me.LabelImportDatabaseExplanation)
        Me.TabPageImportDatabase.Controls.Add(Me.ButtonImportDatabase)
        Me.TabPageImportDatabase.Location = New System.Drawing.Point(4, 24)
        Me.TabPageImportDatabase.Name = "TabPageImportDatabase"
        Me.TabPageImportDatabase.Size = New System.Drawing.Size(315, 152)
        Me.TabPageImportDatabase.TabIndex = 2
        Me.TabPageImportDatabase.Text = "Import"
        Me.TabPageImportDatabase.UseVisualStyleBackColor = True
        '
        'LabelImportDatabaseExplanation
        '
        Me.LabelImportDatabaseExplanation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelImportDatabaseExplanation.Location = New System.Drawing.Point(3, 12)
        Me.LabelImportDatabaseExplanation.Name = "LabelImportDatabaseExplanation"
        Me.LabelImportDatabaseExplanation.Size = New System.Drawing.Size(303, 50)
        Me.LabelImportDatabaseExplanation.TabIndex = 4
        Me.LabelImportDatabaseExplanation.Text = "Overwrite the database with another database."
        '
        'ButtonImportDatabase
        '
        Me.ButtonImportDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonImportDatabase.Location = New System.Drawing.Point(76, 100)
        Me.ButtonImportDatabase.Name = "ButtonImportDatabase"
        Me.ButtonImportDatabase.Size = New System.Drawing.Size(162, 26)
        Me.ButtonImportDatabase.TabIndex = 3
        Me.ButtonImportDatabase.Text = "Import Database..."
        Me.ButtonImportDatabase.UseVisualStyleBackColor = True
        '
        'TabPageRecreateDatabase
        '
        Me.TabPageRecreateDatabase.Controls.Add(Me.LabelClearDatabaseExplanation)
        Me.TabPageRecreateDatabase.Controls.Add(Me.ButtonClearDatabase)
        Me.TabPageRecreateDatabase.Location = New System.Drawing.Point(4, 24)
        Me.TabPageRecreateDatabase.Name = "TabPageRecreateDatabase"
        Me.TabPageRecreateDatabase.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageRecreateDatabase.Size = New System.Drawing.Size(315, 152)
        Me.TabPageRecreateDatabase.TabIndex = 0
        Me.TabPageRecreateDatabase.Text = "Recreate"
        Me.TabPageRecreateDatabase.UseVisualStyleBackColor = True
        '
        'LabelClearDatabaseExplanation
        '
        Me.LabelClearDatabaseExplanation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelClearDatabaseExplanation.Location = New System.Drawing.Point(6, 12)
        Me.LabelClearDatabaseExplanation.Name = "LabelClearDatabaseExplanation"
        Me.LabelClearDatabaseExplanation.Size = New System.Drawing.Size(300, 54)
        Me.LabelClearDatabaseExplanation.TabIndex = 2
        Me.LabelClearDatabaseExplanation.Text = "Delete all jobs and recreate the database."
        '
        'ButtonClearDatabase
        '
        Me.ButtonClearDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonClearDatabase.Location = New System.Drawing.Point(76, 100)
        Me.ButtonClearDatabase.Name = "ButtonClearDatabase"
        Me.ButtonClearDatabase.Size = New System.Drawing.Size(162, 26)
        Me.ButtonClearDatabase.TabIndex = 1
        Me.ButtonClearDatabase.Text = "Recreate Database"
        Me.ButtonClearDatabase.UseVisualStyleBackColor = True
        '
        'FormManageDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(347, 204)
        Me.Controls.Add(Me.TabControlManageDatabase)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormManageDatabase"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Database"
        Me.TabControlManageDatabase.ResumeLayout(False)
        Me.TabPageCompactDatabase.ResumeLayout(False)
        Me.TabPageExportDatabase.ResumeLayout(False)
        Me.TabPageImportDatabase.ResumeLayout(False)
        Me.TabPageRecreateDatabase.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControlManageDatabase As System.Windows.Forms.TabControl
    Friend WithEvents TabPageRecreateDatabase As System.Windows.Forms.TabPage
    Friend WithEvents TabPageExportDatabase As System.Windows.Forms.TabPage
    Friend WithEvents TabPageImportDatabase As System.Windows.Forms.TabPage
    Friend WithEvents ButtonClearDatabase As System.Windows.Forms.Button
    Friend WithEvents ButtonExportDatabase As System.Windows.Forms.Button
    Friend WithEvents ButtonImportDatabase As System.Windows.Forms.Button
    Friend WithEvents LabelClearDatabaseExplanation As System.Windows.Forms.Label
    Friend WithEvents LabelImportDatabaseExplanation As System.Windows.Forms.Label
    Friend WithEvents LabelExportDatabaseExplanation As System.Windows.Forms.Label
    Friend WithEvents TabPageCompactDatabase As System.Windows.Forms.TabPage
    Friend WithEvents ButtonCompactDatabase As System.Windows.Forms.Button
    Friend WithEvents LabelCompactDatabase As System.Windows.Forms.Label
End Class
