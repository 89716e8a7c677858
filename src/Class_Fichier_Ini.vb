' Stores and reads string settings in an XML file laid out like an INI file, where a root element
' holds section elements and each section holds named value elements. Reading first creates a file
' with only an empty root if it is missing. It then returns the text of a matching value, or an
' empty string. Saving loads the file, which must already exist with a root (for example after a
' read). It then updates matching values or appends a new one, and writes the whole file back.
Imports System.IO
Imports System.Xml

Public Class Class_Fichier_Ini
    Function Function_Read_Valeur_Fichier_INI_XML(ByVal Str_NOEUD As String, ByVal Str_Name_Valeur As String, ByVal Str_nom_fichier_ini As String) As String
        Try
            ' A missing file gets just an empty root element, so the load below and later saves
            ' succeed.
            If Not File.Exists(Str_nom_fichier_ini) Then
                Dim settings2 As New XmlWriterSettings()
                settings2.Indent = True
                Dim writer As XmlWriter = XmlWriter.Create(Str_nom_fichier_ini, settings2)
                ' Ecriture dans le fichier XML 
                writer.WriteStartDocument()
                ' Création du noeud Root          
                writer.WriteStartElement("root")
                ' Fin du noeud   
                writer.WriteEndElement()
                ' Ecriture du fichier XML  
                writer.WriteEndDocument()
                writer.Close()
            End If

            Dim Doc_xmldocfile As New XmlDocument()
            Doc_xmldocfile.Load(Str_nom_fichier_ini)
            ' A file that cannot be loaded throws instead; the catch below also turns that into an
            ' empty string.
            If Doc_xmldocfile.DocumentElement Is Nothing = True Then
                Function_Read_Valeur_Fichier_INI_XML = ""
                Exit Function
            End If

            ' GetElementsByTagName matches sections at any depth below the root, not only its
            ' direct children.
            Dim list As XmlNodeList = Doc_xmldocfile.DocumentElement.GetElementsByTagName(Str_NOEUD)

            For Each xn As XmlNode In list
                For Each xe As XmlNode In xn.ChildNodes
                    ' Names compare case-sensitively, and the first match in document order wins.
                    If xe.LocalName = Str_Name_Valeur Then
                        Return xe.InnerText
                    End If
                Next
            Next
        Catch ex As Exception
            Return ""
        End Try
        Return ""
    End Function
    Sub Function_Save_Valeur_Fichier_INI_XML(ByVal Str_NOEUD As String, ByVal Str_Name_Valeur As String, ByVal Str_Valeur As String, ByVal Str_nom_fichier_INI As String)

        ' _________________________________________ Pour le Fichier XML
        Dim doc As New XmlDocument()
        ' There is no existence check or catch here, so a missing or rootless file makes this call
        ' or the next line throw to the caller.
        doc.Load(Str_nom_fichier_INI)
        Dim Liste_NOEUD As XmlNodeList = doc.DocumentElement.GetElementsByTagName(Str_NOEUD)
        Dim Bln_Trouv_Valeur As Boolean = False
        If Liste_NOEUD.Count = 0 Then
            '' Il y a pas d'info dans le XML
            '   <NOEUD>
            '  	    <Valeur1>Valeur8</Valeur1>
            ' </NOEUD>
            Dim fr As XmlNode = doc.DocumentElement
            Dim lastXElement As XmlElement = doc.CreateElement(Str_NOEUD)
            ' The line break becomes a text child placed before the value element.
            lastXElement.InnerText = vbCrLf
            fr.AppendChild(lastXElement)

            Liste_NOEUD = doc.DocumentElement.GetElementsByTagName(Str_NOEUD)
            Dim Note As XmlElement = doc.CreateElement(Str_Name_Valeur)
            Note.InnerText = Str_Valeur
            Liste_NOEUD.Item(0).AppendChild(Note)
            doc.Save(Str_nom_fichier_INI)
        Else
            Dim Int_Index_NOEUD As Integer = 0
            ' Exit For leaves only the inner loop, so when two sections share the name and both
            ' hold the key, both get the new value.
            For Each xe As Object In Liste_NOEUD
                For Each xn As XmlNode In xe.ChildNodes
                    If xn.LocalName = Str_Name_Valeur Then
                        xn.InnerText = Str_Valeur
                        Bln_Trouv_Valeur = True
                        Exit For
                    End If
                Next
            Next
            If Bln_Trouv_Valeur = False Then
                ' On creer une nouvelle entrée ----------
                Dim Note As XmlElement = doc.CreateElement(Str_Name_Valeur)
                Note.InnerText = Str_Valeur
                ' The new value goes into the first matching section in document order.
                Liste_NOEUD.Item(0).AppendChild(Note)
            End If
            doc.Save(Str_nom_fichier_INI)
        End If
    End Sub
    Public Function Path_Myplugin_DRANERO_INI() As String
        ' Ends with the folder separator (a backslash on Windows), so callers append the file name directly.
        Path_Myplugin_DRANERO_INI = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "DRANERO") & Path.DirectorySeparatorChar
    End Function
    ''' <summary>
    ''' The child is created by XmlDoc so it can be appended into that document's tree.
    ''' </summary>
    Private Sub Créer_noeud(ByRef XmlDoc As XmlDocument, ByRef element As XmlElement, ByVal Str_TAG As String, ByVal Str_Valeur As String)
        Dim Note As XmlElement = XmlDoc.CreateElement(Str_TAG)
        Note.InnerText = Str_Valeur
        element.AppendChild(Note)
    End Sub
End Class
