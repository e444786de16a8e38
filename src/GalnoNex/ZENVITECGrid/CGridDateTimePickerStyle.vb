' Provides a grid column that edits dates through one DateTimePicker laid over the current cell.
' SetDataGridInColumn makes the picker a child of the grid. Edit positions the picker and loads
' the row's value into it. The first user change calls ColumnStartedEditing, and Commit writes the
' picker's value back and hides it, while Abort drops the edit. TimePicker.MinDate stands for a
' database null in both directions: DBNull is shown as MinDate, and MinDate is stored as DBNull
' and painted as an empty cell.
Namespace GalnoNex.ZENVITECGrid
''' <summary>
''' After each focus gain, the next key message is reported as handled without reaching the base
''' picker. Later keys pass through normally.
''' </summary>
Public Class DataGridDateTimePicker
    Inherits DateTimePicker

    Dim bIgnoreNextMessage As Boolean = False

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        bIgnoreNextMessage = True
    End Sub

    Protected Overrides Function ProcessKeyMessage(ByRef m As Message) As Boolean
        If bIgnoreNextMessage Then
            bIgnoreNextMessage = False
            Return True
        End If
        Return MyBase.ProcessKeyMessage(m)
    End Function

End Class

Public Class CGridDateTimePickerStyle
    Inherits DataGridColumnStyle

    ''' <summary>
    ''' A single picker serves every row, and each Edit reloads its value from the row being edited.
    ''' </summary>
    Public TimePicker As New DataGridDateTimePicker()
    ''' <summary>
    ''' Format string used for the painted text and for NullText, so it must be set before NullText
    ''' is derived from it.
    ''' </summary>
    Public Formatter As String
    ''' <summary>
    ''' True only between the first user change after Edit and the next Commit or Abort.
    ''' </summary>
    Private isEditing As Boolean

    Public Sub New(ByVal MappingName As String)
        MyBase.New()
        TimePicker.Visible = False
        Me.MappingName = MappingName
        ' Leaving the picker collapses it to empty bounds, which hides it without changing
        ' Visible.
        AddHandler TimePicker.Leave, AddressOf HideControl
    End Sub

    Public Sub New(MappingName As String, _
        Width As Integer, _
        [ReadOnly] As Boolean, _
        HeaderText As String, _
        DTPFormatStyle As System.Windows.Forms.DateTimePickerFormat, _
        FormatString As String, _
        DateTimePickerCustomFormat As String)

        Me.New(MappingName)
        Me.Width = Width
        Me.ReadOnly = [ReadOnly]
        Me.HeaderText = HeaderText
        Me.TimePicker.Format = DTPFormatStyle
        Me.Formatter = FormatString
        ' Depends on Formatter being assigned just above: NullText becomes the picker's minimum
        ' date rendered in that format.
        Me.NullText = TimePicker.MinDate.ToString(Me.Formatter)
        Me.TimePicker.CustomFormat = DateTimePickerCustomFormat
    End Sub

    Protected Overrides Sub Abort(ByVal rowNum As Integer)
        isEditing = False
        ' Abort leaves the row untouched. It only resets the flag and the handler, so later value
        ' loads cannot start an edit.
        RemoveHandler TimePicker.ValueChanged, AddressOf TimePickerValueChanged
        Invalidate()
    End Sub

    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        ' Empty bounds take the picker off the cell whether or not anything gets written.
        TimePicker.Bounds = Rectangle.Empty
        RemoveHandler TimePicker.ValueChanged, AddressOf TimePickerValueChanged

        ' A cell that was entered but never changed commits without writing anything.
        If Not isEditing Then
            Return True
        End If
        isEditing = False

        Dim val As DateTime = TimePicker.Value
        ' MinDate comes from a null cell or from EnterNullValue, so it is stored as DBNull; any
        ' other date is stored as it is.
        If val = TimePicker.MinDate Then
            SetColumnValueAtRow(dataSource, rowNum, DBNull.Value)
        Else
            SetColumnValueAtRow(dataSource, rowNum, val)
        End If

        Invalidate()
        Return True
    End Function

    Protected Overrides Sub Edit(ByVal source As CurrencyManager, _
        ByVal rowNum As Integer, _
        ByVal bounds As Rectangle, _
        ByVal [readOnly] As Boolean, _
        ByVal instantText As String, _
        ByVal cellIsVisible As Boolean)

        ' The handler is detached first so that loading the row's value below does not count as a
        ' user edit.
        RemoveHandler TimePicker.ValueChanged, AddressOf TimePickerValueChanged
        Dim val As DateTime
        If IsDBNull(GetColumnValueAtRow(source, rowNum)) Then
            val = TimePicker.MinDate
        Else
            ' A non-null value must convert with CDate, or Edit throws.
            val = CDate(GetColumnValueAtRow(source, rowNum))
        End If
        If cellIsVisible Then
            ' The picker is inset 2 pixels on every side, so a 100x22 cell gets a 96x18 picker.
            ' This matches the +4 used in the size methods.
            TimePicker.Bounds = New Rectangle(bounds.X + 2, bounds.Y + 2, bounds.Width - 4, bounds.Height - 4)
            If TimePicker.Value <> val Then
                TimePicker.Value = val
            End If
            TimePicker.Visible = True
            ' Attached only after the value is set, so only user changes start editing, and
            ' never on a read-only cell, so Commit has nothing to write there.
            If Not ([readOnly] OrElse Me.ReadOnly) Then AddHandler TimePicker.ValueChanged, AddressOf TimePickerValueChanged
        Else
            If TimePicker.Value <> val Then
                TimePicker.Value = val
            End If
            ' For a cell that is not visible, the picker still receives the value but stays hidden
            ' and never gets the change handler, so no edit can start.
            TimePicker.Visible = False
        End If

        If TimePicker.Visible Then
            DataGridTableStyle.DataGrid.Invalidate(bounds)
        End If
        TimePicker.Focus()
    End Sub

    Protected Overrides Function GetPreferredSize(g As Graphics, value As Object) As Size
        ' Width is fixed at 100. Height leaves room for the 2-pixel inset above and below that
        ' Edit applies.
        Return New Size(100, TimePicker.PreferredHeight + 4)
    End Function

    Protected Overrides Function GetMinimumHeight() As Integer
        Return TimePicker.PreferredHeight + 4
    End Function

    Protected Overrides Function GetPreferredHeight(g As Graphics, value As Object) As Integer
        Return TimePicker.PreferredHeight + 4
    End Function

    Protected Overrides Sub Paint(g As Graphics, bounds As Rectangle, source As CurrencyManager, rowNum As Integer)
        ' Both shorter overloads end in the full Paint, which is called with a red background
        ' brush and a blue text brush.
        Paint(g, bounds, source, rowNum, False)
    End Sub

    Protected Overrides Sub Paint(g As Graphics, bounds As Rectangle, source As CurrencyManager, _
        rowNum As Integer, alignToRight As Boolean)
        Paint(g, bounds, source, rowNum, Brushes.Red, Brushes.Blue, alignToRight)
    End Sub

    Protected Overrides Sub Paint(g As Graphics, bounds As Rectangle, source As CurrencyManager, _
        rowNum As Integer, backBrush As Brush, foreBrush As Brush, alignToRight As Boolean)
        Dim obj As Object = GetColumnValueAtRow(source, rowNum)
        Dim val As DateTime
        If IsDBNull(obj) Then
            val = TimePicker.MinDate
        Else
            val = CDate(obj)
        End If

        Dim r As Rectangle = bounds
        g.FillRectangle(backBrush, r)

        ' Text starts 2 pixels below the top of the cell, and the height shrinks by the same
        ' amount.
        r.Offset(0, 2)
        r.Height = r.Height - 2

        ' A null cell, held as MinDate, gets only its background; NullText is not drawn here.
        If val <> TimePicker.MinDate Then
            g.DrawString(val.ToString(Me.Formatter), DataGridTableStyle.DataGrid.Font, foreBrush, RectangleF.FromLTRB(r.X, r.Y, r.Right, r.Bottom))
        End If
    End Sub

    Protected Overrides Sub SetDataGridInColumn(ByVal value As DataGrid)
        MyBase.SetDataGridInColumn(value)
        ' The picker lives in the grid's Controls, so its bounds are in grid coordinates. Moving
        ' the column to another grid, or to none, removes it from the old parent first.
        If Not TimePicker.Parent Is Nothing Then
            TimePicker.Parent.Controls.Remove(TimePicker)
        End If
        If Not value Is Nothing Then
            value.Controls.Add(TimePicker)
        End If
    End Sub

    Private Sub TimePickerValueChanged(sender As Object, e As EventArgs)
        If Not isEditing Then
            isEditing = True
            ' The handler is detached around ColumnStartedEditing so that a ValueChanged raised
            ' meanwhile cannot re-enter. Once isEditing is set, later changes do nothing here.
            RemoveHandler TimePicker.ValueChanged, AddressOf TimePickerValueChanged
            MyBase.ColumnStartedEditing(TimePicker)
            AddHandler TimePicker.ValueChanged, AddressOf TimePickerValueChanged
        End If
    End Sub

    Private Sub HideControl(sender As Object, e As EventArgs)
        TimePicker.Bounds = Rectangle.Empty
    End Sub

    Protected Overrides Sub EnterNullValue()
        ' Setting MinDate raises ValueChanged, which starts an edit if the handler is attached,
        ' and Commit then stores DBNull. The guard skips a set that would raise nothing.
        If TimePicker.Value <> TimePicker.MinDate Then
            TimePicker.Value = TimePicker.MinDate
        End If
    End Sub

End Class
End Namespace
