<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class JSONAudit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.dgvAudit = New System.Windows.Forms.DataGridView()
        Me.lblJSON = New System.Windows.Forms.Label()
        Me.colDateTimeStamp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSupplier = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAction = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colJSON = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvAudit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(485, 425)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(100, 30)
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "Close"
        '
        'dgvAudit
        '
        Me.dgvAudit.AllowUserToAddRows = False
        Me.dgvAudit.AllowUserToDeleteRows = False
        Me.dgvAudit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAudit.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDateTimeStamp, Me.colSupplier, Me.colAction, Me.colGUID, Me.colJSON})
        Me.dgvAudit.Location = New System.Drawing.Point(15, 15)
        Me.dgvAudit.Name = "dgvAudit"
        Me.dgvAudit.ReadOnly = True
        Me.dgvAudit.RowHeadersVisible = False
        Me.dgvAudit.Size = New System.Drawing.Size(570, 400)
        Me.dgvAudit.TabIndex = 1
        '
        'lblJSON
        '
        Me.lblJSON.AutoSize = True
        Me.lblJSON.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJSON.Location = New System.Drawing.Point(12, 430)
        Me.lblJSON.Name = "lblJSON"
        Me.lblJSON.Size = New System.Drawing.Size(287, 16)
        Me.lblJSON.TabIndex = 2
        Me.lblJSON.Text = "Double-click on a row to view the JSON behind."
        '
        'colDateTimeStamp
        '
        Me.colDateTimeStamp.HeaderText = "Date"
        Me.colDateTimeStamp.Name = "colDateTimeStamp"
        Me.colDateTimeStamp.ReadOnly = True
        Me.colDateTimeStamp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colDateTimeStamp.Width = 125
        '
        'colSupplier
        '
        Me.colSupplier.HeaderText = "Supplier"
        Me.colSupplier.Name = "colSupplier"
        Me.colSupplier.ReadOnly = True
        Me.colSupplier.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colAction
        '
        Me.colAction.HeaderText = "Action"
        Me.colAction.Name = "colAction"
        Me.colAction.ReadOnly = True
        Me.colAction.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'colGUID
        '
        Me.colGUID.HeaderText = "GUID"
        Me.colGUID.Name = "colGUID"
        Me.colGUID.ReadOnly = True
        Me.colGUID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colGUID.Width = 225
        '
        'colJSON
        '
        Me.colJSON.HeaderText = "JSON"
        Me.colJSON.Name = "colJSON"
        Me.colJSON.ReadOnly = True
        Me.colJSON.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colJSON.Visible = False
        '
        'JSONAudit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(604, 471)
        Me.Controls.Add(Me.lblJSON)
        Me.Controls.Add(Me.dgvAudit)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(620, 510)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(620, 510)
        Me.Name = "JSONAudit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "JSON Audit"
        CType(Me.dgvAudit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents dgvAudit As System.Windows.Forms.DataGridView
    Friend WithEvents lblJSON As System.Windows.Forms.Label
    Friend WithEvents colDateTimeStamp As DataGridViewTextBoxColumn
    Friend WithEvents colSupplier As DataGridViewTextBoxColumn
    Friend WithEvents colAction As DataGridViewTextBoxColumn
    Friend WithEvents colGUID As DataGridViewTextBoxColumn
    Friend WithEvents colJSON As DataGridViewTextBoxColumn
End Class
