Namespace GalnoNex.ZENVITECGrid
''' <summary>
''' Shared helpers that build a DataGrid from a DataTable with the column styles of this folder
''' and tell which cell the user clicked.
''' </summary>
Public Class CGrid

    Public Shared Sub ClearTableStyles(ByVal grid As DataGrid)
        grid.TableStyles.Clear()
    End Sub

    ''' <summary>
    ''' A new table style mapped to the table, with no columns yet.
    ''' </summary>
    Public Shared Function GetTableStyle(ByVal table As DataTable) As DataGridTableStyle
        Dim ts As New DataGridTableStyle
        ts.MappingName = table.TableName
        Return ts
    End Function

    Public Shared Sub AddColumn(ByVal tableStyle As DataGridTableStyle, ByVal columnStyle As DataGridColumnStyle)
        tableStyle.GridColumnStyles.Add(columnStyle)
    End Sub

    Public Shared Sub AddRowToTable(ByVal table As DataTable, ByVal values() As Object)
        table.Rows.Add(values)
    End Sub

    ''' <summary>
    ''' Puts the style in force and binds the grid to the table.
    ''' </summary>
    Public Shared Sub SetGridStyle(ByVal grid As DataGrid, ByVal table As DataTable, ByVal tableStyle As DataGridTableStyle)
        grid.TableStyles.Add(tableStyle)
        grid.DataSource = table
    End Sub

    ''' <summary>
    ''' Returns the row of the cell under the mouse pointer, which is the cell the user just
    ''' clicked, with that column's MappingName and the cell's value; -1 when the pointer is not
    ''' on a cell. With selectRow the row is also selected.
    ''' </summary>
    Public Shared Function GetClickedCellAndRow(ByVal table As DataTable, ByVal grid As DataGrid, ByRef colName As String, ByRef value As Object, ByVal selectRow As Boolean) As Integer
        Dim hit As DataGrid.HitTestInfo = grid.HitTest(grid.PointToClient(Control.MousePosition))
        If hit.Type <> DataGrid.HitTestType.Cell Then
            Return -1
        End If
        colName = grid.TableStyles(table.TableName).GridColumnStyles(hit.Column).MappingName
        value = grid.Item(hit.Row, hit.Column)
        If selectRow Then
            grid.Select(hit.Row)
        End If
        Return hit.Row
    End Function

    ''' <summary>
    ''' When the mouse event hit a cell of the check column colName, which stands at position
    ''' checkColumn in the grid, flips that cell, gives its new state in checkedValue and returns
    ''' its row; elsewhere returns -1 and changes nothing. With selectRow the row is also selected.
    ''' </summary>
    Public Shared Function SelectCheckBoxRow(ByVal table As DataTable, ByVal grid As DataGrid, ByVal e As MouseEventArgs, ByVal colName As String, ByRef checkedValue As Boolean, ByVal checkColumn As Integer, ByVal selectRow As Boolean) As Integer
        Dim hit As DataGrid.HitTestInfo = grid.HitTest(e.X, e.Y)
        If hit.Type <> DataGrid.HitTestType.Cell OrElse hit.Column <> checkColumn _
           OrElse grid.TableStyles(table.TableName).GridColumnStyles(checkColumn).MappingName <> colName Then
            Return -1
        End If
        checkedValue = Not CBool(grid.Item(hit.Row, checkColumn))
        grid.Item(hit.Row, checkColumn) = checkedValue
        If selectRow Then
            grid.Select(hit.Row)
        End If
        Return hit.Row
    End Function

End Class
End Namespace
