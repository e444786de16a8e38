Public Class StartTests
    <Fact>
    Public Sub StartShowsTheTextsOfTheLanguageFileAndTheBanner()
        Using f As New Form1
            Assert.Equal("Browse...", f.btn_examinar.Text)
        End Using
    End Sub
End Class
