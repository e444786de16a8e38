' Rewrites the <object> blocks of a list of pages and saves each page over its file. processFiles
' sets editedItem for each page. editHTMLDoc and processMatches then replace every unprocessed
' block with a noScript copy plus a script call built from its embed attributes, and
' agregarScriptTags adds two library script tags before </head>. editedItem's innerText is the
' shared state that these methods read and rewrite in turn, and BasePath must be set before
' agregarScriptTags runs. The original text can be saved to a backup file first, and a translated
' report of the work is returned.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Xml
Imports TidyATL
Public Class flashProcess
    Private _editedItem As pageFile
    ''' <summary>
    ''' Root of the scanned folder, against which the script paths for each page are made relative.
    ''' </summary>
    Private _basePath As String
    Private _langAdmin As New languageAdmin

#Region "Properties"
    Public Property editedItem() As pageFile
        Get
            Return _editedItem
        End Get
        Set(ByVal Value As pageFile)
            _editedItem = Value
        End Set
    End Property
    Public Property BasePath() As String
        Get
            Return _basePath
        End Get
        Set(ByVal Value As String)
            _basePath = Value
        End Set
    End Property
    Public Property langAdmin() As languageAdmin
        Get
            Return _langAdmin
        End Get
        Set(ByVal Value As languageAdmin)
            _langAdmin = Value
        End Set
    End Property
#End Region

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Each page goes through editing, then script injection, then an optional backup, then
    ''' overwrite. The returned report joins one heading line per page with the lines from
    ''' processMatches.
    ''' </summary>
    Public Function processFiles(ByVal fileList As ArrayList, ByVal basePath As String, ByVal backup As Boolean) As String
        Me.BasePath = basePath
        Dim result As String
        For Each fPage As pageFile In fileList
            '//guardar el path de la pagina actual
            editedItem = fPage
            Dim newInner As String
            ' Captured before any edit, so the backup holds the page exactly as it was read.
            Dim innerOriginal As String = fPage.innerText

            ' result starts as Nothing, which concatenation treats as an empty string.
            result += langAdmin.translate("EDITING") + fPage.name + " ____ " + vbCrLf
            '//Editar posibles flash en el archivo
            result += editHTMLDoc()

            '//Engancha los scripts requeridos en el  doc
            agregarScriptTags()
            newInner = editedItem.innerText

            '//Generar backup
            If backup Then
                ' The backup is written before the page file is overwritten below.
                generarBackup(editedItem.path, innerOriginal)
            End If
            '//Escribir los archivos
            Dim sw As New StreamWriter(fPage.path, False)
            ' The StreamWriter was opened with append False, so the file is replaced entirely.
            sw.Write(newInner)
            sw.Close()
        Next
        Return result
    End Function

    ''' <summary>
    ''' Returns Nothing when the page has no &lt;object&gt; block, which adds nothing to the report.
    ''' Each match runs non-greedily from &lt;object to the nearest &lt;/object&gt;, across lines
    ''' and in any case.
    ''' </summary>
    Public Function editHTMLDoc() As String
        '//para cada file, editarlo
        Dim matches As System.Text.RegularExpressions.MatchCollection = Regex.Matches(editedItem.innerText, "<object.*?</object>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If matches.Count > 0 Then
            Return processMatches(matches)
        End If
    End Function

    ''' <summary>
    ''' The matches come from the text as it was before this call. Each accepted block is swapped
    ''' into editedItem.innerText by exact string replacement of the matched text.
    ''' </summary>
    Public Function processMatches(ByVal matches As System.Text.RegularExpressions.MatchCollection) As String
        Dim result As String
        For Each mtch As System.Text.RegularExpressions.Match In matches
            '///Crear un doc XML limpio con la descripción del objeto especificado
            Dim xmlDoc As New XmlDocument
            Dim okStructure As Boolean = True
            Try
                xmlDoc = buildXMLMatch(mtch.Value)
                ' A block still to process needs its embed for the loader arguments; one without
                ' it is reported like a malformed block and left as it is.
                okStructure = xmlDoc.OuterXml.IndexOf("processed=""true""") <> -1 OrElse xmlDoc.SelectSingleNode("//embed") IsNot Nothing
            Catch ex As Exception
                '//error en la creación del XML
                okStructure = False
            End Try
            If okStructure Then
                '//Verificar que no se ha pocesado ya el elemento
                If xmlDoc.OuterXml.IndexOf("processed=""true""") = -1 Then
                    Dim objElmt As XmlElement = CType(xmlDoc.SelectSingleNode("//object"), XmlElement)
                    objElmt.SetAttribute("processed", "true")
                    Dim embElmt As XmlElement = CType(xmlDoc.SelectSingleNode("//embed"), XmlElement)
                    Dim strbuilder As New StringBuilder

                    '//Setting the different sections of the script
                    strbuilder.Append("<noScript>" + vbCrLf)
                    strbuilder.Append(objElmt.OuterXml + vbCrLf)
                    strbuilder.Append("</noScript>" + vbCrLf)
                    strbuilder.Append("<script>" + vbCrLf)
                    strbuilder.Append("//<!--" + vbCrLf)
                    ' For an embed with src="a.swf" width="300" type="x", the call becomes
                    ' AC_RunFlContentX ("src","a.swf","width","300"). Each pair ends with a comma,
                    ' and the Remove below drops the last one.
                    strbuilder.Append("AC_RunFlContentX (")
                    For Each attrib As XmlAttribute In embElmt.Attributes
                        If attrib.Name <> "pluginspage" And attrib.Name <> "type" Then
                            strbuilder.Append("""" + attrib.Name + """,""" + attrib.Value + """,")
                        End If
                    Next
                    strbuilder.Remove(strbuilder.ToString.Length - 1, 1)
                    strbuilder.Append(");" + vbCrLf)
                    strbuilder.Append("//-->" + vbCrLf)
                    strbuilder.Append("</script>")

                    '//Reemplazar el bloque en el documento Html.
                    Me.editedItem.innerText = editedItem.innerText.Replace(mtch.Value, strbuilder.ToString)
                    ' The report line names the embed's src attribute.
                    result += langAdmin.translate("EDITEDFLASH") + embElmt.GetAttribute("src") + vbCrLf
                End If
            Else
                ' A modal message box is shown once for each block that fails, and the block stays
                ' unchanged in the page.
                MessageBox.Show("Error de estructura XML en el flash - " + editedItem.name, "Alerta", MessageBoxButtons.OK)
                result += "  Error Processing Flash Obj>> " + vbCrLf
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Passes the block through Tidy with XML output and drops the first character of the result
    ''' before loading it. It then reloads the first &lt;object&gt; element as a document of its
    ''' own, so callers see only that element. A parse failure or a missing &lt;object&gt; throws,
    ''' which processMatches catches.
    ''' </summary>
    Public Function buildXMLMatch(ByVal xmlText As String) As XmlDocument
        Dim xDoc As New XmlDocument
        Dim doc As New Tidy.DocumentClass
        doc.SetOptValue(TidyOptionId.TidyXmlOut, "true")
        doc.ParseString(xmlText)
        Dim sb As New StringBuilder
        sb.Append(doc.SaveString)
        sb.Remove(0, 1)
        xDoc.LoadXml(sb.ToString)
        Dim objElmt As XmlElement = CType(xDoc.SelectSingleNode("//object"), XmlElement)
        Dim objDoc As New XmlDocument
        '//utilizar objElmt (<object>)
        objDoc.LoadXml(objElmt.OuterXml)
        Return objDoc
    End Function

    Public Function agregarScriptTags()
        ' Finding an existing FLRelease1.js tag skips injection, so a page is never given the
        ' scripts twice.
        Dim mreg As Match = Regex.Match(editedItem.innerText, "<script.*FLRelease1\.js.*?</script>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not mreg.Success Then
            ' Base C:\site with page C:\site\x\a.htm gives "../", so the src becomes
            ' ../flashJs/FLRelease1.js. A page directly in the base gives "./".
            Dim path As String = fileUtils.getRelativePath(BasePath, editedItem.path)
            Dim injText As String = ""
            '//agrega el script de la librería
            injText = injText _
                      + "<script language=""javascript"" src=""" + path _
                      + "flashJs/FLRelease1.js""> </script>" + vbCrLf
            '//agrega el script de la librería
            injText = injText _
                      + "<script language=""javascript"" src=""" + path _
                      + "flashJs/FLRelease2.js""> </script>" + vbCrLf
            injText += "</head>"
            ' Every "</head>" is matched in any case and replaced by the two tags followed by a
            ' lowercase </head>.
            editedItem.innerText = Regex.Replace(editedItem.innerText, "</head>", injText, RegexOptions.IgnoreCase)
        End If
    End Function
    '// Parametro text se presupone es el texto original 
    '// del archivo (Para hacer copia fiel de la original)
    Public Function generarBackup(ByVal path As String, ByVal text As String)
        ' For C:\site\a.htm the backup is C:\site\a.old. If that file exists, the first free name
        ' among a.old0, a.old1 and so on is used.
        Dim bAName As String
        If System.IO.File.Exists(fileUtils.replaceExtension(path, "old")) Then
            Dim i As Integer = 0
            Dim salir = False
            While Not salir
                If Not (System.IO.File.Exists(fileUtils.replaceExtension(path, "old" + CStr(i)))) Then
                    bAName = fileUtils.replaceExtension(path, "old" + CStr(i))
                    salir = True
                End If
                i += 1
            End While
        Else
            bAName = fileUtils.replaceExtension(path, "old")
        End If
        Dim sw As New StreamWriter(bAName, False)
        sw.Write(text)
        sw.Flush()
        sw.Close()

    End Function

End Class
