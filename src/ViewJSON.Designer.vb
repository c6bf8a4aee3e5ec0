<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewJSON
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
		Me.Cancel_Button = New System.Windows.Forms.Button()
		Me.txtJSON = New System.Windows.Forms.RichTextBox()
		Me.SuspendLayout()
		'
		'Cancel_Button
		'
		Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
		Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Cancel_Button.Location = New System.Drawing.Point(560, 450)
		Me.Cancel_Button.Name = "Cancel_Button"
		Me.Cancel_Button.Size = New System.Drawing.Size(100, 30)
		Me.Cancel_Button.TabIndex = 1
		Me.Cancel_Button.Text = "Cancel"
		'
		'txtJSON
		'
		Me.txtJSON.Location = New System.Drawing.Point(20, 20)
		Me.txtJSON.Name = "txtJSON"
		Me.txtJSON.ReadOnly = True
		Me.txtJSON.Size = New System.Drawing.Size(640, 420)
		Me.txtJSON.TabIndex = 1
		Me.txtJSON.Text = ""
		'
		'ViewJSON
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.Cancel_Button
		Me.ClientSize = New System.Drawing.Size(684, 501)
		Me.Controls.Add(Me.txtJSON)
		Me.Controls.Add(Me.Cancel_Button)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MaximumSize = New System.Drawing.Size(700, 540)
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(700, 540)
		Me.Name = "ViewJSON"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "JSON"
		Me.ResumeLayout(False)

	End Sub
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents txtJSON As RichTextBox
End Class
