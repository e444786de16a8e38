Imports System.Reflection
Imports System.Threading

''' <summary>
''' What the tests share: a window shown as the user sees it, events raised as a user's clicks
''' raise them, modal dialogs answered, and small sites written to a temporary folder.
''' </summary>
Public Module TestSupport

    Public Function ShowForm(Optional ByVal culture As String = "en-US") As Form1
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(culture)
        Dim f As New Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Calls a control's protected On... method, as the window system does on a user's input.
    ''' </summary>
    Public Sub Raise(ByVal target As Control, ByVal name As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs the action while a timer hands each modal dialog that it opens to answer, then
    ''' closes it; returns the texts that each dialog held.
    ''' </summary>
    Public Function Answering(ByVal action As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Windows.Forms.Timer
        timer.Interval = 200
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Nothing
                                   For Each open As Form In Application.OpenForms
                                       If open.Visible AndAlso Not TypeOf open Is Form1 Then dialog = open
                                   Next
                                   If dialog Is Nothing Then Return
                                   For Each field As FieldInfo In dialog.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
                                       If field.FieldType Is GetType(String) Then texts.Add(CStr(field.GetValue(dialog)))
                                   Next
                                   If answer IsNot Nothing Then answer(dialog) Else dialog.Close()
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return texts
    End Function

    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "flashRelease-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' A Flash object block as sites hold them, with its embed.
    ''' </summary>
    Public Function FlashObject(ByVal movie As String) As String
        Return "<object classid=""clsid:D27CDB6E-AE6D-11cf-96B8-444553540000"" width=""300"" height=""200"">" &
            "<param name=""movie"" value=""" & movie & """><param name=""quality"" value=""high"">" &
            "<embed src=""" & movie & """ quality=""high"" pluginspage=""http://www.example/flash"" " &
            "type=""application/x-shockwave-flash"" width=""300"" height=""200""></embed></object>"
    End Function

    ''' <summary>
    ''' Writes a page under the site, its folders made as needed, with the body given.
    ''' </summary>
    Public Sub WritePage(ByVal site As String, ByVal name As String, ByVal body As String)
        Dim file As String = Path.Combine(site, name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        IO.File.WriteAllText(file, "<html>" & vbLf & "<head><title>t</title></head>" & vbLf & "<body>" & vbLf & body & vbLf & "</body>" & vbLf & "</html>" & vbLf)
    End Sub

    ''' <summary>
    ''' Points the window at the site and runs Search, as after Browse, with the extra types
    ''' typed in Other; returns any messages.
    ''' </summary>
    Public Function Search(ByVal f As Form1, ByVal site As String, Optional ByVal other As String = "") As List(Of String)
        f.resetUI()
        f.txt_otros.Text = other
        f.txt_directorio.Text = site
        f.btn_buscarDocs.Visible = True
        Return Answering(AddressOf f.btn_buscarDocs.PerformClick)
    End Function

    ''' <summary>
    ''' The grid's rows as "check folder name".
    ''' </summary>
    Public Function GridRows(ByVal f As Form1) As List(Of String)
        Dim rows As New List(Of String)
        Dim table As DataTable = CType(f.DataGrid1.DataSource, DataTable)
        For i As Integer = 0 To table.Rows.Count - 1
            rows.Add(f.DataGrid1.Item(i, 0).ToString() & " " & f.DataGrid1.Item(i, 2).ToString() & " " & f.DataGrid1.Item(i, 1).ToString())
        Next
        Return rows
    End Function
End Module
