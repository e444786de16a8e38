''' <summary>
''' Holds one page found by FolderProcess: its file path, name, folder relative to the scan base,
''' and full text. flashProcess rewrites innerText and writes it back to path.
''' </summary>
Public Class pageFile
    Private _name As String
    Private _path As String       '//path in the file system
    Private _localPath As String  '//path en the server
    ''' <summary>
    ''' Set by FolderProcess according to whether the page text contains a particular classid
    ''' attribute.
    ''' </summary>
    Private _editable As Boolean
    ''' <summary>
    ''' Starts as True for every new page.
    ''' </summary>
    Private _doEdit As Boolean = True
    Private _innerText As String

#Region "Propiedades"
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property
    Public Property path() As String
        Get
            Return _path
        End Get
        Set(ByVal Value As String)
            _path = Value
        End Set
    End Property
    Public Property localpath() As String
        Get
            Return _localPath
        End Get
        Set(ByVal Value As String)
            _localPath = Value
        End Set
    End Property

    ''' <summary>
    ''' The whole file content, read once and then replaced step by step as flashProcess edits the
    ''' page.
    ''' </summary>
    Public Property innerText() As String
        Get
            Return _innerText
        End Get
        Set(ByVal Value As String)
            _innerText = Value
        End Set
    End Property

    '//Los archivos editables con los que tienen el ClsId especificado en las tags
    Public Property editable() As Boolean
        Get
            Return _editable
        End Get
        Set(ByVal Value As Boolean)
            _editable = Value
        End Set
    End Property

    Public Property doEdit() As Boolean
        Get
            Return _doEdit
        End Get
        Set(ByVal Value As Boolean)
            _doEdit = Value
        End Set
    End Property
#End Region
    Public Sub New()
        MyBase.New()
    End Sub
End Class
