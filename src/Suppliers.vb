' Dialog for picking one supplier. The constructor takes the caller's list of names and Load puts
' each into a grid row. Entering a row records its index in selectedIndex and shows the name in a
' label. OK closes with DialogResult.OK only once a row has been chosen, while Cancel, or a
' failure during loading, closes with Cancel.
Partial Public Class Suppliers

    Private supplierList As New ArrayList
    ''' <summary>
    ''' Stays -1 until a row is entered. Because rows are added in list order, a set value is also
    ''' that supplier's position in the constructor's list.
    ''' </summary>
    Public selectedIndex As Integer = -1

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' With nothing chosen the dialog stays open and the user is told to pick a supplier.
        If selectedIndex > -1 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Please select a supplier before continuing.", "No Supplier Selected", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Replaces the base class style outright rather than adding bits to it.
            cp.ClassStyle = 520
            Return cp
        End Get
    End Property

    Public Sub New(ByRef supp As ArrayList)
        InitializeComponent()
        ' Keeps a reference to the caller's list, not a copy.
        supplierList = supp
    End Sub

    Private Sub Suppliers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'Add the suppliers to the dgv
            For Each supplier As String In supplierList
                ' Every item must be a String. Any other item fails the cast, and the Catch closes
                ' the dialog with Cancel.
                dgvSuppliers.Rows.Add(supplier)
            Next
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to select an EeRS supplier. Please try again, or if the error persists, contact cydeTo support for assistance." & vbLf & vbLf & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        End Try
    End Sub

    Private Sub dgvSuppliers_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSuppliers.RowEnter
        ' A row index of -1 is ignored, so selectedIndex never goes back to -1 once set. So is a row
        ' entered before its name is in it, as the grid may do while Suppliers_Load adds the rows.
        If (e.RowIndex) > -1 AndAlso dgvSuppliers.Rows(e.RowIndex).Cells(0).Value IsNot Nothing Then
            lblSelected.Text = "SELECTED SUPPLIER: " & dgvSuppliers.Rows(e.RowIndex).Cells(0).Value.ToString
            selectedIndex = e.RowIndex
        End If
    End Sub

End Class
