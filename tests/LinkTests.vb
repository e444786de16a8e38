''' <summary>
''' Checks the addresses that the banner and donate image ask to open under English and Spanish. A
''' shell script named iexplore.exe, put first on PATH, appends each call's arguments to a log. The
''' test then compares the sorted log.
''' </summary>
Public Class LinkTests
    <Fact>
    Public Sub BannerAndDonateOpenTheSiteAndTheDonatePageOfTheLanguage()
        ' A browser of the test's own, first on PATH, notes each address it is asked to open.
        Dim bin As String = NewFolder()
        Dim log As String = Path.Combine(bin, "opened")
        ' "$*" joins all arguments into one line, and >> appends it, so every open adds exactly
        ' one line.
        File.WriteAllText(Path.Combine(bin, "iexplore.exe"), "#!/bin/sh" & vbLf & "echo ""$*"" >> '" & log & "'" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & Path.Combine(bin, "iexplore.exe")).WaitForExit()
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' ":" is the Unix PATH separator.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Try
            For Each culture As String In {"en-US", "es-ES"}
                Using f As Form1 = ShowForm(culture)
                    Raise(f.banner, "OnClick", EventArgs.Empty)
                    Raise(f.img_donate, "OnClick", EventArgs.Empty)
                End Using
            Next
            ' The opens run in other processes, so the log is polled for up to 10 seconds until it
            ' has four lines: two clicks in each of two cultures.
            Dim deadline As Date = Now.AddSeconds(10)
            While (Not File.Exists(log) OrElse File.ReadAllLines(log).Length < 4) AndAlso Now < deadline
                Threading.Thread.Sleep(100)
            End While
            Dim opened As String() = File.ReadAllLines(log)
            ' Sorting removes dependence on which process wrote first.
            Array.Sort(opened)
            Assert.Equal({"www.webpublisher.example", "www.webpublisher.example", "www.webpublisher.example/donate", "www.webpublisher.example/es/donar"}, opened)
        Finally
            ' PATH is restored even when an assertion fails.
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
    End Sub
End Class
