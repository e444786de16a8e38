Namespace GalnoNex.ZENVITECGrid
''' <summary>
''' Checkbox column set up in one call. FalseValue, TrueValue and NullValue decide which stored
''' values show as unchecked, checked and empty.
''' </summary>
Public Class CGridCheckBoxStyle
    Inherits DataGridBoolColumn

    Public Sub New(ByVal MappingName As String)
        Me.MappingName = MappingName
    End Sub

    Public Sub New(ByVal MappingName As String, ByVal Width As Integer, _
                    ByVal Alignment As System.Windows.Forms.HorizontalAlignment, _
                    ByVal [ReadOnly] As Boolean, ByVal HeaderText As String, _
                    ByVal NullText As String, _
                    ByVal FalseValue As Object, ByVal TrueValue As Object, _
                    ByVal AllowNull As Boolean, ByVal NullValue As Object)

        ' Binds the column to its field first.
        Me.New(MappingName)
        Me.Alignment = Alignment
        Me.Width = Width
        Me.ReadOnly = [ReadOnly]
        Me.HeaderText = HeaderText
        Me.FalseValue = FalseValue
        Me.TrueValue = TrueValue
        Me.NullText = NullText
        Me.NullValue = NullValue
        Me.AllowNull = AllowNull
    End Sub

    ' The overrides below hold to the summary on every runtime: Mono's DataGridBoolColumn maps
    ' the stored values the other way round and keeps a check state of its own while a cell is
    ' edited. Here Item gives and takes Boolean, the stored values stay FalseValue/TrueValue/
    ' NullValue, and each cell draws its stored state.
    Protected Overrides Function GetColumnValueAtRow(ByVal source As CurrencyManager, ByVal rowNum As Integer) As Object
        Dim stored As Object = Me.PropertyDescriptor.GetValue(source.List(rowNum))
        If Object.Equals(stored, Me.TrueValue) Then Return True
        If Object.Equals(stored, Me.FalseValue) Then Return False
        Return DBNull.Value
    End Function

    Protected Overrides Sub SetColumnValueAtRow(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal value As Object)
        Me.PropertyDescriptor.SetValue(source.List(rowNum), If(True.Equals(value), Me.TrueValue, If(False.Equals(value), Me.FalseValue, Me.NullValue)))
        Me.Invalidate()
    End Sub

    ' A check changes only through Item, so the grid's own edit state is never written back.
    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        Return True
    End Function

    Protected Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        g.FillRectangle(backBrush, bounds)
        Dim box As New Rectangle(bounds.X + (bounds.Width - 13) \ 2, bounds.Y + (bounds.Height - 13) \ 2, 13, 13)
        ControlPaint.DrawCheckBox(g, box, If(True.Equals(GetColumnValueAtRow(source, rowNum)), ButtonState.Checked, ButtonState.Normal))
    End Sub

End Class
End Namespace
