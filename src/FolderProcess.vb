Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Text
''' <summary>
''' Walks a site folder and collects a pageFile for each file with an accepted extension that holds
''' at least one object block not yet marked processed.
''' </summary>
Public Class FolderProcess
    Private _baseDir As String
    Private _searchResult As New ArrayList
    Private _filters As New ArrayList
    Private _filelist As New ArrayList
#Region "Properties"
    Public Property baseDir() As String
        Get
            Return _baseDir
        End Get
        Set(ByVal Value As String)
            _baseDir = Value
        End Set
    End Property
    Public Property searchResult() As ArrayList
        Get
            Return _searchResult
        End Get
        Set(ByVal Value As ArrayList)
            _searchResult = Value
        End Set
    End Property

    Public Property filters() As ArrayList
        Get
            Return _filters
        End Get
        Set(ByVal Value As ArrayList)
            _filters = Value
        End Set
    End Property
#End Region

#Region "Constructors"
    '//Aquí se recibe el array con las extensiones de carácter editable
    Public Sub New(ByVal filters As ArrayList)
        Me.filters = filters
    End Sub
#End Region

#Region "Methods"
    '/////////////////compilarLista (Return list of pageFiles)
    Public Function compilarLista(ByVal baseDir As String) As ArrayList
        Me.baseDir = baseDir
        Me.searchResult = New ArrayList
        recorrerDirectorio(baseDir)
        Return searchResult
    End Function
    '//Toma un directorio y lo recorre.
    Public Function recorrerDirectorio(ByVal baseDir As String)
        '//Añadir los archivos que cumplan. 
        Dim subDirs As String() = System.IO.Directory.GetDirectories(baseDir)
        If Not subDirs.Length = 0 Then
            '//Para cada directorio, reyecutar el proceso
            Dim dir As String
            For Each dir In subDirs
                recorrerDirectorio(dir)
            Next
        End If
        '//obtener lista de todos los archivos
        Dim fileList() As String = Directory.GetFiles(baseDir)
        '//Para cada archivo, verificar si cumple los requerimientos
        Dim file As String
        For Each file In fileList
            '//Verificar extensión
            addFileToList(file)
        Next
    End Function

    Public Function addFileToList(ByVal fileName As String)
        '//Verificar extensión
        Dim acept As Boolean = False
        Dim cext As String
        For Each cext In Me.filters
            ' The comparison ignores case: a filter "htm" accepts "INDEX.HTM".
            If fileUtils.getFileExt(fileName).ToLower = cext.ToLower Then
                acept = True
            End If
        Next

        If acept Then
            '//Verificar si tiene objetos embebidos
            Dim sr As StreamReader
            '//leer contents 
            sr = File.OpenText(fileName)
            Dim textContents As String = sr.ReadToEnd
            sr.Close()
            If hasFlashesToEdit(textContents) Then
                '//Creador de un nuevo file
                Dim nfp As New pageFile
                '//Verificar si el documento tiene editables 
                If textContents.ToLower.IndexOf("classid=""clsid:d27cdb6e-ae6d-11cf-96b8-444553540000""") <> -1 Then
                    nfp.editable = True
                Else
                    nfp.editable = False
                End If

                '//cambiar el archivo a no read only, 
                ' Clears read-only and all other attributes so the page can be overwritten later.
                File.SetAttributes(fileName, FileAttributes.Normal)

                nfp.innerText = textContents
                nfp.name = fileUtils.getFileName(fileName)
                nfp.path = fileName
                nfp.localpath = fileUtils.getLocalPath(Me.baseDir, fileName)

                searchResult.Add(nfp)
            End If
        End If
    End Function

    Public Function hasFlashesToEdit(ByVal fileText As String) As Boolean
        Dim result As Boolean = False
        '//para cada file, editarlo
        Dim matches As System.Text.RegularExpressions.MatchCollection = Regex.Matches(fileText, "<object.*?</object>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If matches.Count > 0 Then
            For Each mtch As System.Text.RegularExpressions.Match In matches
                ' One unmarked object block is enough to list the page.
                If mtch.Value.IndexOf("processed=""true""") = -1 Then
                    result = True
                End If
            Next
            Return result
        End If
        Return False
    End Function
#End Region
End Class
