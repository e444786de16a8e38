Imports System.Reflection
Imports flashRelease.GalnoNex.ZENVITECGrid

Public Class DateColumnTests
    <Fact>
    Public Sub APickedDateAndTheNullEntryAreCommitted()
        Dim table As New DataTable("Dates")
        table.Columns.Add("When", GetType(DateTime))
        table.Rows.Add(New Object() {New DateTime(2024, 3, 5)})
        table.Rows.Add(New Object() {New DateTime(2020, 12, 31)})
        Using f As New Form, grid As New DataGrid
            grid.Dock = DockStyle.Fill
            f.Controls.Add(grid)
            Dim column As New CGridDateTimePickerStyle("When", 120, False, "When", DateTimePickerFormat.Short, "dd/MM/yyyy", "")
            Dim style As DataGridTableStyle = CGrid.GetTableStyle(table)
            CGrid.AddColumn(style, column)
            CGrid.SetGridStyle(grid, table, style)
            f.Show()
            ' Lets the shown form lay out the grid before a current cell is set.
            Application.DoEvents()

            ' A date picked in the cell's picker goes to the row when the user moves on.
            grid.CurrentCell = New DataGridCell(0, 0)
            ' Making a date cell current is what brings up the column's picker.
            Assert.True(column.TimePicker.Visible)
            column.TimePicker.Value = New DateTime(2026, 12, 16)
            ' Leaving row 0 commits the picked value; the assertion reads the DataTable, so it
            ' checks the bound data and not just the cell shown.
            grid.CurrentCell = New DataGridCell(1, 0)
            Assert.Equal(New DateTime(2026, 12, 16), table.Rows(0)(0))

            ' The null entry (Ctrl+0) gives MinDate, which goes to the row as DBNull.
            GetType(DataGrid).GetMethod("ProcessGridKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {New KeyEventArgs(Keys.Control Or Keys.D0)})
            ' Moving away commits row 1, which must then hold DBNull and not a date.
            grid.CurrentCell = New DataGridCell(0, 0)
            Assert.Equal(DBNull.Value, table.Rows(1)(0))
        End Using
    End Sub
End Class
