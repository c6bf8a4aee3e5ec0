Partial Public Class ViewJSON

    ''' <summary>
    ''' InitializeComponent must run first so txtJSON exists before the JSON text is shown.
    ''' </summary>
    Public Sub New(JSON As String)

        InitializeComponent()
        txtJSON.Text = JSON

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' Setting DialogResult lets a ShowDialog caller see Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ViewJSON_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
