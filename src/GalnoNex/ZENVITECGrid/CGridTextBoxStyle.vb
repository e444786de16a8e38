' Gives a DataGridTextBoxColumn constructors that set its mapping name and, optionally, its
' format, alignment, width, read-only state, header and null text in one call.
Namespace GalnoNex.ZENVITECGrid
Public Class CGridTextBoxStyle
    Inherits DataGridTextBoxColumn

    Public Sub New(ByVal MappingName As String)
        Me.MappingName = MappingName
    End Sub

    Public Sub New(ByVal MappingName As String, _
                    ByVal Width As Integer, _
                    ByVal Alignment As System.Windows.Forms.HorizontalAlignment, _
                    ByVal [ReadOnly] As Boolean, _
                    ByVal HeaderText As String, _
                    ByVal NullText As String, _
                    ByVal Format As String)

        ' Runs the one-argument constructor first, so the mapping name is in place before the
        ' other properties.
        Me.New(MappingName)
        Me.Format = Format
        Me.Alignment = Alignment
        Me.Width = Width
        Me.ReadOnly = [ReadOnly]
        Me.HeaderText = HeaderText
        Me.NullText = NullText
    End Sub

End Class
End Namespace
