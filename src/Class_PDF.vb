Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsSystem

''' <summary>
''' Impression PDF des présentations d'un DWG (PDFsharp).
''' </summary>
Public Class Class_PDF
    Implements IDisposable

    ''' <summary>
    ''' Écrit un seul PDF, à côté du DWG et du même nom (.pdf), dont les pages sont les présentations listées dans la
    ''' grille (colonne DRANERO-LAYOUT), dans l'ordre des lignes de la grille (Form_Dossier la trie sur
    ''' DRANERO-ORDER_LAYOUT, l'ordre des onglets). Form_Dossier passe True, True : un PDF fusionné, en couleur.
    ''' Renvoie le chemin du PDF ("" si aucune présentation).
    ''' </summary>
    Public Function Imprimer_suivant_Dialog_Nœud_Creer_PDF_presentation(ByVal db As Database, Bool_fusionner As Boolean, Bool_couleur As Boolean, ByVal My_Datagridview As DataGridView) As String

        Dim Liste_presentations As New List(Of String)
        If My_Datagridview.Columns.Contains("DRANERO-LAYOUT") Then
            For i = 0 To My_Datagridview.Rows.Count - 1
                If My_Datagridview.Rows(i).IsNewRow Then Continue For
                Dim Nom_presentation = My_Datagridview.Item("DRANERO-LAYOUT", i).Value
                If Nom_presentation IsNot Nothing AndAlso Nom_presentation.ToString <> "" Then
                    Liste_presentations.Add(Nom_presentation.ToString)
                End If
            Next
        End If

        If Liste_presentations.Count = 0 Then
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Aucune présentation à imprimer"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
            Return ""
        End If

        Dim Str_chemin_pdf As String = System.IO.Path.ChangeExtension(db.Filename, ".pdf")

        Using Document_pdf As New PdfDocument()
            Using Transaction_pdf As Transaction = db.TransactionManager.StartTransaction()
                Dim Dictionnaire_presentations As DBDictionary = Transaction_pdf.GetObject(db.LayoutDictionaryId, OpenMode.ForRead)
                For Each Nom_presentation In Liste_presentations
                    If Not Dictionnaire_presentations.Contains(Nom_presentation) Then Continue For
                    Dim Presentation As Layout = Transaction_pdf.GetObject(Dictionnaire_presentations.GetAt(Nom_presentation), OpenMode.ForRead)
                    ' vue = tout le contenu de la présentation ; page A3 dans le sens de ce contenu
                    Dim Vue As Extents3d? = PlainRenderer.Extents(Presentation.BlockTableRecordId)
                    Dim Bool_portrait As Boolean = Vue.HasValue AndAlso (Vue.Value.MaxPoint.Y - Vue.Value.MinPoint.Y) > (Vue.Value.MaxPoint.X - Vue.Value.MinPoint.X)
                    Dim Page = Document_pdf.AddPage()
                    Page.Width = XUnit.FromMillimeter(If(Bool_portrait, 297, 420))
                    Page.Height = XUnit.FromMillimeter(If(Bool_portrait, 420, 297))
                    Using Graphique As XGraphics = XGraphics.FromPdfPage(Page)
                        Dessiner_presentation(Presentation.BlockTableRecordId, Vue, Graphique, Page.Width.Point, Page.Height.Point)
                    End Using
                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Impression : ") & Nom_presentation, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                Next
                Transaction_pdf.Commit()
            End Using
            Document_pdf.Save(Str_chemin_pdf)
        End Using

        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("PDF créé : ") & Str_chemin_pdf, Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
        Return Str_chemin_pdf

    End Function

    ''' <summary>
    ''' Dessine l'espace de la présentation sur la page par le rendu simple du remplaçant Teigha (PlainRenderer) : une
    ''' image de la page (100 points par pouce, fond blanc) posée sur toute la page. Une présentation vide reste blanche.
    ''' </summary>
    Private Sub Dessiner_presentation(Id_espace As ObjectId, Vue As Extents3d?, Graphique As XGraphics, Largeur As Double, Hauteur As Double)
        If Not Vue.HasValue Then Exit Sub
        Dim Largeur_px As Integer = CInt(Largeur / 72 * 100)
        Dim Hauteur_px As Integer = CInt(Hauteur / 72 * 100)
        Using Image_page As New System.Drawing.Bitmap(Largeur_px, Hauteur_px)
            Using g = System.Drawing.Graphics.FromImage(Image_page)
                g.Clear(System.Drawing.Color.White)
                PlainRenderer.Draw(g, Id_espace, Vue.Value, New System.Drawing.Rectangle(0, 0, Largeur_px, Hauteur_px))
            End Using
            Using Flux As New System.IO.MemoryStream()
                Image_page.Save(Flux, System.Drawing.Imaging.ImageFormat.Png)
                Flux.Position = 0
                Using Image_pdf = XImage.FromStream(Flux)
                    Graphique.DrawImage(Image_pdf, 0, 0, Largeur, Hauteur)
                End Using
            End Using
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
