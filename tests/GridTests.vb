''' <summary>
''' Tests the grid's check column on a searched three-page site. SearchedSite writes the site and
''' searches it, and ClickCell presses and releases the mouse as a user does. Checks reads both the
''' grid's check and each pageFile's doEdit, so a test sees at once whether the two stay in step.
''' </summary>
Public Class GridTests
    Private Function SearchedSite(ByVal f As Form1) As String
        Dim site As String = NewFolder()
        For Each name As String In {"a.htm", "b.htm", "c.htm"}
            WritePage(site, name, FlashObject(name & ".swf"))
        Next
        Search(f, site)
        Return site
    End Function

    ''' <summary>
    ''' The checks as the grid shows them and as Process will read them.
    ''' </summary>
    Private Function Checks(ByVal f As Form1) As String
        Dim s As String = ""
        For i As Integer = 0 To f.editableList.Count - 1
            ' Each row gives two letters, grid check then doEdit of the matching editableList
            ' entry: "X-" would mean a row shown checked whose page will not be edited.
            s &= If(CBool(f.DataGrid1.Item(i, 0)), "X", "-") & If(CType(f.editableList(i), pageFile).doEdit, "X", "-") & " "
        Next
        Return s.Trim()
    End Function

    ''' <summary>
    ''' Presses and releases the mouse on a cell, the pointer over it, as a user's click does.
    ''' </summary>
    Private Sub ClickCell(ByVal f As Form1, ByVal row As Integer, ByVal column As Integer)
        Dim cell As Rectangle = f.DataGrid1.GetCellBounds(row, column)
        Dim at As New Point(cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2)
        ' The real pointer is put on the cell, so code that reads Control.MousePosition, as
        ' CGrid.GetClickedCellAndRow does, finds the same cell as the event's X and Y.
        Cursor.Position = f.DataGrid1.PointToScreen(at)
        Application.DoEvents()
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, at.X, at.Y, 0)
        ' Both down and up go through Raise, so handlers on either event run once per click.
        Raise(f.DataGrid1, "OnMouseDown", e)
        Raise(f.DataGrid1, "OnMouseUp", e)
    End Sub

    <Fact>
    Public Sub EachClickOnAChecksFlipsItOnce()
        Using f As Form1 = ShowForm()
            SearchedSite(f)
            Assert.Equal("XX XX XX", Checks(f))
            ' Column 0 is the check column. A click flips only row 1, and a second click restores
            ' it, so one click never flips it twice.
            ClickCell(f, 1, 0)
            Assert.Equal("XX -- XX", Checks(f))
            ClickCell(f, 1, 0)
            Assert.Equal("XX XX XX", Checks(f))
            ' Column 2, the folder column, ignores clicks.
            ClickCell(f, 2, 2)
            Assert.Equal("XX XX XX", Checks(f))
        End Using
    End Sub

    <Fact>
    Public Sub SelectNoneAllAndInvertKeepTheChecksAndThePagesInStep()
        Using f As Form1 = ShowForm()
            SearchedSite(f)
            f.btn_selectNone.PerformClick()
            Assert.Equal("-- -- --", Checks(f))
            f.btn_selectAll.PerformClick()
            Assert.Equal("XX XX XX", Checks(f))
            ' Unchecking row 0 by hand and then inverting gives "XX -- --".
            ClickCell(f, 0, 0)
            f.btn_invertSel.PerformClick()
            Assert.Equal("XX -- --", Checks(f))
        End Using
    End Sub
End Class
