''' <summary>
''' Tests the search step: which files it lists and which it skips, the messages for no chosen type
''' or no match, and the path helpers of fileUtils for both separators. Rows are read back through
''' GridRows as "check folder name".
''' </summary>
Public Class SearchTests
    <Fact>
    Public Sub SearchListsEachPageWithAnUnprocessedFlashObject()
        Dim site As String = NewFolder()
        WritePage(site, "index.htm", FlashObject("a.swf"))
        WritePage(site, Path.Combine("sub", "page.html"), FlashObject("b.swf"))
        ' Upper-case names are still listed, so extension matching ignores case.
        WritePage(site, Path.Combine("sub", "deeper", "DEEP.HTM"), FlashObject("c.swf"))
        ' .inc is listed only because "php, inc" is typed in Other, with a space after the comma.
        WritePage(site, Path.Combine("inc", "part.inc"), FlashObject("d.swf"))
        ' An object marked as processed keeps done.htm out of the list; plain.html has no object,
        ' and .txt is not a chosen type.
        WritePage(site, "done.htm", FlashObject("e.swf").Replace("<object ", "<object processed=""true"" "))
        WritePage(site, "plain.html", "<p>no movie</p>")
        WritePage(site, "notes.txt", FlashObject("f.swf"))
        Using f As Form1 = ShowForm()
            Assert.Empty(Search(f, site, "php, inc"))
            Dim rows As List(Of String) = GridRows(f)
            rows.Sort()
            ' The folder is the path under the site with "/" separators, or "/" alone for the
            ' root. The rows are sorted first, so the search order is not tested.
            Assert.Equal({"True / index.htm", "True /inc part.inc", "True /sub page.html", "True /sub/deeper DEEP.HTM"}, rows)
            Assert.True(f.btn_procesar.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SearchSaysWhenNoTypeIsChosenOrNoPageIsFound()
        Dim site As String = NewFolder()
        WritePage(site, "plain.html", "<p>no movie</p>")
        Using f As Form1 = ShowForm()
            Assert.Contains("You must choose at least one file type.", Answering(
                Sub()
                    ' All six type boxes are cleared inside the action, so Answering catches the
                    ' message that Search then raises.
                    For Each box As CheckBox In New CheckBox() {f.ch_asp, f.ch_aspx, f.ch_htm, f.ch_html, f.ch_jsp, f.ch_php}
                        box.Checked = False
                    Next
                    Search(f, site)
                End Sub))
            f.ch_html.Checked = True
            ' With html chosen, plain.html matches but has no object, so nothing is listed and
            ' Process stays hidden.
            Assert.Contains("No documents to process were found.", Search(f, site))
            Assert.False(f.btn_procesar.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub PathsGiveNameFolderAndWayBackToTheSiteOnWindowsAndHere()
        For Each sep As String In {"\", "/"}
            ' The same layout sits under a Windows root and a Unix root, and both give "/"
            ' results: two folders deep gives "/x/y" and "../../", the root gives "/" and "./".
            Dim base As String = If(sep = "\", "C:\site", "/home/user/site")
            Dim deep As String = base & sep & "x" & sep & "y" & sep & "a.htm"
            Dim top As String = base & sep & "a.htm"
            Assert.Equal("a.htm", fileUtils.getFileName(deep))
            Assert.Equal("/x/y", fileUtils.getLocalPath(base, deep))
            Assert.Equal("../../", fileUtils.getRelativePath(base, deep))
            Assert.Equal("/", fileUtils.getLocalPath(base, top))
            Assert.Equal("./", fileUtils.getRelativePath(base, top))
        Next
    End Sub
End Class
