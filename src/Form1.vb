' Lets a user pick a site folder, scan it for page files with chosen extensions, tick which
' editable files to process, and run processing on them. Browsing calls resetUI, which clears any
' earlier scan. Searching builds an extension list with armarFiltro and passes it to
' FolderProcess.compilarLista. armarGrilla and popularGrilla then fill the grid and editableList
' together. Processing gathers the ticked pageFile items, copies the script files with copiarJS,
' and shows the text returned by flashProcess.processFiles. editableList is shared state: its
' order matches the grid rows, so a grid row index is used directly as a list index.
Imports System.Data.SqlClient
Imports System.IO

Public Class Form1

    <STAThread()> _
    Public Shared Sub Main()
        ' Runs the message loop with this form as the main window; the STAThread attribute is
        ' needed for dialogs such as FolderBrowserDialog.
        Application.Run(New Form1)
    End Sub

    Public Property langAdmin() As languageAdmin
        Get
            Return Me._langAdmin
        End Get
        Set(ByVal Value As languageAdmin)
            Me._langAdmin = Value
        End Set
    End Property
    Public Property editableList() As ArrayList
        Get
            Return Me._editableList
        End Get
        Set(ByVal Value As ArrayList)
            Me._editableList = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the pageFile items shown in the grid, in row order; it is replaced on each search and
    ''' in resetUI.
    ''' </summary>
    Private _editableList As New ArrayList
    ''' <summary>
    ''' One languageAdmin instance serves the whole form and is also handed to flashProcess, so the
    ''' results text uses the same language.
    ''' </summary>
    Private _langAdmin As New languageAdmin

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Must come after InitializeComponent, because the controls whose texts are set exist only
        ' after that call.
        setTexts()
        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub setTexts()
        Me.txt_directorio.Text = Me.langAdmin.translate("SELECTSITEROOT")
        Me.btn_examinar.Text = Me.langAdmin.translate("BROWSE")
        Me.btn_buscarDocs.Text = Me.langAdmin.translate("SEARCHDOCS")
        Me.filterBox.Text = Me.langAdmin.translate("FILEFILTER")
        Me.lab_otros.Text = Me.langAdmin.translate("OTHER")
        Me.btn_procesar.Text = Me.langAdmin.translate("PROCESSDOCS")
        Me.ch_backup.Text = Me.langAdmin.translate("MAKEBACKUP")
        Me.grp_results.Text = Me.langAdmin.translate("PROCESSRESULTS")
        Me.btn_selectAll.Text = Me.langAdmin.translate("SELECTALL")
        Me.btn_selectNone.Text = Me.langAdmin.translate("SELECTNONE")
        Me.btn_invertSel.Text = Me.langAdmin.translate("SELECTINVERT")
        ' The banner image is chosen by language, e.g. resources/banner_<currentLang>.png next
        ' to the executable, joined with the system's own separator so that Bitmap finds it on
        ' Windows and elsewhere. The Bitmap constructor throws if that file is missing.
        Me.banner.Image = New Bitmap(Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "resources", "banner_" & Me.langAdmin.currentLang & ".png"))
    End Sub

    Private Sub btn_examinar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_examinar.Click
        Dim fileDlg As New FolderBrowserDialog
        ' A fresh dialog starts with an empty SelectedPath, so cancelling leaves it empty and the
        ' check below skips any change.
        fileDlg.ShowDialog()

        If fileDlg.SelectedPath <> "" Then
            ' resetUI hides btn_buscarDocs, so it is shown again below once the new path is in
            ' place.
            Me.resetUI()
            Me.txt_directorio.Text = fileDlg.SelectedPath
            Me.btn_buscarDocs.Visible = True
        End If
    End Sub

    Private Sub btn_buscarDocs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_buscarDocs.Click
        Dim filtro As ArrayList = Me.armarFiltro()
        Me.btn_buscarDocs.Text = Me.langAdmin.translate("SEARCHING")
        ' The scan runs on the UI thread, so the form is repainted first to make the "searching"
        ' label appear while the scan blocks.
        Me.Refresh()
        ' An empty filter means no type is checked and the extra-types box is blank, so no
        ' scan is run and the last search's grid and pages stay as they are.
        If Not filtro.Count = 0 Then
            ' A new list is needed here because popularGrilla appends to editableList rather than
            ' replacing it.
            Me.editableList = New ArrayList
            Dim ProcesoFolder As New FolderProcess(filtro)
            Dim results As ArrayList = ProcesoFolder.compilarLista(Me.txt_directorio.Text)
            ' The count covers every file found, including ones that are not editable, so a scan
            ' with only non-editable matches still enables the buttons over an empty grid.
            If results.Count = 0 Then
                Me.DataGrid1.DataSource = Nothing
                Me.btn_procesar.Visible = False
                Me.btn_selectAll.Enabled = False
                Me.btn_selectNone.Enabled = False
                Me.btn_invertSel.Enabled = False
                MessageBox.Show(Me.langAdmin.translate("NODOCSTOPROCESS"), Me.langAdmin.translate("ATENTION"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Me.armarGrilla(results)
                Me.btn_procesar.Visible = True
                Me.btn_selectAll.Enabled = True
                Me.btn_selectNone.Enabled = True
                Me.btn_invertSel.Enabled = True
            End If
        Else
            MessageBox.Show(Me.langAdmin.translate("MUSTCHOOSEFILETYPE"), Me.langAdmin.translate("ATENTION"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        ' Restores the button label in every branch, including when the filter was empty.
        Me.btn_buscarDocs.Text = Me.langAdmin.translate("SEARCHDOCS")
    End Sub

    ''' <summary>
    ''' Returns extensions without dots in check-box order, then the typed extras. For example, asp
    ''' and html ticked with "css, js" typed gives asp, html, css, js. Duplicates are kept.
    ''' </summary>
    Public Function armarFiltro() As ArrayList

        Dim filtro As New ArrayList
        If Me.ch_asp.Checked Then
            filtro.Add("asp")
        End If
        If Me.ch_aspx.Checked Then
            filtro.Add("aspx")
        End If
        If Me.ch_htm.Checked Then
            filtro.Add("htm")
        End If
        If Me.ch_html.Checked Then
            filtro.Add("html")
        End If
        If Me.ch_jsp.Checked Then
            filtro.Add("jsp")
        End If
        If Me.ch_php.Checked Then
            filtro.Add("php")
        End If

        If Me.txt_otros.Text <> "" Then
            Dim count As Integer
            ' Each comma-separated part is trimmed before it is added, so a trailing comma such as
            ' "css," adds an empty entry.
            Dim auxFil As String() = Me.txt_otros.Text.Split(","c)
            count = 0
            While count < auxFil.Length
                auxFil(count) = auxFil(count).Trim
                filtro.Add(auxFil(count))
                count = count + 1
            End While
        End If

        Return filtro
    End Function

    ''' <summary>
    ''' Clears styles left from an earlier search, fills a new table, then adds a check-box column
    ''' and two text columns and binds them with SetGridStyle.
    ''' </summary>
    Public Function armarGrilla(ByVal results As ArrayList)
        'limpiar las posibles columnas creadas previamente
        flashRelease.GalnoNex.ZENVITECGrid.CGrid.ClearTableStyles(Me.DataGrid1)

        'Establecer el recordset origen de datos
        Dim dt As DataTable = New DataTable("MyFirstTable")
        popularGrilla(results, dt)

        'Establecer propiedades Columnas
        Dim ts As DataGridTableStyle = flashRelease.GalnoNex.ZENVITECGrid.CGrid.GetTableStyle(dt)

        Dim CheckCol As New flashRelease.GalnoNex.ZENVITECGrid.CGridCheckBoxStyle( _
           "Column1", _
           60, _
           HorizontalAlignment.Center, _
           False, _
           "Procesar", _
           "", _
           "N", _
           "Y", _
           False, _
           "")

        flashRelease.GalnoNex.ZENVITECGrid.CGrid.AddColumn(ts, CheckCol)

        Dim TextCol As New flashRelease.GalnoNex.ZENVITECGrid.CGridTextBoxStyle( _
            "Column2", _
            125, _
            HorizontalAlignment.Left, _
            True, _
            "Nombre", _
            String.Empty, _
            "" _
        )

        flashRelease.GalnoNex.ZENVITECGrid.CGrid.AddColumn(ts, TextCol)

        Dim TextCol2 As New flashRelease.GalnoNex.ZENVITECGrid.CGridTextBoxStyle( _
           "Column3", _
           140, _
           HorizontalAlignment.Left, _
           True, _
           "Carpeta", _
           String.Empty, _
           "" _
       )

        flashRelease.GalnoNex.ZENVITECGrid.CGrid.AddColumn(ts, TextCol2)

        ts.AlternatingBackColor = Color.FromArgb(232, 237, 221)

        ' Stops the grid offering a blank new row, which would have no matching entry in
        ' editableList.
        dt.DefaultView.AllowNew = False
        flashRelease.GalnoNex.ZENVITECGrid.CGrid.SetGridStyle(Me.DataGrid1, dt, ts)

    End Function

    ''' <summary>
    ''' Adds only editable files. Each row starts with "Y" in the first column, and the same
    ''' pageFile is appended to editableList, so grid row i and editableList(i) refer to the same
    ''' file.
    ''' </summary>
    Public Function popularGrilla(ByVal results As ArrayList, ByVal dt As DataTable)

        dt.Columns.Add("column1")
        dt.Columns.Add("column2")
        dt.Columns.Add("column3")

        Dim insertRow() As Object
        Dim x As pageFile

        For Each x In results
            If x.editable Then
                insertRow = New Object() {"Y", x.name, x.localpath}
                flashRelease.GalnoNex.ZENVITECGrid.CGrid.AddRowToTable(dt, insertRow)
                editableList.Add(x)
            End If
        Next
    End Function

    Private Sub DataGrid1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseUp
        Dim checkedValue As Boolean
        Dim colName As String
        Try
            Dim value As Object = Nothing
            ' A row index below zero is treated as a click that hit no row.
            Dim rowIndex As Integer = flashRelease.GalnoNex.ZENVITECGrid.CGrid.GetClickedCellAndRow( _
                CType(Me.DataGrid1.DataSource, DataTable), _
                Me.DataGrid1, _
                colName, _
                value, _
                False _
            )

            If rowIndex > -1 AndAlso colName.ToLower = "column1" Then
                rowIndex = flashRelease.GalnoNex.ZENVITECGrid.CGrid.SelectCheckBoxRow( _
                    CType(Me.DataGrid1.DataSource, DataTable), _
                    Me.DataGrid1, _
                    e, _
                    "Column1", _
                    checkedValue, _
                    0, _
                    True _
                )
                ' Depends on the row-order match built in popularGrilla; the returned row index
                ' selects the pageFile whose doEdit follows the box.
                Me.editableList.Item(rowIndex).doEdit = checkedValue
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Only items with doEdit set are processed; if none are ticked, a warning is shown and nothing
    ''' else happens.
    ''' </summary>
    Private Sub btn_procesar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_procesar.Click

        Dim procesoFinal As New ArrayList
        Dim candidato As pageFile
        For Each candidato In Me.editableList
            If candidato.doEdit Then
                procesoFinal.Add(candidato)
            End If
        Next
        If procesoFinal.Count = 0 Then
            MessageBox.Show(Me.langAdmin.translate("MUSTSELECTONEDOC"), Me.langAdmin.translate("ATENTION"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Me.btn_procesar.Text = Me.langAdmin.translate("PROCESSING")
            Me.Refresh()
            Dim flashProc As New flashProcess

            flashProc.langAdmin = Me.langAdmin
            ' The scripts are copied into the site folder before any file is processed.
            Me.copiarJS()

            Dim results As String = flashProc.processFiles(procesoFinal, Me.txt_directorio.Text, Me.ch_backup.Checked)
            Me.btn_procesar.Text = Me.langAdmin.translate("PROCESSDONE")
            ' Processing and searching stay disabled after a run; only resetUI, reached by
            ' browsing again, re-enables them.
            Me.btn_procesar.Enabled = False
            Me.btn_buscarDocs.Enabled = False
            Me.grp_results.Visible = True
            Me.txt_results.Text = results
        End If

    End Sub

    Private Sub btn_selectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_selectAll.Click
        Dim pageFileIndex As Integer = 0
        Dim pageFileLoop As pageFile
        For Each pageFileLoop In Me.editableList
            pageFileLoop.doEdit = True
            ' The grid cell at row pageFileIndex, column 0, is the check-box column; the cell and
            ' doEdit are set together so the two stay in step.
            Me.DataGrid1.Item(pageFileIndex, 0) = True
            pageFileIndex += 1
        Next
    End Sub

    Private Sub btn_selectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_selectNone.Click
        Dim pageFileIndex As Integer = 0
        Dim pageFileLoop As pageFile

        For Each pageFileLoop In Me.editableList
            pageFileLoop.doEdit = False
            Me.DataGrid1.Item(pageFileIndex, 0) = False
            pageFileIndex += 1
        Next
    End Sub

    Private Sub btn_invertSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_invertSel.Click
        Dim pageFileIndex As Integer = 0
        Dim pageFileLoop As pageFile
        For Each pageFileLoop In Me.editableList
            ' Flips the cell value, then copies it back into doEdit, so the flag follows the grid
            ' even if the two had differed.
            If Me.DataGrid1.Item(pageFileIndex, 0) = False Then
                Me.DataGrid1.Item(pageFileIndex, 0) = True
            Else
                Me.DataGrid1.Item(pageFileIndex, 0) = False
            End If
            pageFileLoop.doEdit = Me.DataGrid1.Item(pageFileIndex, 0)
            pageFileIndex += 1
        Next
    End Sub

    ''' <summary>
    ''' Creates a flashJs folder under the chosen site root and copies two script files into it from
    ''' the flashJs folder next to the executable. Both copies depend only on whether FLRelease1.js
    ''' already exists, so an existing first file skips both.
    ''' </summary>
    Public Function copiarJS()

        Dim FolderStr As String = Me.txt_directorio.Text
        Dim OriginalProcRoot As String = System.AppDomain.CurrentDomain.BaseDirectory
        If Not Directory.Exists(FolderStr & "\flashJs") Then
            Directory.CreateDirectory(FolderStr & "\flashJs")
        End If
        If Not File.Exists(FolderStr & "\flashJs\FLRelease1.js") Then
            File.Copy(OriginalProcRoot & "\flashJs\FLRelease1.js", FolderStr & "\flashJs\FLRelease1.js")
            File.Copy(OriginalProcRoot & "\flashJs\FLRelease2.js", FolderStr & "\flashJs\FLRelease2.js")
        End If

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.copiarJS()
    End Sub

    ''' <summary>
    ''' Returns the form to its state before a search. It also clears the extra-types box, so typed
    ''' extensions are lost on each new browse.
    ''' </summary>
    Public Function resetUI()

        Me.editableList = New ArrayList
        Me.DataGrid1.ReadOnly = False

        Me.txt_otros.Text = ""
        Me.btn_buscarDocs.Visible = False
        Me.btn_buscarDocs.Enabled = True
        Me.btn_procesar.Visible = False
        Me.btn_procesar.Enabled = True
        Me.btn_procesar.Text = Me.langAdmin.translate("PROCESSDOCS")
        Me.btn_selectAll.Enabled = False
        Me.btn_selectNone.Enabled = False
        Me.btn_invertSel.Enabled = False
        flashRelease.GalnoNex.ZENVITECGrid.CGrid.ClearTableStyles(Me.DataGrid1)
        Me.DataGrid1.DataSource = Nothing

        Me.grp_results.Visible = False

    End Function

    Private Sub banner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles banner.Click
        ' Opens a fixed address in the browser executable when the banner is clicked.
        Process.Start("iexplore.exe", "www.webpublisher.example")
    End Sub

    Private Sub img_donate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles img_donate.Click
        ' The address comes from the translation table, so it can differ by language.
        Process.Start("iexplore.exe", Me.langAdmin.translate("DONATEURL"))
    End Sub
End Class
