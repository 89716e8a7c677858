Partial Public Class Form_25904
    Inherits Form

    Private liste_copier_BD1 ' Variable qui va contenir temporairement l'information des cellules copiées lors du Copier / Coller de cellule dans les Datagridview
    Private nbre_de_copie_BD1 As Integer ' variable qui va contenir le nombre de copie coller dans le Datagridview
    Private str_BD1_value_save_temp As String ' Variable permettant de lire l'information de la cellule avant modification de l'utilisateur

    Public Bool_en_cours_d_importation As Boolean
    Private bool_modification_fichier_dwg_en_cours

    '------------- Colonnes fusionnées ------------------------------------------------------------------------------------------
    Private Const COL_Nom_en_tant_que_tenant As String = "NOM_TENANT"
    Private Const COL_Raccordement_sur_le_tenant As String = "NOM_ABOUTISSANT"
    Private Const COL_CABLES As String = "TYPE_DE_CABLE"
    Private Const COL_LONGUEUR_DU_CABLES As String = "LONGUEUR_DU_CABLE"
    Private Const Str_Texte_Nodes_CABLES As String = "CABLES"

    '---------------- Mise à jour de la liste des tenant --------------------------------------------------------------------------------
    Private Sub Mise_a_jour_Treeview_CABLES()

        ' Colonnes source
        If Not DataGridView_BD1.Columns.Contains(COL_CABLES) Then Exit Sub
        If Not DataGridView_BD1.Columns.Contains(COL_LONGUEUR_DU_CABLES) Then Exit Sub
        If Not DataGridView_BD1.Columns.Contains("METIER") Then Exit Sub

        ' --- Structure temporaire : METIER_NORM -> (NomOriginalMetier, Classe, Cables) ---
        Dim ci As System.Globalization.CultureInfo = System.Globalization.CultureInfo.GetCultureInfo("fr-FR")

        ' The key is the normalized trade, compared case-insensitively. The value holds the first
        ' raw text seen (used as the node label), the trade class, and the cables per normalized
        ' type as (first raw text, summed length, non-numeric flag).
        Dim dico_metier As Dictionary(Of String, (String, MetierClass, Dictionary(Of String, (String, Double, Boolean)))) _
    = New Dictionary(Of String, (String, MetierClass, Dictionary(Of String, (String, Double, Boolean))))(StringComparer.OrdinalIgnoreCase)

        '---------------------------------------------------------------------------
        ' Parcours du DataGridView source et remplissage du dictionnaire
        '---------------------------------------------------------------------------
        For Each row As DataGridViewRow In DataGridView_BD1.Rows
            If row Is Nothing OrElse row.IsNewRow Then Continue For

            Dim metierBrut As String = SafeStr(row.Cells("METIER").Value)
            Dim metierNorm As String = NormalizeCell(metierBrut)
            Dim classe As MetierClass = ClassifierMetier(metierNorm)

            ' Si métier inconnu on est ok apres avoir noté le texte brut
            If Not dico_metier.ContainsKey(metierNorm) Then
                ' The first raw spelling met becomes the label for the whole group. Rows with an
                ' empty trade are still grouped and shown as "TEXTE VIDE".
                dico_metier(metierNorm) =
                    (If(metierBrut = "", "TEXTE VIDE", metierBrut), classe,
                     New Dictionary(Of String, (String, Double, Boolean))(StringComparer.OrdinalIgnoreCase))
            End If

            Dim typeBrut As String = SafeStr(row.Cells(COL_CABLES).Value)
            Dim typeNorm As String = NormalizeCell(typeBrut)

            ' Informations du format (() de texte ORIGINAL, somme, indicateur erreur)
            Dim cables As Dictionary(Of String, (String, Double, Boolean)) = dico_metier(metierNorm).Item3
            If Not cables.ContainsKey(typeNorm) Then
                ' Each type starts at a length of 0 with no error, so a type whose rows all have
                ' empty lengths shows 0m.
                cables(typeNorm) = (If(typeBrut = "", "TEXTE VIDE", typeBrut), 0.0, False)
            End If

            '--- Lecture longueur ---
            Dim longueurBrute As String = SafeStr(row.Cells(COL_LONGUEUR_DU_CABLES).Value)
            ' fr-FR parsing expects a comma as the decimal separator, so a dot is turned into a
            ' comma and spaces are dropped first; "12.5" and "7,5" both parse and add up to 20
            ' under the same cable type.
            longueurBrute = longueurBrute.Replace(" ", "").Replace(".", ",") ' normalisation minimum

            ' entree is a copy of a value tuple, so changing Item2 or Item3 does not touch the
            ' dictionary until the write-back below.
            Dim entree = cables(typeNorm)

            Dim longueurDouble As Double
            If Double.TryParse(longueurBrute, Globalization.NumberStyles.Any, ci, longueurDouble) Then
                entree.Item2 += longueurDouble
            Else
                If longueurBrute <> "" Then
                    ' The flag stays set once raised, so one bad value makes the node show "valeur
                    ' non numérique" instead of the partial sum. An empty length is neither
                    ' counted nor flagged.
                    entree.Item3 = True   ' erreur : valeur non vide mais non numérique
                End If
            End If

            ' This write-back is what stores the updated sum and error flag; without it every
            ' length would be lost.
            cables(typeNorm) = entree

        Next row

        '---------------------------------------------------------------------------
        ' Construction arborescente dans le TreeView
        '---------------------------------------------------------------------------
        TreeView_TENANT.BeginUpdate()

        ' Recherche d’un nœud racine "CABLES"
        Dim nodeCableRacine As TreeNode = Nothing
        For Each node As TreeNode In TreeView_TENANT.Nodes
            ' This is a prefix match, so an existing root whose text begins with "CABLES" is
            ' reused. Only its children are cleared, and the root keeps its position among the
            ' other roots.
            If node.Text.StartsWith(Str_Texte_Nodes_CABLES, StringComparison.OrdinalIgnoreCase) Then
                nodeCableRacine = node
                Exit For
            End If
        Next

        If nodeCableRacine Is Nothing Then
            nodeCableRacine = TreeView_TENANT.Nodes.Add(Str_Texte_Nodes_CABLES)
            nodeCableRacine.ImageIndex = 3
            nodeCableRacine.SelectedImageIndex = 3
        Else
            nodeCableRacine.Nodes.Clear()
        End If

        ' Parcours des métiers triés
        For Each kvpMetier In dico_metier.OrderBy(Function(k) k.Value.Item1, StringComparer.CurrentCultureIgnoreCase)

            Dim metierNorm As String = kvpMetier.Key
            Dim metierOriginal As String = kvpMetier.Value.Item1

            Dim nodeMetier As TreeNode = nodeCableRacine.Nodes.Add(metierOriginal)
            nodeMetier.ImageIndex = 3
            nodeMetier.SelectedImageIndex = 3
            ' The Tag keeps the normalized key, so a node can be matched back to grid rows
            ' whatever spelling it displays.
            nodeMetier.Tag = metierNorm

            ' Couleur selon la classe identifiée
            Select Case kvpMetier.Value.Item2
                Case MetierClass.Video
                    nodeMetier.ForeColor = Color.Blue
                Case MetierClass.CA
                    nodeMetier.ForeColor = Color.Green
                Case MetierClass.Intrusion
                    nodeMetier.ForeColor = Color.Red
            End Select

            ' --- Ajout des types / longueurs ---
            For Each kvpType In kvpMetier.Value.Item3.OrderBy(Function(k) k.Value.Item1, StringComparer.CurrentCultureIgnoreCase)

                Dim typeNorm As String = kvpType.Key
                Dim typeOriginal As String = kvpType.Value.Item1
                Dim longueurTotale As Double = kvpType.Value.Item2
                Dim erreurLongueur As Boolean = kvpType.Value.Item3 ' True = valeur non numérique

                Dim texteNoeud As String =
                        If(erreurLongueur,
                           $"{typeOriginal} (valeur non numérique)",
                           $"{typeOriginal} ({longueurTotale}m)")

                Dim nodeType As TreeNode = nodeMetier.Nodes.Add(texteNoeud)
                nodeType.ImageIndex = 3
                nodeType.SelectedImageIndex = 3
                nodeType.Tag = typeNorm
            Next

        Next kvpMetier

        nodeCableRacine.Expand()
        ' This closes the BeginUpdate above; drawing of the tree resumes only here.
        TreeView_TENANT.EndUpdate()

    End Sub

    Private Function SafeStr(v As Object) As String
        If v Is Nothing Then Return ""
        Return v.ToString().Trim()
    End Function
    Private Function Depunctuer(s As String) As String
        If String.IsNullOrEmpty(s) Then Return ""

        ' On enlève la ponctuation courante (), . , ; : ! ? - etc.
        Dim sansPonctuation = New String(s.
        Where(Function(c) Char.IsLetterOrDigit(c)).ToArray())

        Return sansPonctuation
    End Function
    Private Function ClassifierMetier(norm As String) As MetierClass
        ' An empty value is always Inconnu.
        If String.IsNullOrEmpty(norm) Then Return MetierClass.Inconnu

        ' On travaille désormais sur la version "dé-ponctuée" de la valeur normalisée
        Dim base As String = Depunctuer(norm)

        ' VIDEO : "VIDEO", "V I D E O", "VIDEOSURVEILLANCE", etc.
        If base.Contains("VIDEO") Then
            Return MetierClass.Video
        End If

        ' CA : uniquement les cas où la valeur est strictement "CA"
        If base = "CA" OrElse (base.Contains("CONTROLE") AndAlso base.Contains("ACCES")) Then
            Return MetierClass.CA
        End If

        ' INTRUSION : "INTRUSION", "DETECTION D'INTRUSION", etc.
        If base.Contains("INTRUS") OrElse base.Contains("INTRUSION") Then
            Return MetierClass.Intrusion
        End If

        Return MetierClass.Inconnu
    End Function

    '------------permet la mise à jour du dwg lors de la modification dans Datagridview-----------------------------------------------
    Private Sub DataGridView_BD1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_BD1.CellValueChanged

        ' While an import is filling the grid, changes are not written to the drawing.
        If Bool_en_cours_d_importation Then Exit Sub

        ' The flag is raised before the index check. It makes FormClosing save the drawing.
        bool_modification_fichier_dwg_en_cours = True

        ' HANDLE: éviter erreurs si e.RowIndex ou e.ColumnIndex = -1
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub

        ' Obtenir la valeur de l'indicateur
        Dim indicateur = DataGridView_BD1("DRANERO-DWG", e.RowIndex).Value

        ' Dans le cas "DRANERO-DWG"="DWG 1"
        If indicateur = "DWG 1" Then
            ' Enclosing class and call
            Using VE = New Class_Datagridview_DWG
                ' str_BD1_value_save_temp carries the value the cell had before the edit, as
                ' captured in CellValidating.
                VE.DataGridView_CellValueChanged(DataGridView_BD1, str_BD1_value_save_temp, Form_Plugins_CAD_V2.DWG1, e.RowIndex, e.ColumnIndex)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' CellValidating runs before the new value is committed, so this keeps the old value for
    ''' CellValueChanged and for paste. Image cells are skipped.
    ''' </summary>
    Private Sub DataGridView_BD1_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DataGridView_BD1.CellValidating
        ' catch original value 
        If DataGridView_BD1.Columns(e.ColumnIndex).CellType.FullName <> "System.Windows.Forms.DataGridViewImageCell" Then
            str_BD1_value_save_temp = DataGridView_BD1(e.ColumnIndex, e.RowIndex).Value()
        End If
    End Sub

    ''' <summary>
    ''' Marks cells that break the tenant rules. Counting happens first, so every duplicate row is
    ''' marked, including the first one.
    ''' </summary>
    Private Sub VerifierDonneesDGV(dgv As DataGridView)
        If dgv Is Nothing Then Return

        ' On compte les occurrences de chaque valeur normalisée
        Dim compteur As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        ' --- Première passe : compter les doublons sur le nom de tenant ---
        If dgv.Columns.Contains(COL_Nom_en_tant_que_tenant) Then
            For Each r As DataGridViewRow In dgv.Rows
                If r.IsNewRow Then Continue For
                Dim valNom As String = NormalizeCell(r.Cells(COL_Nom_en_tant_que_tenant)?.Value)
                If valNom <> "" Then
                    If Not compteur.ContainsKey(valNom) Then
                        compteur(valNom) = 0
                    End If
                    compteur(valNom) += 1
                End If
            Next r
        End If

        ' --- Deuxième passe : appliquer les règles de validation ---
        For Each r As DataGridViewRow In dgv.Rows
            If r.IsNewRow Then Continue For

            ' RÈGLE 1 : longueur du câble doit être numérique
            If dgv.Columns.Contains(COL_LONGUEUR_DU_CABLES) Then
                Dim longueurBrute As String = SafeStr(r.Cells(COL_LONGUEUR_DU_CABLES).Value)
                ' "/" is accepted as meaning no length. Unlike the cable tree, an empty length is
                ' flagged here, because IsNumeric("") is False.
                If longueurBrute <> "/" AndAlso Not IsNumeric(longueurBrute) Then
                    MarkCellError(r.Cells(COL_LONGUEUR_DU_CABLES), "Longueur non numérique ")
                End If
            End If

            ' RÈGLE 2 : pas de doublon sur le nom de tenant
            If dgv.Columns.Contains(COL_Nom_en_tant_que_tenant) Then
                Dim valNom As String = NormalizeCell(r.Cells(COL_Nom_en_tant_que_tenant)?.Value)
                ' Empty names are never counted or reported as duplicates.
                If valNom <> "" Then
                    If compteur.ContainsKey(valNom) AndAlso compteur(valNom) > 1 Then
                        MarkCellError(
                        r.Cells(COL_Nom_en_tant_que_tenant),
                        $"Doublon : le tenant '{valNom}' apparaît {compteur(valNom)} fois."
                    )
                    End If
                End If
            End If

            ' RÈGLE 3 : un tenant ne peut pas être son propre parent
            If dgv.Columns.Contains(COL_Nom_en_tant_que_tenant) AndAlso
               dgv.Columns.Contains(COL_Raccordement_sur_le_tenant) Then

                Dim leTenant As String = NormalizeCell(r.Cells(COL_Nom_en_tant_que_tenant)?.Value)
                Dim leParent As String = NormalizeCell(r.Cells(COL_Raccordement_sur_le_tenant)?.Value)
                ' An empty tenant name is skipped, so two empty cells are not reported.
                If leTenant <> "" AndAlso String.Equals(leTenant, leParent, StringComparison.OrdinalIgnoreCase) Then
                    MarkCellError(
                    r.Cells(COL_Raccordement_sur_le_tenant),
                    "Raccordement invalide : un tenant ne peut pas être son propre parent."
                )
                End If
            End If

        Next r
    End Sub


    ''' <summary>
    ''' This refreshes every tree, the lengths and the validation. It runs after each edit, paste
    ''' and cut.
    ''' </summary>
    Private Sub Mise_a_jour_info()
        Mise_a_jour_TREEVIEW_METIER() ' Liste métier par lieux 
        Mise_a_jour_TREEVIEW_TENANT() ' Liste des TENANT Présents par lieux
        Mise_a_jour_Treeview_REFERENCE() ' Liste des gaines à créer
        Mise_a_jour_Treeview_CABLES() ' mise à jours des longueurs de câbles

        Longueur_mise_a_jour()


        ' --- VERIFICATIONS DU DATAGRIDVIEW ---
        VerifierDonneesDGV(DataGridView_BD1)


    End Sub


    Private Sub DataGridView_BD1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_BD1.CellEndEdit

        Mise_a_jour_info()

    End Sub

    '------------Gestion des touches raccourci pour le Datagridview -------------------------------------------------------
    Private Sub DataGridView_BD1_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView_BD1.KeyDown
        ' e.Handled keeps the grid's own clipboard handling from also running. Copy changes no
        ' value, so nothing is refreshed.
        If e.Control AndAlso e.KeyCode = Keys.C Then
            ' COPIE de cellule 
            Dim OUTILS As New Class_Outils
            OUTILS.Copier_Datagridview(DataGridView_BD1, nbre_de_copie_BD1, liste_copier_BD1)

            e.Handled = True

        ElseIf e.Control AndAlso e.KeyCode = Keys.V Then

            'PASTE  de cellule de cellule 
            Dim OUTILS As New Class_Outils
            OUTILS.Coller_Datagridview(DataGridView_BD1, nbre_de_copie_BD1, liste_copier_BD1, str_BD1_value_save_temp)

            e.Handled = True

            Mise_a_jour_info()
        ElseIf e.Control AndAlso e.KeyCode = Keys.X Then

            'Cut  de cellule de cellule 

            Dim OUTILS As New Class_Outils
            OUTILS.Copier_Datagridview(DataGridView_BD1, nbre_de_copie_BD1, liste_copier_BD1)
            OUTILS.Suppresion_valeur_cellule_Datagridview(DataGridView_BD1)

            e.Handled = True

            Mise_a_jour_info()

        End If


    End Sub

    '----------------------- Fonction recherche textbox métier-----------------
    Public Sub RechercherDansDataGridView(dgv As DataGridView, txtRecherche As ToolStripTextBox)
        ' Matching ignores case by lowering both sides. A row is shown if any cell contains the
        ' text, and an empty search shows every row.
        Dim recherche As String = txtRecherche.Text.Trim().ToLower()

        ' Si le champ de recherche est vide, afficher toutes les lignes
        If String.IsNullOrEmpty(recherche) Then
            For Each row As DataGridViewRow In dgv.Rows
                row.Visible = True
            Next
            Exit Sub
        End If

        ' Parcourir chaque ligne du DataGridView
        For Each row As DataGridViewRow In dgv.Rows
            Dim ligneCorrespond As Boolean = False

            ' Vérifier si la ligne correspond aux critères de recherche
            For Each cell As DataGridViewCell In row.Cells
                If cell.Value IsNot Nothing AndAlso cell.Value.ToString().ToLower().Contains(recherche) Then
                    ligneCorrespond = True
                    Exit For
                End If
            Next

            ' Afficher ou masquer la ligne en fonction de la correspondance
            row.Visible = ligneCorrespond
        Next
    End Sub

    '----------------------- Propagation de la même valeur dans les autres blocs identiques  -----------------------------------------------
    Private Sub PropagerValeurAuxMemesBlocsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PropagerValeurAuxMemesBlocsToolStripMenuItem.Click
        ' For each selected cell, its value is copied into the same column of every other row that
        ' has the same DRANERO-NAME_BLOC. Each copy raises CellValueChanged, which can write to the
        ' drawing.
        Dim Index_COLONNE As Integer
        Dim Index_LIGNE As Integer

        If DataGridView_BD1.SelectedCells.Count > 0 Then

            'Recuperer index cellule selectionné
            For Each cell As DataGridViewCell In DataGridView_BD1.SelectedCells
                'Recuperer index cellule selectionné
                Index_COLONNE = cell.ColumnIndex
                Index_LIGNE = cell.RowIndex

                ' memorisation  de la valeur TAG_BLOC et valeur à propager
                Dim Nom_TAG_BLOC As String = DataGridView_BD1("DRANERO-NAME_BLOC", Index_LIGNE).Value

                'Propagation des valeurs
                For i As Integer = 0 To DataGridView_BD1.RowCount - 1
                    If Index_LIGNE = i Then Continue For 'Eviter de propager sur elle même

                    If Nom_TAG_BLOC = DataGridView_BD1("DRANERO-NAME_BLOC", i).Value Then
                        DataGridView_BD1(Index_COLONNE, i).Value = DataGridView_BD1(Index_COLONNE, Index_LIGNE).Value
                        Maj_texte_information_logiciel("Mise à jour attribut : " & DataGridView_BD1(Index_COLONNE, i).Value & " = " & DataGridView_BD1(Index_COLONNE, Index_LIGNE).Value, Type_Couleur_texte.Noir)

                    End If
                Next
            Next
        Else
            MsgBox("Merci de sélectionner au moins une cellule", vbInformation)
            Exit Sub
        End If
    End Sub
    '------------------- Supprimer les lignes avec la même valeur -----------------------------------------------------------------------
    Private Sub SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem.Click

        ' Only the first selected cell counts: its value and column decide which rows are removed.
        If DataGridView_BD1.SelectedCells.Count - 1 = -1 Then Exit Sub
        Dim valeur_cherche As String = ""
        Dim COLONNE_index As Integer


        valeur_cherche = DataGridView_BD1.SelectedCells.Item(0).Value
        COLONNE_index = DataGridView_BD1.SelectedCells.Item(0).ColumnIndex

        For i As Integer = 0 To DataGridView_BD1.RowCount - 1
            If i >= 0 AndAlso i <= DataGridView_BD1.RowCount - 1 Then

                For j As Integer = 0 To DataGridView_BD1.Rows.Count - 1
                    ' After each removal the row scan starts again from the top, because the
                    ' indexes have shifted.
                    If DataGridView_BD1(COLONNE_index, j).Value = valeur_cherche Then DataGridView_BD1.Rows.RemoveAt(j) : i -= 1 : Exit For
                Next
            End If
        Next
    End Sub

    '------------------- Supprimer les lignes qui ne sont pas avec la même valeur la même valeur -----------------------------------------------------------------------
    Private Sub SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem.Click
        If DataGridView_BD1.SelectedCells.Count - 1 = -1 Then Exit Sub
        Dim valeur_cherche As String = ""
        Dim COLONNE_index As Integer

        valeur_cherche = DataGridView_BD1.SelectedCells.Item(0).Value
        COLONNE_index = DataGridView_BD1.SelectedCells.Item(0).ColumnIndex

        For i As Integer = 0 To DataGridView_BD1.RowCount - 1
            If i >= 0 AndAlso i <= DataGridView_BD1.RowCount - 1 Then
                For j As Integer = 0 To DataGridView_BD1.Rows.Count - 1
                    ' This is the reverse rule: rows whose value differs from the first selected
                    ' cell are removed.
                    If Not DataGridView_BD1(COLONNE_index, j).Value = valeur_cherche Then DataGridView_BD1.Rows.RemoveAt(j) : i -= 1 : Exit For
                Next
            End If
        Next
    End Sub

    '---------------------------------- Recherche dans la liste METIER du Datagridview ----------------------------------
    Private Sub ToolStripTextBox_rechercher_Plugins_TextChanged(sender As Object, e As EventArgs) Handles ToolStripTextBox_rechercher_Plugins.TextChanged
        RechercherDansDataGridView(DataGridView_BD1, ToolStripTextBox_rechercher_Plugins)
    End Sub

    '------------Gestion de la fermeture de la fenetre, sauvegarde avant de quitter --------------------------------------------------------------------------------
    Private Sub Form_25904_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If bool_modification_fichier_dwg_en_cours = True Then
            If Not Form_Plugins_CAD_V2.DWG1 = Nothing Then

                If Form_Plugins_CAD_V2.Save_DWG(Form_Plugins_CAD_V2.DWG1, True) = False Then e.Cancel = True : Exit Sub
            End If
        End If
    End Sub


    Private Sub ToolStripButton_SAve_Click(sender As Object, e As EventArgs) Handles ToolStripButton_SAve.Click
        Try
            Dim imp As New Class_Parametre_outils_Dossier()

            ' This saves only the block list from RichTextBox_les_blocs.
            imp.Sauvegarder_Parametres_25904(RichTextBox_les_blocs)

            MessageBox.Show("Paramètres sauvegardés avec succès.",
                        "Sauvegarde",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show("Erreur lors de la sauvegarde : " & ex.Message,
                        "Erreur",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ToolStripButton_exporter_Click(sender As Object, e As EventArgs) Handles ToolStripButton_exporter.Click

        Using sfd As New SaveFileDialog()
            sfd.Filter = "Fichier paramètres ZENTALOR (*.INIPLS)|*.INIPLS|Tous les fichiers (*.*)|*.*"
            sfd.FileName = "EXPORT-ZENTALOR.INIPLS"

            If sfd.ShowDialog() = DialogResult.OK Then
                Try
                    Dim imp As New Class_Parametre_outils_Dossier()
                    ' On passe bien le RichTextBox_les_blocs suivant votre signature
                    imp.Exporter_Tenants_Blocs(sfd.FileName, RichTextBox_les_blocs)
                    MessageBox.Show("Exportation réussie.", "Exporter",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show("Erreur lors de l’export : " & ex.Message, "Erreur",
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using

    End Sub
    Private Sub ToolStripButton_importer_Click(sender As Object, e As EventArgs) Handles ToolStripButton_importer.Click

        Using ofd As New OpenFileDialog()
            ofd.Filter = "Fichier paramètres ZENTALOR (*.INIPLS)|*.INIPLS|Tous les fichiers (*.*)|*.*"

            If ofd.ShowDialog() = DialogResult.OK Then
                Try
                    Dim imp As New Class_Parametre_outils_Dossier()

                    ' 1. On charge les blocs depuis le fichier (en respectant votre signature)
                    imp.Importer_Tenants_Blocs(ofd.FileName, RichTextBox_les_blocs)

                    ' 2. On sauvegarde automatiquement le contenu dans la config
                    imp.Sauvegarder_Parametres_25904(RichTextBox_les_blocs)

                    MessageBox.Show("Importation réussie et sauvegardée.", "Importer",
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show("Erreur lors de l’import : " & ex.Message, "Erreur",
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End Using

    End Sub

    Private Sub ToolStripButton_bloc_echelle_DWG_Click(sender As Object, e As EventArgs) Handles ToolStripButton_bloc_echelle_DWG.Click
        ' Chemin vers le fichier DWG à ouvrir (dans le dossier "Resources")
        Dim dwgPath = IO.Path.Combine(Application.StartupPath, "Resources", "BLOCS_ECHELLE.dwg")

        ' Vérifier si le fichier existe
        If IO.File.Exists(dwgPath) Then
            ' Ouvrir le fichier DWG avec l'application par défaut
            Ouvrir_avec_application_associee(dwgPath)
        Else
            MessageBox.Show("Le fichier DWG est introuvable : " & dwgPath)
        End If
    End Sub

End Class
