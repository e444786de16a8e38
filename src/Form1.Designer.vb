Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents txt_directorio As System.Windows.Forms.TextBox
    Friend WithEvents btn_examinar As System.Windows.Forms.Button
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents btn_buscarDocs As System.Windows.Forms.Button
    Friend WithEvents filterBox As System.Windows.Forms.GroupBox
    Friend WithEvents ch_htm As System.Windows.Forms.CheckBox
    Friend WithEvents ch_html As System.Windows.Forms.CheckBox
    Friend WithEvents ch_php As System.Windows.Forms.CheckBox
    Friend WithEvents ch_jsp As System.Windows.Forms.CheckBox
    Friend WithEvents ch_asp As System.Windows.Forms.CheckBox
    Friend WithEvents ch_aspx As System.Windows.Forms.CheckBox
    Friend WithEvents txt_otros As System.Windows.Forms.TextBox
    Friend WithEvents lab_otros As System.Windows.Forms.Label
    Friend WithEvents btn_procesar As System.Windows.Forms.Button
    Friend WithEvents ch_backup As System.Windows.Forms.CheckBox
    Friend WithEvents grp_results As System.Windows.Forms.GroupBox
    Friend WithEvents txt_results As System.Windows.Forms.TextBox
    Friend WithEvents banner As System.Windows.Forms.PictureBox
    Friend WithEvents btn_selectAll As System.Windows.Forms.Button
    Friend WithEvents btn_selectNone As System.Windows.Forms.Button
    Friend WithEvents btn_invertSel As System.Windows.Forms.Button
    Friend WithEvents img_donate As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.txt_directorio = New System.Windows.Forms.TextBox
        Me.btn_examinar = New System.Windows.Forms.Button
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.btn_buscarDocs = New System.Windows.Forms.Button
        Me.filterBox = New System.Windows.Forms.GroupBox
        Me.lab_otros = New System.Windows.Forms.Label
        Me.txt_otros = New System.Windows.Forms.TextBox
        Me.ch_htm = New System.Windows.Forms.CheckBox
        Me.ch_html = New System.Windows.Forms.CheckBox
        Me.ch_php = New System.Windows.Forms.CheckBox
        Me.ch_jsp = New System.Windows.Forms.CheckBox
        Me.ch_asp = New System.Windows.Forms.CheckBox
        Me.ch_aspx = New System.Windows.Forms.CheckBox
        Me.btn_procesar = New System.Windows.Forms.Button
        Me.ch_backup = New System.Windows.Forms.CheckBox
        Me.grp_results = New System.Windows.Forms.GroupBox
        Me.txt_results = New System.Windows.Forms.TextBox
        Me.banner = New System.Windows.Forms.PictureBox
        Me.btn_selectAll = New System.Windows.Forms.Button
        Me.btn_selectNone = New System.Windows.Forms.Button
        Me.btn_invertSel = New System.Windows.Forms.Button
        Me.img_donate = New System.Windows.Forms.PictureBox
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.filterBox.SuspendLayout()
        Me.grp_results.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt_directorio
        '
        Me.txt_directorio.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(237, Byte), CType(221, Byte))
        Me.txt_directorio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_directorio.Location = New System.Drawing.Point(8, 128)
        Me.txt_directorio.Name = "txt_directorio"
        Me.txt_directorio.Size = New System.Drawing.Size(384, 20)
        Me.txt_directorio.TabIndex = 0
        Me.txt_directorio.Text = ""
        '
        'btn_examinar
        '
        Me.btn_examinar.BackgroundImage = CType(resources.GetObject("btn_examinar.BackgroundImage"), System.Drawing.Image)
        Me.btn_examinar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_examinar.ForeColor = System.Drawing.Color.White
        Me.btn_examinar.Location = New System.Drawing.Point(408, 128)
        Me.btn_examinar.Name = "btn_examinar"
        Me.btn_examinar.Size = New System.Drawing.Size(80, 23)
        Me.btn_examinar.TabIndex = 1
        '
        'DataGrid1
        '
        Me.DataGrid1.AllowNavigation = False
        Me.DataGrid1.AllowSorting = False
        Me.DataGrid1.BackgroundColor = System.Drawing.Color.FromArgb(CType(236, Byte), CType(241, Byte), CType(214, Byte))
        Me.DataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DataGrid1.CaptionBackColor = System.Drawing.Color.FromArgb(CType(150, Byte), CType(182, Byte), CType(19, Byte))
        Me.DataGrid1.ColumnHeadersVisible = False
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.DataGrid1.Location = New System.Drawing.Point(8, 152)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.ParentRowsBackColor = System.Drawing.Color.FromArgb(CType(150, Byte), CType(182, Byte), CType(19, Byte))
        Me.DataGrid1.RowHeadersVisible = False
        Me.DataGrid1.Size = New System.Drawing.Size(384, 200)
        Me.DataGrid1.TabIndex = 2
        '
        'btn_buscarDocs
        '
        Me.btn_buscarDocs.BackgroundImage = CType(resources.GetObject("btn_buscarDocs.BackgroundImage"), System.Drawing.Image)
        Me.btn_buscarDocs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_buscarDocs.ForeColor = System.Drawing.Color.White
        Me.btn_buscarDocs.Location = New System.Drawing.Point(408, 160)
        Me.btn_buscarDocs.Name = "btn_buscarDocs"
        Me.btn_buscarDocs.Size = New System.Drawing.Size(144, 23)
        Me.btn_buscarDocs.TabIndex = 1
        Me.btn_buscarDocs.Visible = False
        '
        'filterBox
        '
        Me.filterBox.Controls.Add(Me.lab_otros)
        Me.filterBox.Controls.Add(Me.txt_otros)
        Me.filterBox.Controls.Add(Me.ch_htm)
        Me.filterBox.Controls.Add(Me.ch_html)
        Me.filterBox.Controls.Add(Me.ch_php)
        Me.filterBox.Controls.Add(Me.ch_jsp)
        Me.filterBox.Controls.Add(Me.ch_asp)
        Me.filterBox.Controls.Add(Me.ch_aspx)
        Me.filterBox.Location = New System.Drawing.Point(560, 120)
        Me.filterBox.Name = "filterBox"
        Me.filterBox.Size = New System.Drawing.Size(144, 136)
        Me.filterBox.TabIndex = 3
        Me.filterBox.TabStop = False
        '
        'lab_otros
        '
        Me.lab_otros.Location = New System.Drawing.Point(8, 88)
        Me.lab_otros.Name = "lab_otros"
        Me.lab_otros.Size = New System.Drawing.Size(100, 16)
        Me.lab_otros.TabIndex = 2
        '
        'txt_otros
        '
        Me.txt_otros.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(237, Byte), CType(221, Byte))
        Me.txt_otros.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_otros.Location = New System.Drawing.Point(8, 104)
        Me.txt_otros.Name = "txt_otros"
        Me.txt_otros.Size = New System.Drawing.Size(128, 20)
        Me.txt_otros.TabIndex = 1
        Me.txt_otros.Text = ""
        '
        'ch_htm
        '
        Me.ch_htm.Checked = True
        Me.ch_htm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_htm.Location = New System.Drawing.Point(8, 16)
        Me.ch_htm.Name = "ch_htm"
        Me.ch_htm.Size = New System.Drawing.Size(48, 24)
        Me.ch_htm.TabIndex = 0
        Me.ch_htm.Text = "htm"
        '
        'ch_html
        '
        Me.ch_html.Checked = True
        Me.ch_html.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_html.Location = New System.Drawing.Point(72, 16)
        Me.ch_html.Name = "ch_html"
        Me.ch_html.Size = New System.Drawing.Size(48, 24)
        Me.ch_html.TabIndex = 0
        Me.ch_html.Text = "html"
        '
        'ch_php
        '
        Me.ch_php.Checked = True
        Me.ch_php.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_php.Location = New System.Drawing.Point(8, 40)
        Me.ch_php.Name = "ch_php"
        Me.ch_php.Size = New System.Drawing.Size(48, 24)
        Me.ch_php.TabIndex = 0
        Me.ch_php.Text = "php"
        '
        'ch_jsp
        '
        Me.ch_jsp.Checked = True
        Me.ch_jsp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_jsp.Location = New System.Drawing.Point(72, 40)
        Me.ch_jsp.Name = "ch_jsp"
        Me.ch_jsp.Size = New System.Drawing.Size(48, 24)
        Me.ch_jsp.TabIndex = 0
        Me.ch_jsp.Text = "jsp"
        '
        'ch_asp
        '
        Me.ch_asp.Checked = True
        Me.ch_asp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_asp.Location = New System.Drawing.Point(8, 64)
        Me.ch_asp.Name = "ch_asp"
        Me.ch_asp.Size = New System.Drawing.Size(48, 24)
        Me.ch_asp.TabIndex = 0
        Me.ch_asp.Text = "asp"
        '
        'ch_aspx
        '
        Me.ch_aspx.Checked = True
        Me.ch_aspx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_aspx.Location = New System.Drawing.Point(72, 64)
        Me.ch_aspx.Name = "ch_aspx"
        Me.ch_aspx.Size = New System.Drawing.Size(48, 24)
        Me.ch_aspx.TabIndex = 0
        Me.ch_aspx.Text = "aspx"
        '
        'btn_procesar
        '
        Me.btn_procesar.BackgroundImage = CType(resources.GetObject("btn_procesar.BackgroundImage"), System.Drawing.Image)
        Me.btn_procesar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_procesar.ForeColor = System.Drawing.Color.White
        Me.btn_procesar.Location = New System.Drawing.Point(408, 192)
        Me.btn_procesar.Name = "btn_procesar"
        Me.btn_procesar.Size = New System.Drawing.Size(144, 23)
        Me.btn_procesar.TabIndex = 1
        Me.btn_procesar.Visible = False
        '
        'ch_backup
        '
        Me.ch_backup.Checked = True
        Me.ch_backup.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ch_backup.Location = New System.Drawing.Point(408, 256)
        Me.ch_backup.Name = "ch_backup"
        Me.ch_backup.Size = New System.Drawing.Size(192, 24)
        Me.ch_backup.TabIndex = 5
        '
        'grp_results
        '
        Me.grp_results.Controls.Add(Me.txt_results)
        Me.grp_results.Location = New System.Drawing.Point(408, 288)
        Me.grp_results.Name = "grp_results"
        Me.grp_results.Size = New System.Drawing.Size(296, 104)
        Me.grp_results.TabIndex = 6
        Me.grp_results.TabStop = False
        Me.grp_results.Visible = False
        '
        'txt_results
        '
        Me.txt_results.AutoSize = False
        Me.txt_results.BackColor = System.Drawing.Color.FromArgb(CType(232, Byte), CType(237, Byte), CType(221, Byte))
        Me.txt_results.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_results.Location = New System.Drawing.Point(15, 16)
        Me.txt_results.Multiline = True
        Me.txt_results.Name = "txt_results"
        Me.txt_results.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_results.Size = New System.Drawing.Size(273, 80)
        Me.txt_results.TabIndex = 0
        Me.txt_results.Text = ""
        '
        'banner
        '
        Me.banner.Cursor = System.Windows.Forms.Cursors.Hand
        Me.banner.Image = CType(resources.GetObject("banner.Image"), System.Drawing.Image)
        Me.banner.Location = New System.Drawing.Point(8, 8)
        Me.banner.Name = "banner"
        Me.banner.Size = New System.Drawing.Size(696, 112)
        Me.banner.TabIndex = 7
        Me.banner.TabStop = False
        '
        'btn_selectAll
        '
        Me.btn_selectAll.BackgroundImage = CType(resources.GetObject("btn_selectAll.BackgroundImage"), System.Drawing.Image)
        Me.btn_selectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_selectAll.ForeColor = System.Drawing.Color.White
        Me.btn_selectAll.Location = New System.Drawing.Point(8, 360)
        Me.btn_selectAll.Name = "btn_selectAll"
        Me.btn_selectAll.Size = New System.Drawing.Size(128, 23)
        Me.btn_selectAll.TabIndex = 8
        '
        'btn_selectNone
        '
        Me.btn_selectNone.BackgroundImage = CType(resources.GetObject("btn_selectNone.BackgroundImage"), System.Drawing.Image)
        Me.btn_selectNone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_selectNone.ForeColor = System.Drawing.Color.White
        Me.btn_selectNone.Location = New System.Drawing.Point(136, 360)
        Me.btn_selectNone.Name = "btn_selectNone"
        Me.btn_selectNone.Size = New System.Drawing.Size(128, 23)
        Me.btn_selectNone.TabIndex = 8
        '
        'btn_invertSel
        '
        Me.btn_invertSel.BackgroundImage = CType(resources.GetObject("btn_invertSel.BackgroundImage"), System.Drawing.Image)
        Me.btn_invertSel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_invertSel.ForeColor = System.Drawing.Color.White
        Me.btn_invertSel.Location = New System.Drawing.Point(264, 360)
        Me.btn_invertSel.Name = "btn_invertSel"
        Me.btn_invertSel.Size = New System.Drawing.Size(128, 23)
        Me.btn_invertSel.TabIndex = 8
        '
        'img_donate
        '
        Me.img_donate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.img_donate.Image = CType(resources.GetObject("img_donate.Image"), System.Drawing.Image)
        Me.img_donate.Location = New System.Drawing.Point(642, 258)
        Me.img_donate.Name = "img_donate"
        Me.img_donate.Size = New System.Drawing.Size(64, 32)
        Me.img_donate.TabIndex = 9
        Me.img_donate.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(228, Byte), CType(233, Byte), CType(208, Byte))
        Me.ClientSize = New System.Drawing.Size(712, 397)
        Me.Controls.Add(Me.img_donate)
        Me.Controls.Add(Me.btn_selectAll)
        Me.Controls.Add(Me.banner)
        Me.Controls.Add(Me.txt_directorio)
        Me.Controls.Add(Me.grp_results)
        Me.Controls.Add(Me.ch_backup)
        Me.Controls.Add(Me.filterBox)
        Me.Controls.Add(Me.btn_buscarDocs)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.btn_procesar)
        Me.Controls.Add(Me.btn_examinar)
        Me.Controls.Add(Me.btn_selectNone)
        Me.Controls.Add(Me.btn_invertSel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(720, 424)
        Me.MinimumSize = New System.Drawing.Size(720, 424)
        Me.Name = "Form1"
        Me.Text = "FlashRelease"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.filterBox.ResumeLayout(False)
        Me.grp_results.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
