<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Update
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
		Me.lblInfo1 = New System.Windows.Forms.Label()
		Me.txtCode = New System.Windows.Forms.TextBox()
		Me.btnContinue = New System.Windows.Forms.Button()
		Me.cmbBranch = New System.Windows.Forms.ComboBox()
		Me.lblInfo2 = New System.Windows.Forms.Label()
		Me.btnActivate = New System.Windows.Forms.Button()
		Me.lblDBName = New System.Windows.Forms.Label()
		Me.txtDBName = New System.Windows.Forms.TextBox()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.txtUsername = New System.Windows.Forms.TextBox()
		Me.lblUsername = New System.Windows.Forms.Label()
		Me.txtPassword = New System.Windows.Forms.TextBox()
		Me.lblPassword = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		'
		'lblInfo1
		'
		Me.lblInfo1.AutoSize = True
		Me.lblInfo1.Location = New System.Drawing.Point(15, 15)
		Me.lblInfo1.Name = "lblInfo1"
		Me.lblInfo1.Size = New System.Drawing.Size(339, 13)
		Me.lblInfo1.TabIndex = 1
		Me.lblInfo1.Text = "Please enter your activation code in the box below and click Continue."
		'
		'txtCode
		'
		Me.txtCode.Location = New System.Drawing.Point(18, 40)
		Me.txtCode.Name = "txtCode"
		Me.txtCode.Size = New System.Drawing.Size(445, 20)
		Me.txtCode.TabIndex = 2
		'
		'btnContinue
		'
		Me.btnContinue.Location = New System.Drawing.Point(17, 160)
		Me.btnContinue.Name = "btnContinue"
		Me.btnContinue.Size = New System.Drawing.Size(75, 23)
		Me.btnContinue.TabIndex = 9
		Me.btnContinue.Text = "Continue"
		Me.btnContinue.UseVisualStyleBackColor = True
		'
		'cmbBranch
		'
		Me.cmbBranch.Enabled = False
		Me.cmbBranch.FormattingEnabled = True
		Me.cmbBranch.Location = New System.Drawing.Point(18, 220)
		Me.cmbBranch.Name = "cmbBranch"
		Me.cmbBranch.Size = New System.Drawing.Size(200, 21)
		Me.cmbBranch.TabIndex = 11
		'
		'lblInfo2
		'
		Me.lblInfo2.AutoSize = True
		Me.lblInfo2.Location = New System.Drawing.Point(15, 195)
		Me.lblInfo2.Name = "lblInfo2"
		Me.lblInfo2.Size = New System.Drawing.Size(341, 13)
		Me.lblInfo2.TabIndex = 10
		Me.lblInfo2.Text = "Please select your branch, and click Activate, to active NHS Referrals."
		Me.lblInfo2.Visible = False
		'
		'btnActivate
		'
		Me.btnActivate.Enabled = False
		Me.btnActivate.Location = New System.Drawing.Point(17, 250)
		Me.btnActivate.Name = "btnActivate"
		Me.btnActivate.Size = New System.Drawing.Size(75, 23)
		Me.btnActivate.TabIndex = 12
		Me.btnActivate.Text = "Activate"
		Me.btnActivate.UseVisualStyleBackColor = True
		'
		'lblDBName
		'
		Me.lblDBName.AutoSize = True
		Me.lblDBName.Location = New System.Drawing.Point(15, 73)
		Me.lblDBName.Name = "lblDBName"
		Me.lblDBName.Size = New System.Drawing.Size(119, 13)
		Me.lblDBName.TabIndex = 3
		Me.lblDBName.Text = "i-Clarity database name:"
		'
		'txtDBName
		'
		Me.txtDBName.Location = New System.Drawing.Point(140, 70)
		Me.txtDBName.Name = "txtDBName"
		Me.txtDBName.Size = New System.Drawing.Size(113, 20)
		Me.txtDBName.TabIndex = 4
		Me.txtDBName.Text = "IClarity"
		'
		'btnCancel
		'
		Me.btnCancel.Enabled = False
		Me.btnCancel.Location = New System.Drawing.Point(388, 250)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(75, 23)
		Me.btnCancel.TabIndex = 13
		Me.btnCancel.Text = "Cancel"
		Me.btnCancel.UseVisualStyleBackColor = True
		'
		'txtUsername
		'
		Me.txtUsername.Location = New System.Drawing.Point(140, 100)
		Me.txtUsername.Name = "txtUsername"
		Me.txtUsername.Size = New System.Drawing.Size(113, 20)
		Me.txtUsername.TabIndex = 6
		'
		'lblUsername
		'
		Me.lblUsername.AutoSize = True
		Me.lblUsername.Location = New System.Drawing.Point(15, 103)
		Me.lblUsername.Name = "lblUsername"
		Me.lblUsername.Size = New System.Drawing.Size(113, 13)
		Me.lblUsername.TabIndex = 5
		Me.lblUsername.Text = "Connection username:"
		'
		'txtPassword
		'
		Me.txtPassword.Location = New System.Drawing.Point(140, 130)
		Me.txtPassword.Name = "txtPassword"
		Me.txtPassword.Size = New System.Drawing.Size(113, 20)
		Me.txtPassword.TabIndex = 8
		'
		'lblPassword
		'
		Me.lblPassword.AutoSize = True
		Me.lblPassword.Location = New System.Drawing.Point(15, 133)
		Me.lblPassword.Name = "lblPassword"
		Me.lblPassword.Size = New System.Drawing.Size(112, 13)
		Me.lblPassword.TabIndex = 7
		Me.lblPassword.Text = "Connection password:"
		'
		'Update
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(484, 291)
		Me.Controls.Add(Me.txtPassword)
		Me.Controls.Add(Me.lblPassword)
		Me.Controls.Add(Me.txtUsername)
		Me.Controls.Add(Me.lblUsername)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.txtDBName)
		Me.Controls.Add(Me.lblDBName)
		Me.Controls.Add(Me.btnActivate)
		Me.Controls.Add(Me.lblInfo2)
		Me.Controls.Add(Me.cmbBranch)
		Me.Controls.Add(Me.btnContinue)
		Me.Controls.Add(Me.txtCode)
		Me.Controls.Add(Me.lblInfo1)
		Me.KeyPreview = True
		Me.MaximumSize = New System.Drawing.Size(500, 330)
		Me.MinimumSize = New System.Drawing.Size(500, 330)
		Me.Name = "Update"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Enter Activation Code"
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents lblInfo1 As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents cmbBranch As System.Windows.Forms.ComboBox
    Friend WithEvents lblInfo2 As System.Windows.Forms.Label
    Friend WithEvents btnActivate As System.Windows.Forms.Button
    Friend WithEvents lblDBName As System.Windows.Forms.Label
    Friend WithEvents txtDBName As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
End Class
