Imports System.Text.RegularExpressions

Public Class ProcessTests
    ''' <summary>
    ''' Returns the texts of any dialogs that Process raised, each one closed by Answering; an empty
    ''' list means no message was shown.
    ''' </summary>
    Private Function Process(ByVal f As Form1) As List(Of String)
        Return Answering(AddressOf f.btn_procesar.PerformClick)
    End Function

    Private Function Count(ByVal text As String, ByVal pattern As String) As Integer
        ' Escaping makes the pattern match literally, so quotes and "=" in, say, processed="true"
        ' count as plain text.
        Return Regex.Matches(text, Regex.Escape(pattern)).Count
    End Function

    <Fact>
    Public Sub ProcessRewritesEachObjectAndLinksTheLoaderScripts()
        Dim site As String = NewFolder()
        ' Two objects in the root page, and one in a subfolder page whose movie path is relative
        ' to that subfolder.
        WritePage(site, "index.htm", FlashObject("a.swf") & vbLf & FlashObject("b.swf"))
        WritePage(site, Path.Combine("sub", "page.htm"), FlashObject("../c.swf"))
        Dim original As String = File.ReadAllText(Path.Combine(site, "index.htm"))
        Using f As Form1 = ShowForm()
            Search(f, site)
            Assert.Empty(Process(f))
            ' The loader scripts go to a flashJs folder at the site root, whatever the depth of
            ' the pages.
            Assert.True(File.Exists(Path.Combine(site, "flashJs", "FLRelease1.js")))
            Assert.True(File.Exists(Path.Combine(site, "flashJs", "FLRelease2.js")))
            Dim index As String = File.ReadAllText(Path.Combine(site, "index.htm"))
            ' Each rewritten object keeps a noScript block and is marked processed="true", which
            ' is the mark that SearchTests' done.htm shows later searches skip.
            Assert.Equal(2, Count(index, "<noScript>"))
            Assert.Equal(2, Count(index, "processed=""true"""))
            ' The call takes the movie from the object, quality from its param and width and
            ' height from its attributes: "a.swf", "high", "300", "200".
            Assert.Contains("AC_RunFlContentX (""src"",""a.swf"",""quality"",""high"",""width"",""300"",""height"",""200"");", index)
            Assert.Contains("AC_RunFlContentX (""src"",""b.swf"",", index)
            ' The script path is relative to the page's folder: "./" at the root and "../" one
            ' level down, as getRelativePath gives.
            Assert.Contains("<script language=""javascript"" src=""./flashJs/FLRelease1.js""> </script>", index)
            Assert.Contains("src=""./flashJs/FLRelease2.js""", index)
            Dim page As String = File.ReadAllText(Path.Combine(site, "sub", "page.htm"))
            Assert.Contains("src=""../flashJs/FLRelease1.js""", page)
            Assert.Contains("AC_RunFlContentX (""src"",""../c.swf"",", page)
            ' The backup replaces the page's extension with .old and holds the page as it was
            ' before processing.
            Assert.Equal(original, File.ReadAllText(Path.Combine(site, "index.old")))
            Assert.Contains("a.swf", f.txt_results.Text)
            ' The results box names each movie and each page edited.
            Assert.Contains("Editing: page.htm", f.txt_results.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ProcessLeavesProcessedOrEmbedlessObjectsAndLinkedScriptsAloneAndKeepsEachBackup()
        Dim site As String = NewFolder()
        ' The same block, already marked as processed.
        Dim done As String = FlashObject("old.swf").Replace("<object ", "<object processed=""true"" ")
        WritePage(site, "page.htm", done & vbLf & FlashObject("new.swf"))
        Using f As Form1 = ShowForm()
            Search(f, site)
            f.btn_selectNone.PerformClick()
            ' With no page selected a message is shown and no backup is made.
            Assert.Contains("You must select at least one document.", Process(f))
            Assert.False(File.Exists(Path.Combine(site, "page.old")))
            f.btn_selectAll.PerformClick()
            Assert.Empty(Process(f))
            Dim first As String = File.ReadAllText(Path.Combine(site, "page.htm"))
            ' The marked block is left verbatim, and only new.swf gets a call.
            Assert.Contains(done, first)
            Assert.Equal(1, Count(first, "AC_RunFlContentX"))

            ' A movie added later: a second run in the same site processes it alone.
            File.WriteAllText(Path.Combine(site, "page.htm"), first.Replace("</body>", FlashObject("later.swf") & "</body>"))
            Search(f, site)
            ' The page is listed again only because it holds an unprocessed object.
            Assert.Equal({"True / page.htm"}, GridRows(f))
            Assert.Empty(Process(f))
            Dim second As String = File.ReadAllText(Path.Combine(site, "page.htm"))
            Assert.Equal(2, Count(second, "AC_RunFlContentX"))
            ' A second run in the same site links FLRelease1.js no more than once.
            Assert.Equal(1, Count(second, "FLRelease1.js"))
            ' page.old already exists, so the second backup is page.old0 and holds the page as it
            ' stood before the second run.
            Assert.Equal(first.Replace("</body>", FlashObject("later.swf") & "</body>"), File.ReadAllText(Path.Combine(site, "page.old0")))
            Search(f, site)
            ' With every object processed, the search finds nothing and the grid keeps no data
            ' source.
            Assert.Null(f.DataGrid1.DataSource)

            ' A block with no embed is reported and left as it is; the run goes on.
            Dim other As String = NewFolder()
            ' Strips the embed, from "<embed" through "</embed>".
            Dim bare As String = Regex.Replace(FlashObject("bare.swf"), "<embed.*</embed>", "")
            WritePage(other, Path.Combine("a", "page.htm"), bare & vbLf & FlashObject("x.swf"))
            WritePage(other, "z.htm", FlashObject("z.swf"))
            Search(f, other)
            ' The message names the page by file name only, and the run still processes x.swf in
            ' the same page and z.htm.
            Assert.Contains("Error de estructura XML en el flash - page.htm", Process(f))
            Dim page As String = File.ReadAllText(Path.Combine(other, "a", "page.htm"))
            Assert.Contains(bare, page)
            Assert.Contains("AC_RunFlContentX (""src"",""x.swf"",", page)
            Assert.Contains("AC_RunFlContentX (""src"",""z.swf"",", File.ReadAllText(Path.Combine(other, "z.htm")))
        End Using
    End Sub
End Class
