Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports Teigha.DatabaseServices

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
            For Each Nom_presentation In Liste_presentations
                Dim Page = Document_pdf.AddPage()
                ' A3 paysage
                Page.Width = XUnit.FromMillimeter(420)
                Page.Height = XUnit.FromMillimeter(297)
                Using Graphique As XGraphics = XGraphics.FromPdfPage(Page)
                    Dessiner_presentation(db, Nom_presentation, Graphique, Page.Width.Point, Page.Height.Point)
                End Using
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Impression : ") & Nom_presentation, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
            Next
            Document_pdf.Save(Str_chemin_pdf)
        End Using

        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("PDF créé : ") & Str_chemin_pdf, Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
        Return Str_chemin_pdf

    End Function

    ''' <summary>
    ''' Dessine la présentation sur la page, par le rendu simple du remplaçant Teigha (stubs/Teigha/GraphicsSystem.vb).
    ''' Tant que ce rendu n'existe pas, la page reste blanche.
    ''' </summary>
    Private Sub Dessiner_presentation(db As Database, Nom_presentation As String, Graphique As XGraphics, Largeur As Double, Hauteur As Double)
        ' TODO rendu : image de la présentation par le rendu simple du remplaçant, puis Graphique.DrawImage(image, 0, 0, Largeur, Hauteur)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
