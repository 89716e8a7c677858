''' <summary>
''' Tri des lignes de cartouches (DataGridView_DWG_BD1) dans l'ordre de lecture d'un dossier.
''' </summary>
Public Class Class_Trie_Datagridview

    Private Class InfoTri
        Public Index As Integer
        Public XMin As Double
        Public Xc As Double
        Public Yc As Double
        Public Hauteur As Double
        Public RowBand As Integer
        Public AvecBoite As Boolean
    End Class

    ''' <summary>
    ''' Trie les lignes par bandes : les cartouches sont regroupés en bandes horizontales selon le Y de leur centre, de
    ''' haut en bas (un cartouche est dans la bande du premier cartouche de la bande si son centre est à moins d'une
    ''' demi-hauteur de celui-ci), puis de gauche à droite dans chaque bande (X mini).
    ''' La boîte vient des colonnes DRANERO-BOUNDINGBOX-* (espace objet) ; les lignes sans boîte (présentations) restent
    ''' après, dans leur ordre.
    ''' </summary>
    Public Sub Trie_par_bande_Datagridview(ByVal My_Datagridview As DataGridView)

        Dim Liste_info As New List(Of InfoTri)
        For i = 0 To My_Datagridview.Rows.Count - 1
            If My_Datagridview.Rows(i).IsNewRow Then Continue For
            Dim info As New InfoTri With {.Index = i}
            Dim xmin, xmax, ymin, ymax As Double
            If Lire_double(My_Datagridview, "DRANERO-BOUNDINGBOX-XMIN", i, xmin) AndAlso
               Lire_double(My_Datagridview, "DRANERO-BOUNDINGBOX-XMAX", i, xmax) AndAlso
               Lire_double(My_Datagridview, "DRANERO-BOUNDINGBOX-YMIN", i, ymin) AndAlso
               Lire_double(My_Datagridview, "DRANERO-BOUNDINGBOX-YMAX", i, ymax) AndAlso
               (xmax - xmin) + (ymax - ymin) <> 0 Then
                info.AvecBoite = True
                info.XMin = xmin
                info.Xc = (xmin + xmax) / 2
                info.Yc = (ymin + ymax) / 2
                info.Hauteur = ymax - ymin
            End If
            Liste_info.Add(info)
        Next

        ' bandes : du haut vers le bas
        Dim Avec_boite = Liste_info.Where(Function(x) x.AvecBoite).OrderByDescending(Function(x) x.Yc).ThenBy(Function(x) x.XMin).ToList()
        Dim Bande As Integer = -1
        Dim Yc_bande As Double = 0
        Dim Hauteur_bande As Double = 0
        For Each info In Avec_boite
            If Bande < 0 OrElse Math.Abs(Yc_bande - info.Yc) > Hauteur_bande / 2 Then
                Bande += 1
                Yc_bande = info.Yc
                Hauteur_bande = info.Hauteur
            End If
            info.RowBand = Bande
        Next

        Dim Ordre = Avec_boite.OrderBy(Function(x) x.RowBand).ThenBy(Function(x) x.XMin).ThenBy(Function(x) x.Index).ToList()
        Ordre.AddRange(Liste_info.Where(Function(x) Not x.AvecBoite))

        ' rang de chaque ligne, puis tri de la grille suivant ce rang
        Dim Rang As New Dictionary(Of DataGridViewRow, Integer)
        For k = 0 To Ordre.Count - 1
            Rang(My_Datagridview.Rows(Ordre(k).Index)) = k
        Next
        If Rang.Count > 1 Then
            My_Datagridview.Sort(New Comparateur_rang(Rang))
        End If

    End Sub

    Private Function Lire_double(My_Datagridview As DataGridView, Str_colonne As String, Int_ligne As Integer, ByRef Valeur As Double) As Boolean
        If Not My_Datagridview.Columns.Contains(Str_colonne) Then Return False
        Dim obj = My_Datagridview.Item(Str_colonne, Int_ligne).Value
        If obj Is Nothing OrElse obj Is DBNull.Value Then Return False
        Return Double.TryParse(obj.ToString, Valeur) OrElse Double.TryParse(obj.ToString, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Valeur)
    End Function

    Private Class Comparateur_rang
        Implements IComparer

        Private ReadOnly Rang As Dictionary(Of DataGridViewRow, Integer)

        Public Sub New(Rang_lignes As Dictionary(Of DataGridViewRow, Integer))
            Rang = Rang_lignes
        End Sub

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Return Rang(DirectCast(x, DataGridViewRow)).CompareTo(Rang(DirectCast(y, DataGridViewRow)))
        End Function
    End Class

End Class
