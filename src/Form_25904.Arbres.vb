Imports System.Drawing
Imports Newtonsoft.Json
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Geometry
Imports System.Linq
Partial Public Class Form_25904
    Inherits Form

    'Gestion export rapport

    'Affichage tableau de donnees

    'Constante pour METHODE Ajouts_Node_enfant_METIER

    '******************************************************************************************************************************
    ' NOTE TECHNIQUE :Désormais l'API TREEVIEW et ImageList_TreeView sont uniquement pour creer des liens de connexion automatisé
    ' avec document
    '******************************************************************************************************************************
    Private Sub AddChildrenRecursive _
(parent As String,
     parentNode As TreeNode,
     childrenOf As Dictionary(Of String, List(Of String)),
     nodeByTenant As Dictionary(Of String, TreeNode),
     childrenCount As Dictionary(Of String, Integer),
     visiting As HashSet(Of String),
     visited As HashSet(Of String),
     rowsByTenant As Dictionary(Of String, List(Of DataGridViewRow)))

        ' An empty tenant name gets no node and no descent, so rows with an empty parent never
        ' appear in the hierarchy.
        If String.IsNullOrEmpty(parent) Then Exit Sub

        'Si déjà entièrement traité et réinséré, on sort
        If visited.Contains(parent) Then Exit Sub

        'Si on est déjà dans la pile DFS (chemin courant)
        '=> lien déjà ajouté depuis le parent → on n’ajoute rien
        If visiting.Contains(parent) Then Exit Sub

        ' The parent goes onto the current path before its children are walked, so a child that
        ' points back to any ancestor is caught as a cycle.
        visiting.Add(parent)

        'Descente sur les enfants
        If childrenOf.ContainsKey(parent) Then
            For Each child In childrenOf(parent)
                ' Only a child already on the current path counts as a cycle. A child reached by
                ' another branch and already finished is not flagged.
                If visiting.Contains(child) Then
                    'enfant déjà dans la pile DFS -> CYCLE
                    'on NE crée PAS de TreeNode (pas de lien), mais on marque la/les ligne(s) EN ROUGE
                    If rowsByTenant.ContainsKey(child) Then
                        For Each dgvr In rowsByTenant(child)
                            ' Every row of the looping tenant gets its NOM_ABOUTISSANT cell
                            ' marked, so the whole loop shows in red even though only one edge is
                            ' dropped.
                            Dim cellE = dgvr.Cells(COL_Raccordement_sur_le_tenant) ' colonne "NOM_ABOUTISSANT"
                            MarkCellError(cellE, $"Cycle détecté entre '{parent}' et '{child}' : lien ignoré.")
                        Next
                    End If
                    'on saute cette arête
                    Continue For
                End If

                ' Récupère ou crée le TreeNode enfant en ne créant qu’UN lien unique ET ON N'ENTRE PAS SI CYCLE CASSE PROGRAMME
                Dim childNode As TreeNode = Nothing
                ' nodeByTenant keeps one TreeNode per tenant. A tenant reached again reuses that
                ' node instead of getting a second one.
                If Not nodeByTenant.TryGetValue(child, childNode) Then

                    'texte avec compteur (childrenCount posé par ta méthode d’affichage)
                    Dim txt As String = $"{child} ({If(childrenCount.ContainsKey(child), childrenCount(child), 0)})"
                    childNode = parentNode.Nodes.Add(txt)
                    childNode.Tag = child
                    childNode.ImageIndex = 1
                    childNode.SelectedImageIndex = 1
                    nodeByTenant(child) = childNode
                Else
                    If childNode.Parent IsNot parentNode Then
                        childNode.Remove()
                        parentNode.Nodes.Add(childNode)
                    End If
                End If

                'Continue la descente avec l’enfant (parentNode = childNode)
                AddChildrenRecursive(child, childNode, childrenOf, nodeByTenant,
                                     childrenCount, visiting, visited, rowsByTenant)
            Next
        End If

        'Fin de traitement du parent (remonte la pile)
        visiting.Remove(parent)
        ' The parent is marked finished only after leaving the path. Later calls for it return at
        ' once, so each subtree is walked only once.
        visited.Add(parent)

    End Sub

    ''' <summary>
    ''' Each column is checked before it is hidden, so a table without these technical columns does
    ''' not throw.
    ''' </summary>
    Private Sub MasquerColonnes_Blocs()

        If DataGridView_BD1.Columns.Contains("DRANERO-DWG") Then DataGridView_BD1.Columns.Item("DRANERO-DWG").Visible = False
        If DataGridView_BD1.Columns.Contains("DRANERO-TYPE") Then DataGridView_BD1.Columns.Item("DRANERO-TYPE").Visible = False
        If DataGridView_BD1.Columns.Contains("DRANERO-HANDLE") Then DataGridView_BD1.Columns.Item("DRANERO-HANDLE").Visible = False
        If DataGridView_BD1.Columns.Contains("DRANERO-POSITION_X") Then DataGridView_BD1.Columns.Item("DRANERO-POSITION_X").Visible = False
        If DataGridView_BD1.Columns.Contains("DRANERO-POSITION_Y") Then DataGridView_BD1.Columns.Item("DRANERO-POSITION_Y").Visible = False
        If DataGridView_BD1.Columns.Contains("DRANERO-NAME_BLOC") Then DataGridView_BD1.Columns.Item("DRANERO-NAME_BLOC").Visible = False
        If DataGridView_BD1.Columns.Contains("DRANERO-COLOR") Then DataGridView_BD1.Columns.Item("DRANERO-COLOR").Visible = False
        If DataGridView_BD1.Columns.Contains("DRANERO-LAYER") Then DataGridView_BD1.Columns.Item("DRANERO-LAYER").Visible = False

    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs)
        TreeView_TENANT.SelectedNode = Nothing
        ' RowCount includes the new-row placeholder, so it is made visible too.
        For j As Integer = 0 To DataGridView_BD1.RowCount - 1
            Me.DataGridView_BD1.Rows(j).Visible = True
        Next
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' The search text is cleared before every row is shown again, so no filter stays applied.
        ToolStripTextBox_rechercher_Plugins.Text = ""
        TreeView_TENANT.SelectedNode = Nothing
        For j As Integer = 0 To DataGridView_BD1.RowCount - 1
            Me.DataGridView_BD1.Rows(j).Visible = True
        Next
    End Sub

    'Color text for each node
    Private ReadOnly PastelVideo As Color = Color.FromArgb(204, 229, 255)          ' Texte bleu pastel
    Private ReadOnly PastelCA As Color = Color.FromArgb(204, 255, 204)             ' Texte vert pastel
    Private ReadOnly PastelIntrus As Color = Color.FromArgb(255, 204, 204)         ' Texte rose pastel

    '--------------------------------------------------------------------
    '  METIER → Treeview
    '--------------------------------------------------------------------
    Private Sub Mise_a_jour_TREEVIEW_METIER()

        ' Without a METIER column the METIER branch is left as it was, not emptied.
        If Not DataGridView_BD1.Columns.Contains("METIER") Then
            Exit Sub
        End If

        ' Regroupement ignorer la casse via troisième param : StringComparer.OrdinalIgnoreCase
        Dim regroupement As New Dictionary(Of String, (affichage As String, tag As String, nbre As Integer, classe As MetierClass))(
            StringComparer.OrdinalIgnoreCase)

        For Each dgvr As DataGridViewRow In DataGridView_BD1.Rows

            If dgvr.IsNewRow Then Continue For
            ' 1) Valeur brute : celle à donner en Tag (matching) et celle à afficher si la valeur existe deja dans liste
            Dim brut As String = SafeStr(dgvr.Cells("METIER").Value)
            ' The normalized value is the grouping key. Together with the OrdinalIgnoreCase
            ' dictionary, values that differ only after normalization or by case fall into one
            ' group.
            Dim cle As String = NormalizeCell(brut)

            ' 2) Met à jour la STYLE BackColor pour cette ligne
            Dim metClass As MetierClass = ClassifierMetier(cle)
            ' A row that matches no trade gets the grid default colour. This clears a colour left
            ' from an earlier classification.
            Dim bg As Color
            Select Case metClass
                Case MetierClass.Video : bg = PastelVideo
                Case MetierClass.CA : bg = PastelCA
                Case MetierClass.Intrusion : bg = PastelIntrus
                Case Else : bg = DataGridView_BD1.DefaultCellStyle.BackColor
            End Select
            For Each dgvc As DataGridViewCell In dgvr.Cells
                dgvc.Style.BackColor = bg
            Next

            ' 3) Première occurrence → affichage = valeur brute (ou "TEXTE VIDE"), tag = valeur "normalisée"
            Dim screenText = If(brut = "", "TEXTE VIDE", brut)
            ' The first row met fixes the label and tag of the group. For example, "Video" then
            ' "VIDEO" give one node "Video (2u)" tagged "Video".
            If Not regroupement.ContainsKey(cle) Then
                regroupement(cle) = (screenText, brut, 1, metClass)
            Else
                ' The tuple is a value type, so the incremented copy must be written back or the
                ' count is lost.
                Dim t = regroupement(cle)
                t.nbre += 1
                regroupement(cle) = t
            End If
        Next

        ' Remplir le TreeView
        TreeView_TENANT.BeginUpdate()

        'Trouver ou créer le node racine « METIER »
        Dim nodemetier As TreeNode = Nothing
        For Each nRoot As TreeNode In TreeView_TENANT.Nodes
            ' The existing METIER root is found by its text prefix and reused. Its children are
            ' cleared so a refresh does not duplicate them.
            If nRoot.Text.StartsWith("METIER", StringComparison.OrdinalIgnoreCase) Then
                nodemetier = nRoot
                Exit For
            End If
        Next
        If nodemetier Is Nothing Then
            nodemetier = TreeView_TENANT.Nodes.Add("METIER")
        Else
            nodemetier.Nodes.Clear()
        End If

        ' Ajouter les enfants METIER
        For Each kvp In regroupement.Values.OrderBy(Function(v) v.affichage, StringComparer.CurrentCultureIgnoreCase)
            ' For example, "VIDEO (12u)" for twelve rows in that trade.
            Dim enfLib As String = $"{kvp.affichage} ({kvp.nbre}u)"
            Dim enfNode As TreeNode = nodemetier.Nodes.Add(enfLib)   ' .Text = AFFICHAGE
            enfNode.Tag = kvp.tag       ' .Tag = valeur telle que lue (pour clé)

            ' Coloriser le node selon METIER
            Select Case kvp.classe
                ' A trade outside the three classes keeps the default text colour.
                Case MetierClass.Video : enfNode.ForeColor = Color.Blue
                Case MetierClass.CA : enfNode.ForeColor = Color.Green
                Case MetierClass.Intrusion : enfNode.ForeColor = Color.Red
            End Select

        Next

        nodemetier.Expand()
        TreeView_TENANT.EndUpdate()

    End Sub

    '--------------------------------------------------------------------
    '  REFERENCE → Treeview
    '--------------------------------------------------------------------

    Private Sub Ajouts_Node_enfant_REFERENCE(
            My_Nodes As TreeNode,
            Str_colonne_filtre_TAG_Nodes As String,
            ByRef DataGridView_BD1 As DataGridView)

        ' Without a supplier reference column, no child is added under My_Nodes.
        If Not DataGridView_BD1.Columns.Contains(COL_REFERENCE_FOURNISSEUR) Then Exit Sub

        ' ---------------------------------------------------------------
        ' 1. Compter toutes les lignes pour chaque référence du parent
        ' ---------------------------------------------------------------
        Dim referenceDejaVu As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        For Each dgvr As DataGridViewRow In DataGridView_BD1.Rows

            ' Only rows whose normalized filter column equals the parent node's tag are counted
            ' under it.
            If NormalizeCell(dgvr.Cells(Str_colonne_filtre_TAG_Nodes).Value) = My_Nodes.Tag Then

                Dim cleRef As String = NormalizeCell(dgvr.Cells(COL_REFERENCE_FOURNISSEUR).Value)

                ' Si déjà traité mais donc plusieurs fois on saute
                If referenceDejaVu.Contains(cleRef) Then Continue For
                referenceDejaVu.Add(cleRef)

                ' Compter combien de lignes partagent ce Tenant + Référence
                Dim cptARef As Integer = 0
                ' Every row is scanned again for each distinct reference, so the cost grows with
                ' rows × distinct references.
                For j As Integer = 0 To DataGridView_BD1.RowCount - 1
                    If NormalizeCell(DataGridView_BD1.Item(Str_colonne_filtre_TAG_Nodes, j).Value) = My_Nodes.Tag Then
                        If NormalizeCell(DataGridView_BD1.Item(COL_REFERENCE_FOURNISSEUR, j).Value) = cleRef Then
                            cptARef += 1
                        End If
                    End If
                Next

                ' The label uses the raw cell of the first matching row, while the tag holds the
                ' normalized key. For example, "ab-12 (4u)" with four matching rows.
                Dim referenceNode As TreeNode = My_Nodes.Nodes.Add(dgvr.Cells(COL_REFERENCE_FOURNISSEUR).Value & " (" & cptARef & "u)")
                referenceNode.Tag = cleRef
                referenceNode.ImageIndex = 2
                referenceNode.SelectedImageIndex = 2

            End If

        Next

    End Sub

    Private Sub Mise_a_jour_Treeview_REFERENCE()

        ' REFERENCE, assure que les colonnes existent avec le nom indiqué
        If Not DataGridView_BD1.Columns.Contains(COL_REFERENCE_FOURNISSEUR) Then Exit Sub
        ' All three columns are required. If one is missing, the REFERENCE branch is left
        ' untouched.
        If Not DataGridView_BD1.Columns.Contains("METIER") Then Exit Sub
        If Not DataGridView_BD1.Columns.Contains(COL_TYPE_MATERIEL) Then Exit Sub

        ' ---------------------------------------------------------------------
        ' 1) REFERENCE, construction du regroupement à deux niveaux
        '    - Root : clé normalisée du METIER
        '    - Level 2 : clé normalisée du TYPE_DE_MATERIEL
        '    - Niveau 3 (porté): clé normalisée de REF_FOURNISSEUR + compteur de lignes
        '    - Pour chaque root, on conserve aussi la classe METIER (Video/CA/Intrusion/Autre)
        '      et son libellé natuel (ecran)
        ' ---------------------------------------------------------------------
        Dim regroupement As New Dictionary(Of String,
        (ecran As String,                                          ' libellé natuel du metier
         classe As MetierClass,                                   ' classe pour colorer le root (optionnel)
         types As Dictionary(Of String,                          ' sous-groupe TYPE
            (ecranType As String,                                ' libellé natuel du TYPE_DE_MATERIEL
             refs As Dictionary(Of String,
                  (ecranRef As String, nbre As Integer))))))(StringComparer.OrdinalIgnoreCase)     ' sous-groupe REFERENCE + nombre de lignes 

        For Each dgvr As DataGridViewRow In DataGridView_BD1.Rows

            ' Null rows and the new-row placeholder are skipped so they add no "TEXTE VIDE" group.
            If dgvr Is Nothing OrElse dgvr.IsNewRow Then Continue For
            ' Valeurs brutes telles que lues pour chaque colonne
            Dim brutMetier As String = SafeStr(dgvr.Cells("METIER").Value)
            Dim brutType As String = SafeStr(dgvr.Cells(COL_TYPE_MATERIEL).Value)
            Dim brutRef As String = SafeStr(dgvr.Cells(COL_REFERENCE_FOURNISSEUR).Value)

            ' Clés normalisées pour le regroupement (comparaison/stabilité)
            Dim cleMetier As String = NormalizeCell(brutMetier)
            Dim cleType As String = NormalizeCell(brutType)
            ' All three levels use normalized keys in OrdinalIgnoreCase dictionaries, so grouping
            ' ignores case at every level.
            Dim cleRef As String = NormalizeCell(brutRef)

            ' Classification METIER -> pour colorier le root si on veut réutiliser la couleur
            Dim classeMetier As MetierClass = ClassifierMetier(cleMetier)

            ' Création/maj racine METIER
            If Not regroupement.ContainsKey(cleMetier) Then
                ' The first row of a trade fixes its label, which becomes "TEXTE VIDE" when the
                ' raw value is empty. Later rows only add types and references.
                regroupement(cleMetier) =
                (
                 ecran:=If(brutMetier = "", "TEXTE VIDE", brutMetier),
                 classe:=classeMetier,
                 types:=New Dictionary(Of String,
                         (ecranType As String,
                          refs As Dictionary(Of String, (ecranRef As String, nbre As Integer))))(StringComparer.OrdinalIgnoreCase)
                 )
            End If

            ' Création/maj sous-dictionnaire TYPE sous le root
            Dim dicTypes = regroupement(cleMetier).types
            If Not dicTypes.ContainsKey(cleType) Then
                ' Type groups are scoped to their trade. The same type under two trades gives two
                ' separate nodes.
                dicTypes(cleType) =
              (
               ecranType:=If(brutType = "", "TEXTE VIDE", brutType),
               refs:=New Dictionary(Of String, (ecranRef As String, nbre As Integer))(StringComparer.OrdinalIgnoreCase)
               )
            End If

            ' Comptabiliser la REFERENCE, on garde cela en mémoire pour implémenter en Level 3 à la fin
            Dim dicRefs = dicTypes(cleType).refs
            If Not dicRefs.ContainsKey(cleRef) Then
                ' A reference starts at 0 and is counted just below. Its first row therefore
                ' counts once, not twice.
                dicRefs(cleRef) = (ecranRef:=If(brutRef = "", "TEXTE VIDE", brutRef), nbre:=0)
            End If
            ' The tuple is copied out, incremented and stored back. Incrementing
            ' dicRefs(cleRef).nbre in place would not update the dictionary.
            Dim tupRef = dicRefs(cleRef)
            tupRef.nbre += 1
            dicRefs(cleRef) = tupRef

        Next

        ' -----------------------------------------------------------------------------------
        ' 2) Remplissage de TreeView_TENANT avec un node parent "REFERENCE" un par un TYPE_DE_MATERIEL
        '    pour lequel chaque node TYPE_DE_MATERIEL porte en Tag la clé cleType,
        '    et chaque enfant porte en Text le libellé affichable (ecranRef) + compteur.
        '    L'intérêt du Tag sur TYPE_DE_MATERIEL est de rechercher ses clé parents à la constitution du lien entre Node(TreeView_TENANT) et la ROW (BD)
        ' -----------------------------------------------------------------------------------
        TreeView_TENANT.BeginUpdate()

        'Cherche ou crée node racine REFERENCE
        Dim nodeRacine As TreeNode = Nothing
        For Each nRoot As TreeNode In TreeView_TENANT.Nodes
            ' The root is matched by prefix, so the existing REFERENCE node is reused and only its
            ' children are rebuilt.
            If nRoot.Text.StartsWith(Str_Texte_Nodes_REFERENCE, StringComparison.OrdinalIgnoreCase) Then
                nodeRacine = nRoot
                Exit For
            End If
        Next

        If nodeRacine Is Nothing Then
            nodeRacine = TreeView_TENANT.Nodes.Add(Str_Texte_Nodes_REFERENCE)
            nodeRacine.ImageIndex = 2                            ' image du parent root
            nodeRacine.SelectedImageIndex = 2
        Else
            nodeRacine.Nodes.Clear()
        End If

        ' Sorting uses the display labels, in culture order ignoring case. Tags keep the
        ' normalized keys used to match rows.
        For Each kvpMetier In regroupement.OrderBy(Function(kv) kv.Value.ecran, StringComparer.CurrentCultureIgnoreCase)

            Dim cleMetier As String = kvpMetier.Key
            Dim libMetier As String = kvpMetier.Value.ecran
            Dim classe As MetierClass = kvpMetier.Value.classe

            ' Création du node METIER
            Dim nodeEnfant As TreeNode = nodeRacine.Nodes.Add(libMetier)
            nodeEnfant.ImageIndex = 2
            nodeEnfant.SelectedImageIndex = 2
            ' The tag holds the normalized key, not the displayed label. Filtering must compare
            ' against normalized cell values.
            nodeEnfant.Tag = cleMetier   ' clé normalisée du métier stockée en BDD

            ' Coloriser la racine selon METIER
            Select Case classe
                Case MetierClass.Video : nodeEnfant.ForeColor = Color.Blue
                Case MetierClass.CA : nodeEnfant.ForeColor = Color.Green
                Case MetierClass.Intrusion : nodeEnfant.ForeColor = Color.Red
                Case Else
            End Select

            ' ----------------------------------------------------------------------------------
            ' 3) A produit un sous-node TYPE_DE_MATERIEL, qui contiendra a son tour les reference differente
            ' ----------------------------------------------------------------------------------
            For Each kvpType In kvpMetier.Value.types.OrderBy(Function(kv) kv.Value.ecranType, StringComparer.CurrentCultureIgnoreCase)

                Dim cleType As String = kvpType.Key
                Dim libType As String = kvpType.Value.ecranType

                Dim nodeType As TreeNode = nodeEnfant.Nodes.Add(libType)
                nodeType.ImageIndex = 2
                nodeType.SelectedImageIndex = 2
                nodeType.Tag = cleType   ' clé normalisée du TYPE_DE_MATERIEL

                ' ----------------------------------------------------------------------------------
                ' 4) pour chacun de ces node TYPE_DE_MATERIEL, un enfant par REFERENCE
                ' ----------------------------------------------------------------------------------

                ' Ajouter les enfants REFERENCE avec compteur 
                For Each kvpRef In kvpType.Value.refs.OrderBy(Function(kv) kv.Value.ecranRef, StringComparer.CurrentCultureIgnoreCase)
                    Dim cleRefNorm As String = kvpRef.Key
                    Dim libRef As String = kvpRef.Value.ecranRef
                    Dim cpt As Integer = kvpRef.Value.nbre

                    ' For example, "DS-2CD (5u)" when five rows share that reference under this
                    ' type and trade.
                    Dim libelleRef As String = $"{libRef} ({cpt}u)"
                    Dim noderef As TreeNode = nodeType.Nodes.Add(libelleRef)
                    noderef.ImageIndex = 2
                    noderef.SelectedImageIndex = 2
                    noderef.Tag = cleRefNorm

                Next

            Next
        Next

        ' Ouvrir la branche du node racine REFERENCE pour bien voir le résultat
        nodeRacine.Expand()
        TreeView_TENANT.EndUpdate()

    End Sub


End Class
