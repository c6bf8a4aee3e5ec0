Imports NHSReferrals

Public Class MaintenanceTests

    ''' <summary>
    ''' Finds a row by the text in its second cell. First throws when no row matches, so a missing
    ''' name fails the test right here rather than at a later assert.
    ''' </summary>
    Private Shared Function RowOf(grid As DataGridView, name As String) As Integer
        Return grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(1).Value) = name).Index
    End Function

    ''' <summary>
    ''' In every grid these tests use, the second cell holds the name, and in the computer-defaults
    ''' grid that name is the computer name.
    ''' </summary>
    Private Shared Function Names(grid As DataGridView) As List(Of String)
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(1).Value)).ToList()
    End Function

    <Fact>
    Public Sub VAMeasuresAreAddedRenamedAndDeleted()
        Dim frm As New Maintenance(Site.Start())
        frm.Show()
        ' A random six-character suffix keeps each run's name new, so rows left by an earlier run
        ' cannot trip the duplicate check or the counts below.
        Dim name As String = "V" & Guid.NewGuid().ToString("N").Substring(0, 6)

        frm.txtVAMeasures.Text = name
        Ui.Click(frm.btnAddVAMeasures)
        Assert.Contains(name, Names(frm.dgvVAMeasures))
        ' After a successful add, the text box is emptied and the new name is offered in the
        ' computer-defaults combo as well as listed in the grid.
        Assert.Equal("", frm.txtVAMeasures.Text)
        Assert.Contains(name, frm.cmbVAMeasures.Items.Cast(Of Data.DataRowView)().Select(Function(r) CStr(r("VAMeasureName"))))

        Ui.EditCell(frm.dgvVAMeasures, RowOf(frm.dgvVAMeasures, name), 1, name & "R")
        ' The rename is checked in the database itself, so an edit that changed only the grid cell
        ' would fail here.
        Assert.Equal(1, Query("SELECT COUNT(*) FROM dbo.NHSVAMeasure WHERE VAMeasureName = @p0", name & "R").Rows(0)(0))

        Ui.DeleteRow(frm.dgvVAMeasures, RowOf(frm.dgvVAMeasures, name & "R"))
        Assert.DoesNotContain(name & "R", Names(frm.dgvVAMeasures))
        Assert.Equal(0, Query("SELECT COUNT(*) FROM dbo.NHSVAMeasure WHERE VAMeasureName = @p0", name & "R").Rows(0)(0))
        ' Ui.Messages gathers the messages the form showed, and none may appear on this successful
        ' path.
        Assert.Empty(Ui.Messages)
        Ui.Click(frm.btnExit)
    End Sub

    <Fact>
    Public Sub VAMeasureDuplicatesAndMeasuresInUseAreRefused()
        Dim frm As New Maintenance(Site.Start())
        frm.Show()
        ' The row count is taken before the refused actions, so the later assert can show that
        ' none of them added or removed a row.
        Dim count As Integer = frm.dgvVAMeasures.Rows.Count

        ' These are three refusals in a row: adding an existing name, renaming LogMAR to that
        ' name, and deleting Snellen, which is in use as a computer default. The messages must
        ' come in that order.
        frm.txtVAMeasures.Text = "Snellen"
        Ui.Click(frm.btnAddVAMeasures)
        Ui.EditCell(frm.dgvVAMeasures, RowOf(frm.dgvVAMeasures, "LogMAR"), 1, "Snellen")
        Ui.DeleteRow(frm.dgvVAMeasures, RowOf(frm.dgvVAMeasures, "Snellen"))

        Assert.Equal({"This VA measure cannot be created, as there is already a measure with this name.",
                      "This VA measure cannot be updated, as there is already a measure with this name.",
                      "This VA measure cannot be deleted, as it is in use as a default for a computer."}, Ui.Messages)
        ' A refused add leaves the typed name in the box, unlike a successful one, and the refused
        ' rename leaves LogMAR under its old name.
        Assert.Equal("Snellen", frm.txtVAMeasures.Text)
        Assert.Equal(count, frm.dgvVAMeasures.Rows.Count)
        Assert.Contains("LogMAR", Names(frm.dgvVAMeasures))
        Assert.Contains("Snellen", Names(frm.dgvVAMeasures))
        Ui.Click(frm.btnExit)
    End Sub

    <Fact>
    Public Sub FieldsEquipmentIsAddedRenamedAndDeleted()
        Dim frm As New Maintenance(Site.Start())
        frm.Show()
        Dim name As String = "F" & Guid.NewGuid().ToString("N").Substring(0, 6)

        frm.txtFieldsEquipment.Text = name
        Ui.Click(frm.btnAddFieldsEquipment)
        Assert.Contains(name, Names(frm.dgvFieldsEquipment))
        Assert.Contains(name, frm.cmbFieldsEquipment.Items.Cast(Of Data.DataRowView)().Select(Function(r) CStr(r("EquipmentName"))))

        Ui.EditCell(frm.dgvFieldsEquipment, RowOf(frm.dgvFieldsEquipment, name), 1, name & "R")
        Assert.Equal(1, Query("SELECT COUNT(*) FROM dbo.NHSFieldsEquipment WHERE EquipmentName = @p0", name & "R").Rows(0)(0))

        Ui.DeleteRow(frm.dgvFieldsEquipment, RowOf(frm.dgvFieldsEquipment, name & "R"))
        Assert.DoesNotContain(name & "R", Names(frm.dgvFieldsEquipment))
        Assert.Equal(0, Query("SELECT COUNT(*) FROM dbo.NHSFieldsEquipment WHERE EquipmentName = @p0", name & "R").Rows(0)(0))
        Assert.Empty(Ui.Messages)
        Ui.Click(frm.btnExit)
    End Sub

    <Fact>
    Public Sub FieldsEquipmentDuplicatesAndEquipmentInUseAreRefused()
        Dim frm As New Maintenance(Site.Start())
        frm.Show()

        ' These are the same three refusals for equipment, with Henson and Humphrey as the names
        ' that already exist.
        frm.txtFieldsEquipment.Text = "Humphrey"
        Ui.Click(frm.btnAddFieldsEquipment)
        Ui.EditCell(frm.dgvFieldsEquipment, RowOf(frm.dgvFieldsEquipment, "Henson"), 1, "Humphrey")
        Ui.DeleteRow(frm.dgvFieldsEquipment, RowOf(frm.dgvFieldsEquipment, "Humphrey"))

        Assert.Equal({"This fields equipment cannot be created, as there is already a piece of equipment with this name.",
                      "This fields equipment cannot be updated, as there is already a piece of equipment with this name.",
                      "This equipment cannot be deleted, as it is in use as a default for a computer."}, Ui.Messages)
        Assert.Contains("Henson", Names(frm.dgvFieldsEquipment))
        Assert.Contains("Humphrey", Names(frm.dgvFieldsEquipment))
        Ui.Click(frm.btnExit)
    End Sub

    <Fact>
    Public Sub ComputerDefaultsAreAddedChangedAndDeletedOnePerComputer()
        Dim frm As New Maintenance(Site.Start())
        frm.Show()

        ' Text is set before SelectedIndex. The second identical click must be refused, because
        ' only one default per computer is allowed.
        frm.cmbComputers.Text = "RECEPTION-PC"
        frm.cmbComputers.SelectedIndex = frm.cmbComputers.FindStringExact("RECEPTION-PC")
        frm.cmbVAMeasures.SelectedIndex = frm.cmbVAMeasures.FindStringExact("LogMAR")
        frm.cmbFieldsEquipment.SelectedIndex = frm.cmbFieldsEquipment.FindStringExact("Henson")
        Ui.Click(frm.btnAddComputerDefaults)
        Ui.Click(frm.btnAddComputerDefaults)
        Assert.Equal({"This computer default cannot be created, as there is already an entry for this computer."}, Ui.Messages)

        Dim row As Integer = RowOf(frm.dgvComputerDefaults, "RECEPTION-PC")
        Dim id As Integer = CInt(frm.dgvComputerDefaults.Rows(row).Cells(0).Value)
        ' The stored ids are read back by the row's own id, so each call shows the current
        ' database state after an edit.
        Dim stored As Func(Of Data.DataRow) = Function() Query("SELECT NHSVAMeasureID, NHSFieldsEquipmentID FROM dbo.NHSComputerDefault WHERE NHSComputerDefaultID = @p0", id).Rows(0)
        ' The expected ids say that LogMAR and Henson each hold id 2 in their tables.
        Assert.Equal({2, 2}, stored().ItemArray.Select(Function(v) CInt(v)))

        ' Setting the third cell to 1 must change only the VA measure id and leave the equipment
        ' id at 2.
        Ui.EditCell(frm.dgvComputerDefaults, row, 2, 1)
        Assert.Equal({1, 2}, stored().ItemArray.Select(Function(v) CInt(v)))

        Ui.DeleteRow(frm.dgvComputerDefaults, row)
        Assert.DoesNotContain("RECEPTION-PC", Names(frm.dgvComputerDefaults))
        Assert.Equal(0, Query("SELECT COUNT(*) FROM dbo.NHSComputerDefault WHERE NHSComputerDefaultID = @p0", id).Rows(0)(0))
        ' Only the duplicate refusal from the start is allowed, so the edit and the delete must
        ' have raised no message.
        Assert.Single(Ui.Messages)
        Ui.Click(frm.btnExit)
    End Sub

End Class
