''' <summary>
''' Checks that a new Form1 takes its control texts from the language file of the thread's UI
''' culture, falling back to English for a culture without a file, and shows the 696×112 banner in
''' both languages.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartShowsTheTextsOfTheLanguageFileAndTheBanner()
        Using f As Form1 = ShowForm()
            ' The folder box opens with a prompt text, not a path.
            Assert.Equal("Select the root folder of the site", f.txt_directorio.Text)
            Assert.Equal({"Browse...", "Search documents", "File types", "Other:", "Process documents", "Make backup", "Select all", "Select none", "Invert selection"},
                         {f.btn_examinar.Text, f.btn_buscarDocs.Text, f.filterBox.Text, f.lab_otros.Text, f.btn_procesar.Text, f.ch_backup.Text, f.btn_selectAll.Text, f.btn_selectNone.Text, f.btn_invertSel.Text})
            Assert.Equal(New Size(696, 112), f.banner.Image.Size)
        End Using
    End Sub

    <Fact>
    Public Sub TheLanguageIsTheUICulturesWhenItHasAFileElseEnglish()
        ' ShowForm sets the UI culture before building Form1, so languageAdmin picks es.txt.
        Using f As Form1 = ShowForm("es-ES")
            Assert.Equal("es", f.langAdmin.currentLang)
            Assert.Equal("Examinar...", f.btn_examinar.Text)
            Assert.Equal(New Size(696, 112), f.banner.Image.Size)
        End Using
        ' fr-FR has no file, so languageAdmin falls back to "en".
        Using f As Form1 = ShowForm("fr-FR")
            Assert.Equal("en", f.langAdmin.currentLang)
            Assert.Equal("Browse...", f.btn_examinar.Text)
        End Using
    End Sub
End Class
