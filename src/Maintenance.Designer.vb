<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Maintenance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Maintenance))
        Me.grpVAMeasures = New System.Windows.Forms.GroupBox()
        Me.txtVAMeasures = New System.Windows.Forms.TextBox()
        Me.btnAddVAMeasures = New System.Windows.Forms.Button()
        Me.dgvVAMeasures = New System.Windows.Forms.DataGridView()
        Me.colVAMID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVAMName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grpFieldsEquipment = New System.Windows.Forms.GroupBox()
        Me.txtFieldsEquipment = New System.Windows.Forms.TextBox()
        Me.btnAddFieldsEquipment = New System.Windows.Forms.Button()
        Me.dgvFieldsEquipment = New System.Windows.Forms.DataGridView()
        Me.colFEID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFEName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grpComputerDefaults = New System.Windows.Forms.GroupBox()
        Me.cmbFieldsEquipment = New System.Windows.Forms.ComboBox()
        Me.cmbVAMeasures = New System.Windows.Forms.ComboBox()
        Me.cmbComputers = New System.Windows.Forms.ComboBox()
        Me.btnAddComputerDefaults = New System.Windows.Forms.Button()
        Me.dgvComputerDefaults = New System.Windows.Forms.DataGridView()
        Me.colCDID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colComputer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.grpVAMeasures.SuspendLayout()
        CType(Me.dgvVAMeasures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFieldsEquipment.SuspendLayout()
        CType(Me.dgvFieldsEquipment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpComputerDefaults.SuspendLayout()
        CType(Me.dgvComputerDefaults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpVAMeasures
        '
        Me.grpVAMeasures.Controls.Add(Me.txtVAMeasures)
        Me.grpVAMeasures.Controls.Add(Me.btnAddVAMeasures)
        Me.grpVAMeasures.Controls.Add(Me.dgvVAMeasures)
        Me.grpVAMeasures.Location = New System.Drawing.Point(15, 15)
        Me.grpVAMeasures.Name = "grpVAMeasures"
        Me.grpVAMeasures.Size = New System.Drawing.Size(225, 270)
        Me.grpVAMeasures.TabIndex = 1
        Me.grpVAMeasures.TabStop = False
        Me.grpVAMeasures.Text = "VA Measures"
        '
        'txtVAMeasures
        '
        Me.txtVAMeasures.Location = New System.Drawing.Point(15, 230)
        Me.txtVAMeasures.MaxLength = 10
        Me.txtVAMeasures.Name = "txtVAMeasures"
        Me.txtVAMeasures.Size = New System.Drawing.Size(145, 20)
        Me.txtVAMeasures.TabIndex = 2
        '
        'btnAddVAMeasures
        '
        Me.btnAddVAMeasures.Location = New System.Drawing.Point(165, 229)
        Me.btnAddVAMeasures.Name = "btnAddVAMeasures"
        Me.btnAddVAMeasures.Size = New System.Drawing.Size(40, 23)
        Me.btnAddVAMeasures.TabIndex = 3
        Me.btnAddVAMeasures.Text = "Add"
        Me.btnAddVAMeasures.UseVisualStyleBackColor = True
        '
        'dgvVAMeasures
        '
        Me.dgvVAMeasures.AllowUserToAddRows = False
        Me.dgvVAMeasures.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVAMeasures.ColumnHeadersVisible = False
        Me.dgvVAMeasures.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colVAMID, Me.colVAMName})
        Me.dgvVAMeasures.Location = New System.Drawing.Point(15, 25)
        Me.dgvVAMeasures.MultiSelect = False
        Me.dgvVAMeasures.Name = "dgvVAMeasures"
        Me.dgvVAMeasures.RowHeadersWidth = 20
        Me.dgvVAMeasures.Size = New System.Drawing.Size(190, 200)
        Me.dgvVAMeasures.TabIndex = 1
        '
        'colVAMID
        '
        Me.colVAMID.HeaderText = "colVAMID"
        Me.colVAMID.MaxInputLength = 255
        Me.colVAMID.Name = "colVAMID"
        Me.colVAMID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colVAMID.Visible = False
        '
        'colVAMName
        '
        Me.colVAMName.HeaderText = "colVAMName"
        Me.colVAMName.MaxInputLength = 10
        Me.colVAMName.Name = "colVAMName"
        Me.colVAMName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colVAMName.Width = 150
        '
        'grpFieldsEquipment
        '
        Me.grpFieldsEquipment.Controls.Add(Me.txtFieldsEquipment)
        Me.grpFieldsEquipment.Controls.Add(Me.btnAddFieldsEquipment)
        Me.grpFieldsEquipment.Controls.Add(Me.dgvFieldsEquipment)
        Me.grpFieldsEquipment.Location = New System.Drawing.Point(280, 15)
        Me.grpFieldsEquipment.Name = "grpFieldsEquipment"
        Me.grpFieldsEquipment.Size = New System.Drawing.Size(300, 270)
        Me.grpFieldsEquipment.TabIndex = 2
        Me.grpFieldsEquipment.TabStop = False
        Me.grpFieldsEquipment.Text = "Fields Equipment"
        '
        'txtFieldsEquipment
        '
        Me.txtFieldsEquipment.Location = New System.Drawing.Point(15, 230)
        Me.txtFieldsEquipment.MaxLength = 10
        Me.txtFieldsEquipment.Name = "txtFieldsEquipment"
        Me.txtFieldsEquipment.Size = New System.Drawing.Size(220, 20)
        Me.txtFieldsEquipment.TabIndex = 2
        '
        'btnAddFieldsEquipment
        '
        Me.btnAddFieldsEquipment.Location = New System.Drawing.Point(240, 229)
        Me.btnAddFieldsEquipment.Name = "btnAddFieldsEquipment"
        Me.btnAddFieldsEquipment.Size = New System.Drawing.Size(40, 23)
        Me.btnAddFieldsEquipment.TabIndex = 3
        Me.btnAddFieldsEquipment.Text = "Add"
        Me.btnAddFieldsEquipment.UseVisualStyleBackColor = True
        '
        'dgvFieldsEquipment
        '
        Me.dgvFieldsEquipment.AllowUserToAddRows = False
        Me.dgvFieldsEquipment.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFieldsEquipment.ColumnHeadersVisible = False
        Me.dgvFieldsEquipment.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFEID, Me.colFEName})
        Me.dgvFieldsEquipment.Location = New System.Drawing.Point(15, 25)
        Me.dgvFieldsEquipment.MultiSelect = False
        Me.dgvFieldsEquipment.Name = "dgvFieldsEquipment"
        Me.dgvFieldsEquipment.RowHeadersWidth = 20
        Me.dgvFieldsEquipment.Size = New System.Drawing.Size(265, 200)
        Me.dgvFieldsEquipment.TabIndex = 1
        '
        'colFEID
        '
        Me.colFEID.HeaderText = "colFEID"
        Me.colFEID.MaxInputLength = 255
        Me.colFEID.Name = "colFEID"
        Me.colFEID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colFEID.Visible = False
        Me.colFEID.Width = 150
        '
        'colFEName
        '
        Me.colFEName.HeaderText = "colFEName"
        Me.colFEName.MaxInputLength = 255
        Me.colFEName.Name = "colFEName"
        Me.colFEName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colFEName.Width = 225
        '
        'grpComputerDefaults
        '
        Me.grpComputerDefaults.Controls.Add(Me.cmbFieldsEquipment)
        Me.grpComputerDefaults.Controls.Add(Me.cmbVAMeasures)
        Me.grpComputerDefaults.Controls.Add(Me.cmbComputers)
        Me.grpComputerDefaults.Controls.Add(Me.btnAddComputerDefaults)
        Me.grpComputerDefaults.Controls.Add(Me.dgvComputerDefaults)
        Me.grpComputerDefaults.Location = New System.Drawing.Point(15, 300)
        Me.grpComputerDefaults.Name = "grpComputerDefaults"
        Me.grpComputerDefaults.Size = New System.Drawing.Size(565, 270)
        Me.grpComputerDefaults.TabIndex = 3
        Me.grpComputerDefaults.TabStop = False
        Me.grpComputerDefaults.Text = "Computer Defaults"
        '
        'cmbFieldsEquipment
        '
        Me.cmbFieldsEquipment.FormattingEnabled = True
        Me.cmbFieldsEquipment.Location = New System.Drawing.Point(350, 230)
        Me.cmbFieldsEquipment.Name = "cmbFieldsEquipment"
        Me.cmbFieldsEquipment.Size = New System.Drawing.Size(150, 21)
        Me.cmbFieldsEquipment.TabIndex = 4
        '
        'cmbVAMeasures
        '
        Me.cmbVAMeasures.FormattingEnabled = True
        Me.cmbVAMeasures.Location = New System.Drawing.Point(220, 230)
        Me.cmbVAMeasures.Name = "cmbVAMeasures"
        Me.cmbVAMeasures.Size = New System.Drawing.Size(125, 21)
        Me.cmbVAMeasures.TabIndex = 3
        '
        'cmbComputers
        '
        Me.cmbComputers.FormattingEnabled = True
        Me.cmbComputers.Location = New System.Drawing.Point(15, 230)
        Me.cmbComputers.Name = "cmbComputers"
        Me.cmbComputers.Size = New System.Drawing.Size(200, 21)
        Me.cmbComputers.TabIndex = 2
        '
        'btnAddComputerDefaults
        '
        Me.btnAddComputerDefaults.Location = New System.Drawing.Point(505, 230)
        Me.btnAddComputerDefaults.Name = "btnAddComputerDefaults"
        Me.btnAddComputerDefaults.Size = New System.Drawing.Size(40, 23)
        Me.btnAddComputerDefaults.TabIndex = 5
        Me.btnAddComputerDefaults.Text = "Add"
        Me.btnAddComputerDefaults.UseVisualStyleBackColor = True
        '
        'dgvComputerDefaults
        '
        Me.dgvComputerDefaults.AllowUserToAddRows = False
        Me.dgvComputerDefaults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvComputerDefaults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCDID, Me.colComputer})
        Me.dgvComputerDefaults.Location = New System.Drawing.Point(15, 25)
        Me.dgvComputerDefaults.MultiSelect = False
        Me.dgvComputerDefaults.Name = "dgvComputerDefaults"
        Me.dgvComputerDefaults.RowHeadersWidth = 20
        Me.dgvComputerDefaults.Size = New System.Drawing.Size(530, 200)
        Me.dgvComputerDefaults.TabIndex = 1
        '
        'colCDID
        '
        Me.colCDID.HeaderText = "colCDID"
        Me.colCDID.Name = "colCDID"
        Me.colCDID.Visible = False
        '
        'colComputer
        '
        Me.colComputer.HeaderText = "Computer"
        Me.colComputer.Name = "colComputer"
        Me.colComputer.ReadOnly = True
        Me.colComputer.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colComputer.Width = 180
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(15, 585)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(100, 30)
        Me.btnExit.TabIndex = 4
        Me.btnExit.Text = "Exit Maintenance"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'Maintenance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(594, 641)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.grpComputerDefaults)
        Me.Controls.Add(Me.grpFieldsEquipment)
        Me.Controls.Add(Me.grpVAMeasures)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(610, 680)
        Me.MinimumSize = New System.Drawing.Size(610, 680)
        Me.Name = "Maintenance"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Maintenance"
        Me.grpVAMeasures.ResumeLayout(False)
        Me.grpVAMeasures.PerformLayout()
        CType(Me.dgvVAMeasures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFieldsEquipment.ResumeLayout(False)
        Me.grpFieldsEquipment.PerformLayout()
        CType(Me.dgvFieldsEquipment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpComputerDefaults.ResumeLayout(False)
        CType(Me.dgvComputerDefaults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents grpVAMeasures As System.Windows.Forms.GroupBox
    Friend WithEvents txtVAMeasures As System.Windows.Forms.TextBox
    Friend WithEvents btnAddVAMeasures As System.Windows.Forms.Button
    Friend WithEvents dgvVAMeasures As System.Windows.Forms.DataGridView
    Friend WithEvents colVAMID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVAMName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grpFieldsEquipment As System.Windows.Forms.GroupBox
    Friend WithEvents txtFieldsEquipment As System.Windows.Forms.TextBox
    Friend WithEvents btnAddFieldsEquipment As System.Windows.Forms.Button
    Friend WithEvents dgvFieldsEquipment As System.Windows.Forms.DataGridView
    Friend WithEvents colFEID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFEName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grpComputerDefaults As System.Windows.Forms.GroupBox
    Friend WithEvents cmbFieldsEquipment As System.Windows.Forms.ComboBox
    Friend WithEvents cmbVAMeasures As System.Windows.Forms.ComboBox
    Friend WithEvents cmbComputers As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddComputerDefaults As System.Windows.Forms.Button
    Friend WithEvents dgvComputerDefaults As System.Windows.Forms.DataGridView
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents colCDID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colComputer As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
