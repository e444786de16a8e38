' Replacement for the TidyATL COM component (HTML Tidy for Windows), which is not available
' here. It holds only the members that flashProcess calls and hands the work to HTML Tidy
' from Debian's libtidy5deb1 (libtidy.so.5deb1) through P/Invoke.
Imports System.Runtime.InteropServices
Imports System.Text

Public Enum TidyOptionId
    TidyXmlOut
End Enum

Namespace Tidy
    Public Class DocumentClass
        Private Const TidyLibrary As String = "libtidy.so.5deb1"
        <DllImport(TidyLibrary)> Private Shared Function tidyCreate() As IntPtr
        End Function
        <DllImport(TidyLibrary)> Private Shared Sub tidyRelease(ByVal doc As IntPtr)
        End Sub
        <DllImport(TidyLibrary)> Private Shared Function tidyOptParseValue(ByVal doc As IntPtr, ByVal name As String, ByVal value As String) As Boolean
        End Function
        <DllImport(TidyLibrary)> Private Shared Function tidyParseString(ByVal doc As IntPtr, ByVal text As Byte()) As Integer
        End Function
        <DllImport(TidyLibrary)> Private Shared Function tidyCleanAndRepair(ByVal doc As IntPtr) As Integer
        End Function
        <DllImport(TidyLibrary)> Private Shared Function tidySaveString(ByVal doc As IntPtr, ByVal buffer As Byte(), ByRef length As UInteger) As Integer
        End Function

        ' Tidy's own names for the options of TidyOptionId.
        Private Shared ReadOnly optionNames As String() = {"output-xml"}
        Private text As String
        ' Fixed options first: UTF-8 in and out, the output led by a byte-order mark (the one
        ' mark that the caller drops), and no diagnostics printed.
        Private ReadOnly options As New List(Of String()) From {
            New String() {"char-encoding", "utf8"}, New String() {"output-bom", "yes"},
            New String() {"quiet", "yes"}, New String() {"show-warnings", "no"}, New String() {"show-errors", "0"}}

        ''' <summary>
        ''' The option applies to the next ParseString.
        ''' </summary>
        Public Sub SetOptValue(ByVal id As TidyOptionId, ByVal value As String)
            options.Add(New String() {optionNames(id), value})
        End Sub

        Public Sub ParseString(ByVal html As String)
            Dim doc As IntPtr = tidyCreate()
            Try
                For Each opt As String() In options
                    If Not tidyOptParseValue(doc, opt(0), opt(1)) Then Throw New ArgumentException("Tidy option " & opt(0))
                Next
                If tidyParseString(doc, Encoding.UTF8.GetBytes(html & ChrW(0))) < 0 OrElse tidyCleanAndRepair(doc) < 0 Then
                    Throw New InvalidOperationException("Tidy could not parse the text")
                End If
                Dim length As UInteger = 0
                tidySaveString(doc, Nothing, length)
                Dim buffer(CInt(length)) As Byte
                If tidySaveString(doc, buffer, length) < 0 Then Throw New InvalidOperationException("Tidy could not save the text")
                text = Encoding.UTF8.GetString(buffer, 0, CInt(length))
            Finally
                tidyRelease(doc)
            End Try
        End Sub

        Public Function SaveString() As String
            Return text
        End Function
    End Class
End Namespace
