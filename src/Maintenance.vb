' Maintains three lists in a SQL Server database, VA measures, fields equipment and per-computer
' defaults, through a form with one editable grid for each. Maintenance_Load fills five cached
' DataTables from stored procedures, binds two to combo columns of dgvComputerDefaults and three
' to standalone comboboxes, then rebuilds every grid from its own query. Edits, deletions and Add
' buttons each call a stored procedure on a new connection; except for the computer-default update
' and delete, the code reads the first cell of the returned table as a Boolean and treats True as
' a refused change. Adds that succeed and every deletion rebuild the affected grid, and any
' successful change to VA measures or equipment refills both cached tables of that list. The
' shared doUpdate flag keeps the CellValueChanged handlers from writing while a grid is rebuilt,
' and the disabled close box leaves btnExit and CloseForm as the way out.
Imports System.ComponentModel

Public Class Maintenance

    ''' <summary>
    ''' Connection string passed to the constructor; every command in the form opens its own
    ''' SqlConnection from it, including the five cached adapters set up in Maintenance_Load.
    ''' </summary>
    Private utilitiesConnString As String

    ''' <summary>
    ''' Gate for all three CellValueChanged handlers. The Redraw methods set it False before filling
    ''' a grid and True once filling finishes, because assigning cell values in code raises
    ''' CellValueChanged and would otherwise write every loaded row back to the database. One flag
    ''' serves all grids, and starting False means nothing is written before the first redraw
    ''' completes.
    ''' </summary>
    Private doUpdate As Boolean = False

    ''' <summary>
    ''' There are two adapters and two tables per list. The Column ones feed the combo columns
    ''' in dgvComputerDefaults, and the others feed the standalone comboboxes. Every add, rename or
    ''' delete refills both tables so the two stay in step.
    ''' </summary>
    Private fieldsEquipmentAdapter As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Each adapter keeps the SelectCommand and SqlConnection created in Maintenance_Load; later
    ''' refills reuse them with Open, Fill, Close, so they depend on Load having got past that
    ''' setup, or SelectCommand is Nothing and the refill throws into the caller's Catch.
    ''' </summary>
    Private fieldsEquipmentColumnAdapter As New SqlClient.SqlDataAdapter
    Private VAMeasureAdapter As New SqlClient.SqlDataAdapter
    Private VAMeasureColumnAdapter As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' computerAdapter has no column twin and is filled only in Maintenance_Load, so cmbComputers
    ''' lists the computers that existed when the form opened.
    ''' </summary>
    Private computerAdapter As New SqlClient.SqlDataAdapter

    ''' <summary>
    ''' These tables live as long as the form because controls stay bound to them; every refill
    ''' calls Clear before Fill so the new rows replace the old ones rather than being appended to
    ''' them.
    ''' </summary>
    Private fieldsEquipmentTable As New DataTable
    Private fieldsEquipmentColumnTable As New DataTable
    Private VAMeasureTable As New DataTable
    Private VAMeasureColumnTable As New DataTable
    Private computerTable As New DataTable

    ''' <summary>
    ''' Built in code and added to dgvComputerDefaults in Maintenance_Load; their ValueMember IDs
    ''' are what the grid's cells 2 and 3 hold and what the update handler sends to the database.
    ''' </summary>
    Private colVAMeasureID As New DataGridViewComboBoxColumn
    Private colFieldsEquipmentID As New DataGridViewComboBoxColumn

    ''' <summary>
    ''' InitializeComponent must run first so the designer controls exist; the connection string is
    ''' only stored, and no database work happens before Load.
    ''' </summary>
    Public Sub New(utilitiesConnectionString As String)
        Me.InitializeComponent()
        utilitiesConnString = utilitiesConnectionString
    End Sub

    ''' <summary>
    ''' Replaces the window class style. CS_NOCLOSE disables the close box and the system menu's
    ''' Close item, so the user leaves through btnExit and CloseForm's dirty-row check; CS_DBLCLKS
    ''' keeps double-click messages. Because ClassStyle is assigned rather than combined, the class
    ''' style is exactly these two bits.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            ' --- Disable the X button on the form
            Const CS_DBLCLKS As Integer = &H8
            Const CS_NOCLOSE As Integer = &H200
            Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
            cp.ClassStyle = CS_DBLCLKS Or CS_NOCLOSE
            Return cp
        End Get
    End Property

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        CloseForm()
    End Sub

    ''' <summary>
    ''' Closes the form only when no grid's current row holds an uncommitted edit; IsCurrentRowDirty
    ''' looks at that row alone, as committed values were already sent by the CellValueChanged
    ''' handlers. Any exception while checking or disposing still reaches Me.Close in the Catch, so
    ''' a failed teardown does not keep the form open.
    ''' </summary>
    Private Sub CloseForm()
        Try
            ' uncommittedChanges ends up True when any grid's current row holds an edit not yet
            ' committed. The form closes only while it stays False.
            Dim uncommittedChanges As Boolean = False

            ' ### Check that there are no uncommitted changes to the grids before closing ###
            If dgvVAMeasures.IsCurrentRowDirty Then
                uncommittedChanges = True
            End If
            If dgvFieldsEquipment.IsCurrentRowDirty Then
                uncommittedChanges = True
            End If
            If dgvComputerDefaults.IsCurrentRowDirty Then
                uncommittedChanges = True
            End If

            ' Controls bound to the cached tables are disposed before the adapters and tables they
            ' read from.
            If (Not uncommittedChanges) Then
                cmbComputers.Dispose()
                cmbFieldsEquipment.Dispose()
                cmbVAMeasures.Dispose()
                colVAMeasureID.Dispose()
                colFieldsEquipmentID.Dispose()
                fieldsEquipmentAdapter.Dispose()
                fieldsEquipmentColumnAdapter.Dispose()
                VAMeasureAdapter.Dispose()
                VAMeasureColumnAdapter.Dispose()
                computerAdapter.Dispose()
                fieldsEquipmentTable.Dispose()
                fieldsEquipmentColumnTable.Dispose()
                VAMeasureTable.Dispose()
                VAMeasureColumnTable.Dispose()
                computerTable.Dispose()

                Me.Close()
            Else
                MessageBox.Show("Please commit any changes to the grids before closing.", "Changes Not Saved", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the five cached tables, binds the combo columns and comboboxes to them, then rebuilds
    ''' the three grids. The order matters: RedrawComputerDefaultsGrid puts IDs into combo cells,
    ''' which can only display IDs found in the column tables, so those tables must be filled and
    ''' bound first. Any failure shows the error text and closes the form through CloseForm.
    ''' </summary>
    Private Sub Maintenance_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' ### Get VA Measures into datatable ###
            VAMeasureColumnAdapter.SelectCommand = New SqlClient.SqlCommand
            VAMeasureColumnAdapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            VAMeasureColumnAdapter.SelectCommand.CommandText = "NHSVAMeasuresWithZero"
            VAMeasureColumnAdapter.SelectCommand.CommandType = CommandType.StoredProcedure
            VAMeasureColumnAdapter.SelectCommand.Connection.Open()
            ' Connections are opened and closed explicitly around each Fill, and the same
            ' SqlConnection object is reopened by every later refill of this table.
            VAMeasureColumnAdapter.Fill(VAMeasureColumnTable)
            VAMeasureColumnAdapter.SelectCommand.Connection.Close()

            VAMeasureAdapter.SelectCommand = New SqlClient.SqlCommand
            VAMeasureAdapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            VAMeasureAdapter.SelectCommand.CommandText = "NHSVAMeasuresWithZero"
            VAMeasureAdapter.SelectCommand.CommandType = CommandType.StoredProcedure
            VAMeasureAdapter.SelectCommand.Connection.Open()
            VAMeasureAdapter.Fill(VAMeasureTable)
            VAMeasureAdapter.SelectCommand.Connection.Close()


            ' ### Get Fields Equipment into datatable ###
            fieldsEquipmentColumnAdapter.SelectCommand = New SqlClient.SqlCommand
            fieldsEquipmentColumnAdapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            fieldsEquipmentColumnAdapter.SelectCommand.CommandText = "NHSFieldsEquipmentWithZero"
            fieldsEquipmentColumnAdapter.SelectCommand.CommandType = CommandType.StoredProcedure
            fieldsEquipmentColumnAdapter.SelectCommand.Connection.Open()
            fieldsEquipmentColumnAdapter.Fill(fieldsEquipmentColumnTable)
            fieldsEquipmentColumnAdapter.SelectCommand.Connection.Close()

            fieldsEquipmentAdapter.SelectCommand = New SqlClient.SqlCommand
            fieldsEquipmentAdapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            fieldsEquipmentAdapter.SelectCommand.CommandText = "NHSFieldsEquipmentWithZero"
            fieldsEquipmentAdapter.SelectCommand.CommandType = CommandType.StoredProcedure
            fieldsEquipmentAdapter.SelectCommand.Connection.Open()
            fieldsEquipmentAdapter.Fill(fieldsEquipmentTable)
            fieldsEquipmentAdapter.SelectCommand.Connection.Close()

            ' ### Get Computers into datatable ###
            computerAdapter.SelectCommand = New SqlClient.SqlCommand
            computerAdapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            computerAdapter.SelectCommand.CommandText = "NHSComputersInOrder"
            computerAdapter.SelectCommand.CommandType = CommandType.StoredProcedure
            computerAdapter.SelectCommand.Connection.Open()
            computerAdapter.Fill(computerTable)
            computerAdapter.SelectCommand.Connection.Close()

            ' ### Fill grid column with combobox ###
            colVAMeasureID.Width = 130
            colVAMeasureID.HeaderText = "VA Measure"
            colVAMeasureID.DataSource = VAMeasureColumnTable
            colVAMeasureID.DisplayMember = "VAMeasureName"
            colVAMeasureID.ValueMember = "NHSVAMeasureID"
            ' Programmatic sort mode stops header clicks from sorting this column.
            colVAMeasureID.SortMode = DataGridViewColumnSortMode.Programmatic
            ' The combo columns are appended after the grid's existing columns;
            ' RedrawComputerDefaultsGrid and the update handler read the VA measure at cell 2 and
            ' the equipment at cell 3, so this add order must stay VA measure first.
            dgvComputerDefaults.Columns.Add(colVAMeasureID)

            colFieldsEquipmentID.Width = 180
            colFieldsEquipmentID.HeaderText = "Fields Equipment"
            colFieldsEquipmentID.DataSource = fieldsEquipmentColumnTable
            colFieldsEquipmentID.DisplayMember = "EquipmentName"
            colFieldsEquipmentID.ValueMember = "NHSFieldsEquipmentID"
            colFieldsEquipmentID.SortMode = DataGridViewColumnSortMode.Programmatic
            dgvComputerDefaults.Columns.Add(colFieldsEquipmentID)

            ' ### Fill Computer Defaults Page comboboxes ###
            cmbVAMeasures.DataSource = VAMeasureTable
            cmbVAMeasures.DisplayMember = "VAMeasureName"
            cmbVAMeasures.ValueMember = "NHSVAMeasureID"
            ' Setting SelectedIndex to 0 throws when the procedure returned no rows, which ends in
            ' the Catch and closes the form.
            cmbVAMeasures.SelectedIndex = 0

            cmbFieldsEquipment.DataSource = fieldsEquipmentTable
            cmbFieldsEquipment.DisplayMember = "EquipmentName"
            cmbFieldsEquipment.ValueMember = "NHSFieldsEquipmentID"
            cmbFieldsEquipment.SelectedIndex = 0

            ' cmbComputers.SelectedValue, a ComputerID, is what btnAddComputerDefaults_Click sends
            ' as @ComputerID.
            cmbComputers.DataSource = computerTable
            cmbComputers.DisplayMember = "ComputerName"
            cmbComputers.ValueMember = "ComputerID"
            cmbComputers.SelectedIndex = 0


            ' Grids are rebuilt last, once every table they depend on is filled and bound; each
            ' successful redraw leaves doUpdate True, so edits are saved from here on.
            RedrawVAMeasuresGrid()
            RedrawFieldsEquipmentGrid()
            RedrawComputerDefaultsGrid()

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to load the maintenance module. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            CloseForm()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds dgvVAMeasures from a direct query instead of binding: each row is added by hand
    ''' with the ID in cell 0, which the update and delete handlers send back, and the name in cell
    ''' 1. An empty result leaves the grid with no data rows.
    ''' </summary>
    Private Sub RedrawVAMeasuresGrid()
        Try
            ' False first, so the CellValueChanged raised by each cell assignment below writes
            ' nothing; three measures mean six assignments, all skipped.
            doUpdate = False

            Dim adapter As New SqlClient.SqlDataAdapter
            Dim localTable As New DataTable

            adapter.SelectCommand = New SqlClient.SqlCommand
            adapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            adapter.SelectCommand.CommandText = "SELECT NHSVAMeasureID, VAMeasureName FROM dbo.NHSVAMeasure"
            adapter.SelectCommand.CommandType = CommandType.Text
            adapter.SelectCommand.Connection.Open()
            adapter.Fill(localTable)
            adapter.SelectCommand.Connection.Close()
            adapter.Dispose()

            ' Clearing first makes the grid hold exactly the rows just read, discarding any edit
            ' that was still in the grid.
            dgvVAMeasures.Rows.Clear()

            If localTable.Rows.Count > 0 Then
                For i As Integer = 0 To localTable.Rows.Count - 1
                    ' Rows.Add returns the new row's index, used here to fetch that row and set
                    ' its cells.
                    Dim newRow As DataGridViewRow = dgvVAMeasures.Rows(dgvVAMeasures.Rows.Add)
                    newRow.Cells(0).Value = localTable.Rows(i).Item("NHSVAMeasureID")
                    newRow.Cells(1).Value = localTable.Rows(i).Item("VAMeasureName")
                Next
            End If

            localTable.Dispose()
            ' Reached only when the whole rebuild succeeds; when an exception skips it, doUpdate
            ' stays False until a later redraw completes.
            doUpdate = True
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to load the VA measures. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The form closes only if no grid's current row is dirty; otherwise CloseForm shows
            ' its notice and the form stays open.
            CloseForm()
        End Try

    End Sub

    ''' <summary>
    ''' Same rebuild as RedrawVAMeasuresGrid for dgvFieldsEquipment: cell 0 holds
    ''' NHSFieldsEquipmentID, cell 1 the equipment name, with doUpdate False throughout.
    ''' </summary>
    Private Sub RedrawFieldsEquipmentGrid()
        Try
            doUpdate = False

            Dim adapter As New SqlClient.SqlDataAdapter
            Dim localTable As New DataTable

            adapter.SelectCommand = New SqlClient.SqlCommand
            adapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            adapter.SelectCommand.CommandText = "SELECT NHSFieldsEquipmentID, EquipmentName FROM dbo.NHSFieldsEquipment"
            adapter.SelectCommand.CommandType = CommandType.Text
            adapter.SelectCommand.Connection.Open()
            adapter.Fill(localTable)
            adapter.SelectCommand.Connection.Close()
            adapter.Dispose()

            dgvFieldsEquipment.Rows.Clear()

            If localTable.Rows.Count > 0 Then
                For i As Integer = 0 To localTable.Rows.Count - 1
                    Dim newRow As DataGridViewRow = dgvFieldsEquipment.Rows(dgvFieldsEquipment.Rows.Add)
                    newRow.Cells(0).Value = localTable.Rows(i).Item("NHSFieldsEquipmentID")
                    newRow.Cells(1).Value = localTable.Rows(i).Item("EquipmentName")
                Next
            End If

            localTable.Dispose()
            doUpdate = True
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to load the fields equipment. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            CloseForm()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds dgvComputerDefaults from NHSGetComputerDefaults, whose result must have the columns
    ''' NHSComputerDefaultID, ComputerName, NHSVAMeasureID and NHSFieldsEquipmentID; a missing
    ''' column makes Item throw and the form closes. The combo tables must already be filled, as
    ''' Maintenance_Load ensures.
    ''' </summary>
    Private Sub RedrawComputerDefaultsGrid()
        Try
            doUpdate = False

            Dim adapter As New SqlClient.SqlDataAdapter
            Dim localTable As New DataTable

            adapter.SelectCommand = New SqlClient.SqlCommand
            adapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            adapter.SelectCommand.CommandText = "NHSGetComputerDefaults"
            adapter.SelectCommand.CommandType = CommandType.StoredProcedure
            adapter.SelectCommand.Connection.Open()
            adapter.Fill(localTable)
            adapter.SelectCommand.Connection.Close()
            adapter.Dispose()

            dgvComputerDefaults.Rows.Clear()

            If localTable.Rows.Count > 0 Then
                For i As Integer = 0 To localTable.Rows.Count - 1
                    Dim newRow As DataGridViewRow = dgvComputerDefaults.Rows(dgvComputerDefaults.Rows.Add)
                    ' Cell 0 keeps the default's ID, which the delete and update handlers send
                    ' back as @NHSComputerDefaultID.
                    newRow.Cells(0).Value = localTable.Rows(i).Item("NHSComputerDefaultID")
                    newRow.Cells(1).Value = localTable.Rows(i).Item("ComputerName")
                    ' The value must match an NHSVAMeasureID in VAMeasureColumnTable, or the combo cell
                    ' cannot show it and the grid raises DataError. A DBNull here throws in CInt
                    ' and abandons the rest of the redraw.
                    newRow.Cells(2).Value = CInt(localTable.Rows(i).Item("NHSVAMeasureID"))
                    ' As above, the value must match an NHSFieldsEquipmentID in
                    ' fieldsEquipmentColumnTable.
                    newRow.Cells(3).Value = CInt(localTable.Rows(i).Item("NHSFieldsEquipmentID"))
                Next
            End If

            localTable.Dispose()
            doUpdate = True
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to load the computer defaults. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            CloseForm()
        End Try
    End Sub

    ''' <summary>
    ''' Raised after the grid has already removed the row. Rebuilding from the database makes the
    ''' grid show what the table holds once UserDeletingRow's procedure has run, so a row the server
    ''' kept comes back.
    ''' </summary>
    Private Sub dgvComputerDefaults_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvComputerDefaults.UserDeletedRow
        RedrawComputerDefaultsGrid()
    End Sub

    ''' <summary>
    ''' Same rebuild after deletion for fields equipment; equipment the code reported as in use
    ''' reappears here.
    ''' </summary>
    Private Sub dgvFieldsEquipment_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvFieldsEquipment.UserDeletedRow
        RedrawFieldsEquipmentGrid()
    End Sub

    ''' <summary>
    ''' Same rebuild after deletion for VA measures, restoring any measure still held in the table.
    ''' </summary>
    Private Sub dgvVAMeasures_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvVAMeasures.UserDeletedRow
        RedrawVAMeasuresGrid()
    End Sub

    ''' <summary>
    ''' Deletes the default in the database before the grid removes the row. The adapter only
    ''' carries the command, which runs through ExecuteNonQuery with no result read. If cell 0 is
    ''' empty or DBNull, CInt throws, the error is shown, and the grid still removes the row until
    ''' the UserDeletedRow redraw brings back whatever the table holds.
    ''' </summary>
    Private Sub dgvComputerDefaults_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvComputerDefaults.UserDeletingRow
        Try
            Dim adapter As New SqlClient.SqlDataAdapter

            adapter.DeleteCommand = New SqlClient.SqlCommand
            adapter.DeleteCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            adapter.DeleteCommand.CommandText = "NHSDeleteComputerDefault"
            adapter.DeleteCommand.CommandType = CommandType.StoredProcedure
            adapter.DeleteCommand.Connection.Open()
            adapter.DeleteCommand.Parameters.AddWithValue("@NHSComputerDefaultID", CInt(e.Row.Cells(0).Value))
            adapter.DeleteCommand.ExecuteNonQuery()
            adapter.DeleteCommand.Connection.Close()
            adapter.Dispose()

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to delete a computer default. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Calls NHSDeleteFieldsEquipment with the row's ID and reads the first cell of the returned
    ''' table as a flag; the code treats True as the equipment being in use and only shows a
    ''' message. e.Cancel is left alone, so the grid removes the row either way and the
    ''' UserDeletedRow redraw decides what remains shown.
    ''' </summary>
    Private Sub dgvFieldsEquipment_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvFieldsEquipment.UserDeletingRow
        Try
            Dim localTable As New DataTable
            Dim adapter As New SqlClient.SqlDataAdapter

            ' ### Check if equipment is in use in computer defaults table ###
            adapter.SelectCommand = New SqlClient.SqlCommand
            adapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            adapter.SelectCommand.CommandText = "NHSDeleteFieldsEquipment"
            adapter.SelectCommand.CommandType = CommandType.StoredProcedure
            adapter.SelectCommand.Connection.Open()
            adapter.SelectCommand.Parameters.AddWithValue("@NHSFieldsEquipmentID", CInt(e.Row.Cells(0).Value))
            adapter.Fill(localTable)
            adapter.SelectCommand.Connection.Close()
            adapter.Dispose()


            ' An empty result makes Rows(0) throw and a DBNull first cell makes CBool throw; both
            ' end in the Catch with the generic error and no refill.
            If CBool(localTable.Rows(0)(0)) Then
                ' ### Deletion is not allowed ###
                MessageBox.Show("This equipment cannot be deleted, as it is in use as a default for a computer.", "Equipment in Use", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' ### Delete is performed, update fields equipment combobox ###
                fieldsEquipmentAdapter.SelectCommand.Connection.Open()
                fieldsEquipmentTable.Clear()
                fieldsEquipmentAdapter.Fill(fieldsEquipmentTable)
                fieldsEquipmentAdapter.SelectCommand.Connection.Close()

                ' The column table is refilled as well, so the combo column of dgvComputerDefaults
                ' offers the same equipment as cmbFieldsEquipment.
                fieldsEquipmentColumnAdapter.SelectCommand.Connection.Open()
                fieldsEquipmentColumnTable.Clear()
                fieldsEquipmentColumnAdapter.Fill(fieldsEquipmentColumnTable)
                fieldsEquipmentColumnAdapter.SelectCommand.Connection.Close()
            End If

            localTable.Dispose()

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to delete a computer default. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same check-then-refill pattern as the fields equipment deletion, using NHSDeleteVAMeasure
    ''' and the two VA measure tables; a True first cell is treated as the measure being in use.
    ''' </summary>
    Private Sub dgvVAMeasures_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvVAMeasures.UserDeletingRow
        Try
            Dim localTable As New DataTable
            Dim adapter As New SqlClient.SqlDataAdapter

            ' ### Check if VA Measure is in use in computer defaults table ###
            adapter.SelectCommand = New SqlClient.SqlCommand
            adapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            adapter.SelectCommand.CommandText = "NHSDeleteVAMeasure"
            adapter.SelectCommand.CommandType = CommandType.StoredProcedure
            adapter.SelectCommand.Connection.Open()
            adapter.SelectCommand.Parameters.AddWithValue("@NHSVAMeasureID", CInt(e.Row.Cells(0).Value))
            adapter.Fill(localTable)
            adapter.SelectCommand.Connection.Close()
            adapter.Dispose()

            If CBool(localTable.Rows(0)(0)) Then
                ' ### Deletion is not allowed ###
                MessageBox.Show("This VA measure cannot be deleted, as it is in use as a default for a computer.", "VA Measure in Use", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' ### Delete is performed, update VA measure combobox ###
                VAMeasureAdapter.SelectCommand.Connection.Open()
                VAMeasureTable.Clear()
                VAMeasureAdapter.Fill(VAMeasureTable)
                VAMeasureAdapter.SelectCommand.Connection.Close()

                ' Both VA measure tables are refilled so the combo column and cmbVAMeasures drop
                ' the measure together.
                VAMeasureColumnAdapter.SelectCommand.Connection.Open()
                VAMeasureColumnTable.Clear()
                VAMeasureColumnAdapter.Fill(VAMeasureColumnTable)
                VAMeasureColumnAdapter.SelectCommand.Connection.Close()
            End If

            localTable.Dispose()

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to delete a VA measure. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the current row's ID, VA measure ID and equipment ID to NHSUpdateComputerDefault
    ''' whenever any of its cells changes outside a redraw. It reads CurrentRow rather than
    ''' e.RowIndex, relying on the changed cell being in the current row as it is for the user's own
    ''' edits. No result is read; on any exception the grid is rebuilt from the database, dropping
    ''' the unsaved value.
    ''' </summary>
    Private Sub dgvComputerDefaults_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvComputerDefaults.CellValueChanged
        Try
            If doUpdate Then
                Dim adapter As New SqlClient.SqlDataAdapter

                adapter.UpdateCommand = New SqlClient.SqlCommand
                adapter.UpdateCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
                adapter.UpdateCommand.CommandText = "NHSUpdateComputerDefault"
                adapter.UpdateCommand.CommandType = CommandType.StoredProcedure
                adapter.UpdateCommand.Connection.Open()
                adapter.UpdateCommand.Parameters.AddWithValue("@NHSComputerDefaultID", dgvComputerDefaults.CurrentRow.Cells(0).Value)
                adapter.UpdateCommand.Parameters.AddWithValue("@NHSVAMeasureID", dgvComputerDefaults.CurrentRow.Cells(2).Value)
                adapter.UpdateCommand.Parameters.AddWithValue("@NHSFieldsEquipmentID", dgvComputerDefaults.CurrentRow.Cells(3).Value)
                adapter.UpdateCommand.ExecuteNonQuery()
                adapter.UpdateCommand.Connection.Close()
                adapter.Dispose()
            End If

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to update a computer default. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            RedrawComputerDefaultsGrid()
        End Try
    End Sub

    ''' <summary>
    ''' Sends the row's ID and new name to NHSUpdateFieldsEquipment and reads the first result cell
    ''' as a flag. True is treated as the name being taken, so the grid is rebuilt and the cell
    ''' shows the stored name again; False refills both cached tables so the new name appears in the
    ''' combo column and in cmbFieldsEquipment.
    ''' </summary>
    Private Sub dgvFieldsEquipment_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvFieldsEquipment.CellValueChanged
        Try
            If doUpdate Then
                Dim localTable As New DataTable
                Dim adapter As New SqlClient.SqlDataAdapter

                adapter.SelectCommand = New SqlClient.SqlCommand
                adapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
                adapter.SelectCommand.CommandText = "NHSUpdateFieldsEquipment"
                adapter.SelectCommand.CommandType = CommandType.StoredProcedure
                adapter.SelectCommand.Connection.Open()
                adapter.SelectCommand.Parameters.AddWithValue("@NHSFieldsEquipmentID", dgvFieldsEquipment.CurrentRow.Cells(0).Value)
                adapter.SelectCommand.Parameters.AddWithValue("@EquipmentName", dgvFieldsEquipment.CurrentRow.Cells(1).Value)
                adapter.Fill(localTable)
                adapter.SelectCommand.Connection.Close()
                adapter.Dispose()

                If CBool(localTable.Rows(0)(0)) Then
                    ' ### Equipment name is already in use ###
                    MessageBox.Show("This fields equipment cannot be updated, as there is already a piece of equipment with this name.", "Equipment Name in Use", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    RedrawFieldsEquipmentGrid()
                Else
                    ' ### Update is successful, values not in use ###
                    ' Update fields equipment combobox
                    fieldsEquipmentAdapter.SelectCommand.Connection.Open()
                    fieldsEquipmentTable.Clear()
                    fieldsEquipmentAdapter.Fill(fieldsEquipmentTable)
                    fieldsEquipmentAdapter.SelectCommand.Connection.Close()

                    fieldsEquipmentColumnAdapter.SelectCommand.Connection.Open()
                    fieldsEquipmentColumnTable.Clear()
                    fieldsEquipmentColumnAdapter.Fill(fieldsEquipmentColumnTable)
                    fieldsEquipmentColumnAdapter.SelectCommand.Connection.Close()
                End If

                localTable.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to update a fields equipment. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            RedrawFieldsEquipmentGrid()
        End Try
    End Sub

    ''' <summary>
    ''' Same flag-driven flow as dgvFieldsEquipment_CellValueChanged, with NHSUpdateVAMeasure, the
    ''' measure name in cell 1 and the two VA measure tables.
    ''' </summary>
    Private Sub dgvVAMeasures_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvVAMeasures.CellValueChanged
        Try
            If doUpdate Then
                Dim localTable As New DataTable
                Dim adapter As New SqlClient.SqlDataAdapter

                adapter.SelectCommand = New SqlClient.SqlCommand
                adapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
                adapter.SelectCommand.CommandText = "NHSUpdateVAMeasure"
                adapter.SelectCommand.CommandType = CommandType.StoredProcedure
                adapter.SelectCommand.Connection.Open()
                adapter.SelectCommand.Parameters.AddWithValue("@NHSVAMeasureID", dgvVAMeasures.CurrentRow.Cells(0).Value)
                adapter.SelectCommand.Parameters.AddWithValue("@VAMeasureName", dgvVAMeasures.CurrentRow.Cells(1).Value)
                adapter.Fill(localTable)
                adapter.SelectCommand.Connection.Close()
                adapter.Dispose()

                If CBool(localTable.Rows(0)(0)) Then
                    ' ### VA Measure name is already in use ###
                    MessageBox.Show("This VA measure cannot be updated, as there is already a measure with this name.", "VA Measure Name in Use", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    RedrawVAMeasuresGrid()
                Else
                    ' ### Update is successful, values not in use ###
                    ' Update VA Measure combobox
                    VAMeasureAdapter.SelectCommand.Connection.Open()
                    VAMeasureTable.Clear()
                    VAMeasureAdapter.Fill(VAMeasureTable)
                    VAMeasureAdapter.SelectCommand.Connection.Close()

                    VAMeasureColumnAdapter.SelectCommand.Connection.Open()
                    VAMeasureColumnTable.Clear()
                    VAMeasureColumnAdapter.Fill(VAMeasureColumnTable)
                    VAMeasureColumnAdapter.SelectCommand.Connection.Close()
                End If

                localTable.Dispose()
            End If
        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to update a VA measure. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            RedrawVAMeasuresGrid()
        End Try
    End Sub

    ''' <summary>
    ''' Creates a default from the three comboboxes' SelectedValue; their Validating handlers reset
    ''' an index of -1 to 0 when focus leaves, so each value comes from a bound row. A True first
    ''' result cell is treated as the computer already having a default. Only the computer defaults
    ''' grid is rebuilt on success, as no cached list changes.
    ''' </summary>
    Private Sub btnAddComputerDefaults_Click(sender As Object, e As EventArgs) Handles btnAddComputerDefaults.Click
        Try
            Dim adapter As New SqlClient.SqlDataAdapter
            Dim localTable As New DataTable

            adapter.SelectCommand = New SqlClient.SqlCommand
            adapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            adapter.SelectCommand.CommandText = "NHSCreateComputerDefault"
            adapter.SelectCommand.CommandType = CommandType.StoredProcedure
            adapter.SelectCommand.Connection.Open()
            adapter.SelectCommand.Parameters.AddWithValue("@ComputerID", cmbComputers.SelectedValue)
            adapter.SelectCommand.Parameters.AddWithValue("@NHSVAMeasureID", cmbVAMeasures.SelectedValue)
            adapter.SelectCommand.Parameters.AddWithValue("@NHSFieldsEquipmentID", cmbFieldsEquipment.SelectedValue)
            adapter.Fill(localTable)
            adapter.SelectCommand.Connection.Close()
            adapter.Dispose()

            ' Rows(0) throws on an empty result and CBool on DBNull; the Catch then rebuilds the
            ' grid.
            If CBool(localTable.Rows(0)(0)) Then
                ' ### Computer is already in use ###
                MessageBox.Show("This computer default cannot be created, as there is already an entry for this computer.", "Computer in Use", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' ### Create is successful, values not in use ###
                ' Update computer defaults grid
                RedrawComputerDefaultsGrid()
            End If

            localTable.Dispose()

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to create a computer default. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            RedrawComputerDefaultsGrid()
        End Try
    End Sub

    ''' <summary>
    ''' Creates equipment named by txtFieldsEquipment.Text, sent as typed. The grid is rebuilt and
    ''' both cached tables refilled on success, and the text box is cleared only then, so a refused
    ''' name stays in the box.
    ''' </summary>
    Private Sub btnAddFieldsEquipment_Click(sender As Object, e As EventArgs) Handles btnAddFieldsEquipment.Click
        Try
            Dim adapter As New SqlClient.SqlDataAdapter
            Dim localTable As New DataTable

            adapter.SelectCommand = New SqlClient.SqlCommand
            adapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            adapter.SelectCommand.CommandText = "NHSCreateFieldsEquipment"
            adapter.SelectCommand.CommandType = CommandType.StoredProcedure
            adapter.SelectCommand.Connection.Open()
            adapter.SelectCommand.Parameters.AddWithValue("@EquipmentName", txtFieldsEquipment.Text)
            adapter.Fill(localTable)
            adapter.SelectCommand.Connection.Close()
            adapter.Dispose()

            If CBool(localTable.Rows(0)(0)) Then
                ' ### Equipment name is already in use ###
                MessageBox.Show("This fields equipment cannot be created, as there is already a piece of equipment with this name.", "Equipment Name in Use", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' ### Create is successful, values not in use ###
                ' Update fields equipment grid and combobox
                RedrawFieldsEquipmentGrid()
                txtFieldsEquipment.Text = ""

                ' Refilling both tables keeps the new equipment selectable in cmbFieldsEquipment
                ' and in the grid's combo column.
                fieldsEquipmentAdapter.SelectCommand.Connection.Open()
                fieldsEquipmentTable.Clear()
                fieldsEquipmentAdapter.Fill(fieldsEquipmentTable)
                fieldsEquipmentAdapter.SelectCommand.Connection.Close()

                fieldsEquipmentColumnAdapter.SelectCommand.Connection.Open()
                fieldsEquipmentColumnTable.Clear()
                fieldsEquipmentColumnAdapter.Fill(fieldsEquipmentColumnTable)
                fieldsEquipmentColumnAdapter.SelectCommand.Connection.Close()
            End If

            localTable.Dispose()

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to create a fields equipment. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            RedrawFieldsEquipmentGrid()
        End Try
    End Sub

    ''' <summary>
    ''' Same create flow as btnAddFieldsEquipment_Click, with NHSCreateVAMeasure, txtVAMeasures.Text
    ''' and the two VA measure tables.
    ''' </summary>
    Private Sub btnAddVAMeasures_Click(sender As Object, e As EventArgs) Handles btnAddVAMeasures.Click
        Try
            Dim adapter As New SqlClient.SqlDataAdapter
            Dim localTable As New DataTable

            adapter.SelectCommand = New SqlClient.SqlCommand
            adapter.SelectCommand.Connection = New SqlClient.SqlConnection(utilitiesConnString)
            adapter.SelectCommand.CommandText = "NHSCreateVAMeasure"
            adapter.SelectCommand.CommandType = CommandType.StoredProcedure
            adapter.SelectCommand.Connection.Open()
            adapter.SelectCommand.Parameters.AddWithValue("@VAMeasureName", txtVAMeasures.Text)
            adapter.Fill(localTable)
            adapter.SelectCommand.Connection.Close()
            adapter.Dispose()

            If CBool(localTable.Rows(0)(0)) Then
                ' ### VA Measure name is already in use ###
                MessageBox.Show("This VA measure cannot be created, as there is already a measure with this name.", "VA Measure Name in Use", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' ### Create is successful, values not in use ###
                ' Update VA Measure grid and combobox
                RedrawVAMeasuresGrid()
                txtVAMeasures.Text = ""

                VAMeasureAdapter.SelectCommand.Connection.Open()
                VAMeasureTable.Clear()
                VAMeasureAdapter.Fill(VAMeasureTable)
                VAMeasureAdapter.SelectCommand.Connection.Close()

                ' The column table is refilled too so the new measure can be chosen in
                ' dgvComputerDefaults.
                VAMeasureColumnAdapter.SelectCommand.Connection.Open()
                VAMeasureColumnTable.Clear()
                VAMeasureColumnAdapter.Fill(VAMeasureColumnTable)
                VAMeasureColumnAdapter.SelectCommand.Connection.Close()
            End If

            localTable.Dispose()

        Catch ex As Exception
            MessageBox.Show("An unexpected error occurred when attempting to create a VA measure. Please try again, or if the error persists, contact cydeTo support for assistance." + vbLf + vbLf + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            RedrawVAMeasuresGrid()
        End Try
    End Sub

    ''' <summary>
    ''' An index of -1, as when typed text matches no item, is set back to the first item when focus
    ''' leaves, so btnAddComputerDefaults_Click reads a ComputerID from a bound row. Index 0 exists
    ''' here because Load's own SelectedIndex = 0 would have failed on an empty list.
    ''' </summary>
    Private Sub cmbComputers_Validating(sender As Object, e As CancelEventArgs) Handles cmbComputers.Validating
        If cmbComputers.SelectedIndex < 0 Then
            cmbComputers.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbVAMeasures_Validating(sender As Object, e As CancelEventArgs) Handles cmbVAMeasures.Validating
        If cmbVAMeasures.SelectedIndex < 0 Then
            cmbVAMeasures.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmbFieldsEquipment_Validating(sender As Object, e As CancelEventArgs) Handles cmbFieldsEquipment.Validating
        If cmbFieldsEquipment.SelectedIndex < 0 Then
            cmbFieldsEquipment.SelectedIndex = 0
        End If
    End Sub
End Class
