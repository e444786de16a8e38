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

End Class
End Namespace
