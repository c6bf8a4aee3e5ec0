<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.dtpDateTo = New System.Windows.Forms.DateTimePicker()
        Me.lblDateTo = New System.Windows.Forms.Label()
        Me.dtpDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.lblDateFrom = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.PictureBox()
        Me.btnRefresh = New System.Windows.Forms.PictureBox()
        Me.btnMaintenance = New System.Windows.Forms.PictureBox()
        Me.btnNew = New System.Windows.Forms.PictureBox()
        Me.dgvReferrals = New System.Windows.Forms.DataGridView()
        Me.colReferralDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUserFullName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPatientIdentifier = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colForename = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSurname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colState = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNHSReferralID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPatientID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.btnExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvReferrals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtpDateTo
        '
        Me.dtpDateTo.Location = New System.Drawing.Point(225, 5)
        Me.dtpDateTo.Name = "dtpDateTo"
        Me.dtpDateTo.Size = New System.Drawing.Size(135, 20)
        Me.dtpDateTo.TabIndex = 4
        '
        'lblDateTo
        '
        Me.lblDateTo.AutoSize = True
        Me.lblDateTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateTo.Location = New System.Drawing.Point(195, 6)
        Me.lblDateTo.Name = "lblDateTo"
        Me.lblDateTo.Size = New System.Drawing.Size(27, 16)
        Me.lblDateTo.TabIndex = 3
        Me.lblDateTo.Text = "To:"
        '
        'dtpDateFrom
        '
        Me.dtpDateFrom.Location = New System.Drawing.Point(50, 5)
        Me.dtpDateFrom.Name = "dtpDateFrom"
        Me.dtpDateFrom.Size = New System.Drawing.Size(135, 20)
        Me.dtpDateFrom.TabIndex = 2
        '
        'lblDateFrom
        '
        Me.lblDateFrom.AutoSize = True
        Me.lblDateFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDateFrom.Location = New System.Drawing.Point(5, 6)
        Me.lblDateFrom.Name = "lblDateFrom"
        Me.lblDateFrom.Size = New System.Drawing.Size(41, 16)
        Me.lblDateFrom.TabIndex = 1
        Me.lblDateFrom.Text = "From:"
        '
        'btnExit
        '
        Me.btnExit.Image = My.Resources.Resources.icons8_cancel_30
        Me.btnExit.InitialImage = My.Resources.Resources.icons8_cancel_30
        Me.btnExit.Location = New System.Drawing.Point(700, 1)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(30, 30)
        Me.btnExit.TabIndex = 8
        Me.btnExit.TabStop = False
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = My.Resources.Resources.icons8_refresh_30
        Me.btnRefresh.InitialImage = My.Resources.Resources.icons8_refresh_30
        Me.btnRefresh.Location = New System.Drawing.Point(638, 1)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(30, 30)
        Me.btnRefresh.TabIndex = 9
        Me.btnRefresh.TabStop = False
        '
        'btnMaintenance
        '
        Me.btnMaintenance.Image = My.Resources.Resources.icons8_maintenance_30
        Me.btnMaintenance.InitialImage = My.Resources.Resources.icons8_maintenance_30
        Me.btnMaintenance.Location = New System.Drawing.Point(669, 1)
        Me.btnMaintenance.Name = "btnMaintenance"
        Me.btnMaintenance.Size = New System.Drawing.Size(30, 30)
        Me.btnMaintenance.TabIndex = 10
        Me.btnMaintenance.TabStop = False
        '
        'btnNew
        '
        Me.btnNew.Image = My.Resources.Resources.icons8_new_30
        Me.btnNew.InitialImage = My.Resources.Resources.icons8_new_30
        Me.btnNew.Location = New System.Drawing.Point(5, 375)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(30, 30)
        Me.btnNew.TabIndex = 11
        Me.btnNew.TabStop = False
        '
        'dgvReferrals
        '
        Me.dgvReferrals.AllowUserToAddRows = False
        Me.dgvReferrals.AllowUserToDeleteRows = False
        Me.dgvReferrals.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvReferrals.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colReferralDate, Me.colUserFullName, Me.colPatientIdentifier, Me.colForename, Me.colSurname, Me.colState, Me.colNHSReferralID, Me.colPatientID})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvReferrals.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvReferrals.Location = New System.Drawing.Point(0, 32)
        Me.dgvReferrals.Name = "dgvReferrals"
        Me.dgvReferrals.ReadOnly = True
        Me.dgvReferrals.RowHeadersWidth = 20
        Me.dgvReferrals.Size = New System.Drawing.Size(734, 339)
        Me.dgvReferrals.TabIndex = 5
        '
        'colReferralDate
        '
        Me.colReferralDate.HeaderText = "Date"
        Me.colReferralDate.Name = "colReferralDate"
        Me.colReferralDate.ReadOnly = True
        Me.colReferralDate.Width = 110
        '
        'colUserFullName
        '
        Me.colUserFullName.HeaderText = "Optom"
        Me.colUserFullName.Name = "colUserFullName"
        Me.colUserFullName.ReadOnly = True
        Me.colUserFullName.Width = 174
        '
        'colPatientIdentifier
        '
        Me.colPatientIdentifier.HeaderText = "ID"
        Me.colPatientIdentifier.Name = "colPatientIdentifier"
        Me.colPatientIdentifier.ReadOnly = True
        Me.colPatientIdentifier.Width = 60
        '
        'colForename
        '
        Me.colForename.HeaderText = "Forename"
        Me.colForename.Name = "colForename"
        Me.colForename.ReadOnly = True
        Me.colForename.Width = 120
        '
        'colSurname
        '
        Me.colSurname.HeaderText = "Surname"
        Me.colSurname.Name = "colSurname"
        Me.colSurname.ReadOnly = True
        Me.colSurname.Width = 120
        '
        'colState
        '
        Me.colState.HeaderText = "Status"
        Me.colState.Name = "colState"
        Me.colState.ReadOnly = True
        Me.colState.Width = 110
        '
        'colNHSReferralID
        '
        Me.colNHSReferralID.HeaderText = "colNHSReferralID"
        Me.colNHSReferralID.Name = "colNHSReferralID"
        Me.colNHSReferralID.ReadOnly = True
        Me.colNHSReferralID.Visible = False
        '
        'colPatientID
        '
        Me.colPatientID.HeaderText = "colPatientID"
        Me.colPatientID.Name = "colPatientID"
        Me.colPatientID.ReadOnly = True
        Me.colPatientID.Visible = False
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 411)
        Me.Controls.Add(Me.dgvReferrals)
        Me.Controls.Add(Me.btnNew)
        Me.Controls.Add(Me.btnMaintenance)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.dtpDateTo)
        Me.Controls.Add(Me.lblDateTo)
        Me.Controls.Add(Me.dtpDateFrom)
        Me.Controls.Add(Me.lblDateFrom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(750, 450)
        Me.MinimumSize = New System.Drawing.Size(750, 450)
        Me.Name = "Main"
        Me.Text = "NHS Referrals and Advice"
        CType(Me.btnExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvReferrals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dtpDateTo As DateTimePicker
    Friend WithEvents lblDateTo As Label
    Friend WithEvents dtpDateFrom As DateTimePicker
    Friend WithEvents lblDateFrom As Label
    Friend WithEvents btnExit As PictureBox
    Friend WithEvents btnRefresh As PictureBox
    Friend WithEvents btnMaintenance As PictureBox
    Friend WithEvents btnNew As PictureBox
    Friend WithEvents dgvReferrals As DataGridView
    Friend WithEvents colReferralDate As DataGridViewTextBoxColumn
    Friend WithEvents colUserFullName As DataGridViewTextBoxColumn
    Friend WithEvents colPatientIdentifier As DataGridViewTextBoxColumn
    Friend WithEvents colForename As DataGridViewTextBoxColumn
    Friend WithEvents colSurname As DataGridViewTextBoxColumn
    Friend WithEvents colState As DataGridViewTextBoxColumn
    Friend WithEvents colNHSReferralID As DataGridViewTextBoxColumn
    Friend WithEvents colPatientID As DataGridViewTextBoxColumn
End Class
