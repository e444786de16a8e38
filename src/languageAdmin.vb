Imports System.IO
''' <summary>
''' Gives the texts of the current language, read from lang/&lt;currentLang&gt;.txt beside the
''' executable, one KEY=text line each. The language is the one of the user's UI culture when
''' a file exists for it, else English.
''' </summary>
Public Class languageAdmin
    Private _currentLang As String
    Private _texts As New Hashtable

    Public Sub New()
        Dim langDir As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "lang")
        _currentLang = Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName
        If Not File.Exists(Path.Combine(langDir, _currentLang & ".txt")) Then
            _currentLang = "en"
        End If
        For Each line As String In File.ReadAllLines(Path.Combine(langDir, _currentLang & ".txt"), System.Text.Encoding.UTF8)
            Dim sep As Integer = line.IndexOf("="c)
            If sep > 0 Then
                _texts(line.Substring(0, sep)) = line.Substring(sep + 1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Two-letter code of the language in use, e.g. "en" or "es".
    ''' </summary>
    Public ReadOnly Property currentLang() As String
        Get
            Return _currentLang
        End Get
    End Property

    Public Function translate(ByVal key As String) As String
        Return CStr(_texts(key))
    End Function
End Class
