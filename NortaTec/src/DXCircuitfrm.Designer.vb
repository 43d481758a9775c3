<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DXCircuitfrm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCircuiting = New System.Windows.Forms.Label()
        Me.dgvCircuits = New System.Windows.Forms.DataGridView()
        Me.colCircuit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLoad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeeds = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSuction = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTons = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTXV = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colHGB = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.dgvCircuits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCircuiting
        '
        Me.lblCircuiting.Location = New System.Drawing.Point(12, 9)
        Me.lblCircuiting.Name = "lblCircuiting"
        Me.lblCircuiting.Size = New System.Drawing.Size(560, 20)
        '
        'dgvCircuits
        '
        Me.dgvCircuits.AllowUserToAddRows = False
        Me.dgvCircuits.AllowUserToDeleteRows = False
        Me.dgvCircuits.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCircuits.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCircuit, Me.colLoad, Me.colFeeds, Me.colSuction, Me.colTons, Me.colTXV, Me.colHGB})
        Me.dgvCircuits.Location = New System.Drawing.Point(12, 32)
        Me.dgvCircuits.Name = "dgvCircuits"
        Me.dgvCircuits.RowHeadersVisible = False
        Me.dgvCircuits.Size = New System.Drawing.Size(560, 120)
        Me.dgvCircuits.TabIndex = 0
        '
        'columns
        '
        Me.colCircuit.HeaderText = "Circuit"
        Me.colCircuit.ReadOnly = True
        Me.colLoad.HeaderText = "Load %"
        Me.colFeeds.HeaderText = "Circuits"
        Me.colFeeds.ReadOnly = True
        Me.colSuction.HeaderText = "Suction"
        Me.colSuction.ReadOnly = True
        Me.colTons.HeaderText = "Tons"
        Me.colTons.ReadOnly = True
        Me.colTons.DefaultCellStyle.Format = "0.00"
        Me.colTXV.HeaderText = "TXV"
        Me.colHGB.HeaderText = "HGB"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(416, 160)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 27)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(497, 160)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'DXCircuitfrm
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(584, 196)
        Me.Controls.Add(Me.lblCircuiting)
        Me.Controls.Add(Me.dgvCircuits)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DXCircuitfrm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DX Circuiting"
        CType(Me.dgvCircuits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblCircuiting As System.Windows.Forms.Label
    Friend WithEvents dgvCircuits As System.Windows.Forms.DataGridView
    Friend WithEvents colCircuit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLoad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFeeds As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSuction As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTons As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTXV As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colHGB As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
