Imports System.IO
Public Class fileUtils
    ''' <summary>
    ''' Splits on backslash and slash, so "C:\site\a.htm" and "/home/site/a.htm" give "a.htm".
    ''' </summary>
    Public Shared Function getFileName(ByVal path As String) As String
        Dim dP() As String = path.Split("\"c, "/"c)
        '//Return the last particion
        Return dP(dP.Length - 1)
    End Function
    Public Shared Function getFileExt(ByVal path As String) As String
        ' Returns the text after the last dot of the file name, keeping its case: "index.HTM"
        ' gives "HTM".
        Dim dP() As String = getFileName(path).Split("."c)
        '//Return the last particion
        Return dP(dP.Length - 1)
    End Function
    ''' <summary>
    ''' Replaces what follows the last dot anywhere in the path: "C:\site\a.htm" with "old" gives
    ''' "C:\site\a.old".
    ''' </summary>
    Public Shared Function replaceExtension(ByVal path As String, ByVal newExt As String) As String
        Dim s As String
        Dim dPs() As String = path.Split("."c)
        Dim i As Integer
        For i = 0 To dPs.Length - 2
            If i > 0 Then s += "."
            s += dPs(i)
        Next
        s += "." + newExt
        Return s
    End Function
    Public Shared Function getBaseDir(ByVal path As String) As String
        Dim s As String
        Dim dPs() As String = path.Split("\"c)
        Dim i As Integer
        For i = 0 To dPs.Length - 2
            If i > 0 Then s += "\"
            s += dPs(i)
        Next
        Return s
    End Function
    ''' <summary>
    ''' Counts only the depth difference, not folder names: base "C:\site" with file
    ''' "C:\site\x\y\a.htm", or base "/home/site" with "/home/site/x/y/a.htm", gives "../../";
    ''' a file directly in base gives "./".
    ''' </summary>
    Public Shared Function getRelativePath(ByVal basepath As String, ByVal filePath As String) As String
        Dim baseDP() As String = basepath.Split("\"c, "/"c)
        Dim fileDP() As String = filePath.Split("\"c, "/"c)
        If baseDP.Length = fileDP.Length - 1 Then
            Return "./"
        End If
        Dim z As Integer = fileDP.Length - baseDP.Length - 1
        Dim i As Integer = 0
        Dim s As String = ""
        While i < z
            s = s + "../"
            i += 1
        End While
        Return s
    End Function
    ''' <summary>
    ''' Base "C:\site" with file "C:\site\x\y\a.htm", or base "/home/site" with
    ''' "/home/site/x/y/a.htm", gives "/x/y"; a file directly in base gives "/".
    ''' </summary>
    Public Shared Function getLocalPath(ByVal basePath As String, ByVal filePath As String) As String
        Dim baseDP() As String = basePath.Split("\"c, "/"c)
        Dim fileDP() As String = filePath.Split("\"c, "/"c)
        If baseDP.Length = fileDP.Length - 1 Then
            Return "/"
        End If
        Dim z As Integer = fileDP.Length - baseDP.Length - 1
        Dim i As Integer = 0
        Dim s As String = ""
        While i < z
            s = s + "/" + fileDP(i + baseDP.Length)
            i += 1
        End While
        Return s
    End Function

End Class
