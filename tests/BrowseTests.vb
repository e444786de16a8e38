''' <summary>
''' Drives the Browse button from start to end. Answering's timer hands the folder dialog opened by
''' btn_examinar to the answer lambda, and FindControls digs the tree and the OK button out of it.
''' The test then checks that the folder chosen in the tree reaches txt_directorio and that the
''' search button shows.
''' </summary>
Public Class BrowseTests
    <Fact>
    Public Sub ChoosingAFolderShowsItsPathAndTheSearchButton()
        Using f As Form1 = ShowForm()
            ' The user picks the home folder in the dialog's tree and presses OK.
            Answering(AddressOf f.btn_examinar.PerformClick,
                      Sub(dialog)
                          ' Index 0 is the first TreeView in FindControls' depth-first order.
                          Dim tree As TreeView = FindControls(Of TreeView)(dialog)(0)
                          ' Only the children of the first root node are searched, for a node
                          ' titled "Personal".
                          For Each node As TreeNode In tree.Nodes(0).Nodes
                              If node.Text = "Personal" Then tree.SelectedNode = node
                          Next
                          ' Find gives Nothing when no button reads "OK", and the call on it then
                          ' throws.
                          FindControls(Of Button)(dialog).Find(Function(b) b.Text = "OK").PerformClick()
                      End Sub)
            Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Personal), f.txt_directorio.Text)
            Assert.True(f.btn_buscarDocs.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' Each child is tested before its own subtree is searched, so parents come before their
    ''' descendants and a match is searched inside as well.
    ''' </summary>
    Private Function FindControls(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each child As Control In parent.Controls
            If TypeOf child Is T Then found.Add(CType(child, T))
            found.AddRange(FindControls(Of T)(child))
        Next
        Return found
    End Function
End Class
