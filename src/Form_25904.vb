' Loads block attributes from the current drawing into a grid, builds a tenant hierarchy from two
' of its columns, and keeps a coloured log of progress. On load, the saved block list is read
' first, because the attribute import is filtered by it; after that come the extra length column,
' the drawing scale and the building height. Maj_texte_information_logiciel appends lines to the
' log box, and once any red line has been written, later messages of undefined colour are shown in
' red as well. Mise_a_jour_TREEVIEW_TENANT clears old red marks, validates parent links row by
' row, and rebuilds the tenant tree under one reusable root node.
Imports Plugins_CAD_V2.Form_Plugins_CAD_V2
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form_25904
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Nothing in this class sets it back to False, so after one red line every later A_DEFINIR
    ''' message is also red.
    ''' </summary>
    Private bool_red As Boolean ' Passe à True au premier message rouge du journal
    Private Str_Liste_Bloc_DWG_Autres As String = "" ' Liste des blocs à importer, séparés par \

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel8 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBox_Hauteur_BAT As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CréerLesPolylignesEntreLeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_importer As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel9 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton_bloc_echelle_DWG As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_mise_a_jour_excel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents PictureBox_button_afficher_DWG As System.Windows.Forms.PictureBox

    ''' <summary>
    ''' Returns False only when the plugin folder is still blank after the settings dialog closes,
    ''' which tells the Load handler to stop.
    ''' </summary>
    Private Function Iniatliser_Paramétre() As Boolean
        Dim Bool_outils_ok As Boolean = True

        ' In VB a string compared with "" is also equal when it is Nothing, so an unset folder
        ' opens the dialog too.
        If Form_Plugins_CAD_V2.Str_mon_dossier_plugins = "" Then
            Using my_settings As New Dialog_Paramétre

            my_settings.ShowDialog()
            End Using

            If String.IsNullOrWhiteSpace(Form_Plugins_CAD_V2.Str_mon_dossier_plugins) Then
                MsgBox("Dossier fonction introuvable merci de définir votre dossier fonction, ouverture paramétre annulé")
                Bool_outils_ok = False
                ' Exit Function returns the function's default value, False, so the caller
                ' abandons the load.
                Exit Function
            End If
        End If

        Dim my_class_parametre_outils_Dossier = New Class_Parametre_outils_Dossier
        ' Fills RichTextBox_les_blocs with the saved block names, one per line.
        my_class_parametre_outils_Dossier.Charger_Parametres_25904(RichTextBox_les_blocs)
        ' Joins the lines with backslashes, e.g. "BLOC_A" and "BLOC_B" on two lines become
        ' "BLOC_A\BLOC_B"; the Load handler passes this string as the import filter.
        Str_Liste_Bloc_DWG_Autres = Me.RichTextBox_les_blocs.Text.Replace(vbLf, "\")

        Return Bool_outils_ok
    End Function

    Private Sub EnregistrerToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EnregistrerToolStripButton.Click
        ' Saving is attempted only when a drawing is loaded in the shared DWG1.
        If Not Form_Plugins_CAD_V2.DWG1 = Nothing Then
            Form_Plugins_CAD_V2.Save_DWG(Form_Plugins_CAD_V2.DWG1, True)
        End If
    End Sub

    Private Sub ToolStripButton_Tailes_colonne_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Tailes_colonne.Click
        Me.DataGridView_BD1.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Writing in red sets bool_red, so later undefined-colour messages also turn red; the blank
    ''' line separates this result from earlier log entries.
    ''' </summary>
    Private Sub ToolStripButton_BD2_Exporter_Click(sender As Object, e As EventArgs) Handles ToolStripButton_BD2_Exporter.Click
        Using my_class_DRANERO_Excel = New Class_DRANERO_Excel
            my_class_DRANERO_Excel.BD_DATAGRIDVIEW_EXPORT_excel(Me.DataGridView_BD1, True)
        End Using

        Maj_texte_information_logiciel(" ", Form_25904.Type_Couleur_texte.Rouge)
        Maj_texte_information_logiciel("Exportation Excel Terminé", Form_25904.Type_Couleur_texte.Rouge)
    End Sub

    ''' <summary>
    ''' The import overwrites grid content from the workbook; the two red log lines follow the same
    ''' pattern as the export.
    ''' </summary>
    Private Sub ToolStripButton_BD2_Importer_Excel_Click(sender As Object, e As EventArgs) Handles ToolStripButton_BD2_Importer_Excel.Click
        Using my_class_DRANERO_Excel = New Class_DRANERO_Excel
            my_class_DRANERO_Excel.BD_DATAGRIDVIEW_IMPORT_excel(Me.DataGridView_BD1, True)
        End Using

        Maj_texte_information_logiciel(" ", Form_25904.Type_Couleur_texte.Rouge)
        Maj_texte_information_logiciel("Importation Excel Terminé", Form_25904.Type_Couleur_texte.Rouge)
    End Sub

    ''' <summary>
    ''' Appends a line and colours only that line: the box length is captured, the text is appended
    ''' with a leading line feed, and that span is selected and coloured. Any colour other than
    ''' Noir, Rouge or Vert leaves the default colour in place.
    ''' </summary>
    Public Sub Maj_texte_information_logiciel(ByVal Str_texte_a_ajouter As String, Type_Couleur As Form_25904.Type_Couleur_texte)
        If Type_Couleur = Type_Couleur_texte.Rouge Then
            bool_red = True
        End If
        If Type_Couleur = Type_Couleur_texte.A_DEFINIR Then
            If bool_red = True Then
                Type_Couleur = Type_Couleur_texte.Rouge
            Else
                Type_Couleur = Type_Couleur_texte.Vert
            End If
        End If
        ' Example: with 10 characters already present, appending "OK" selects from position 10 for
        ' 3 characters, which covers the line feed and both letters.
        Dim Integer_avant As Integer = Me.RichTextBox_Info_Commande_2.Text.Length
        Me.RichTextBox_Info_Commande_2.AppendText(vbLf & Str_texte_a_ajouter)
        Me.RichTextBox_Info_Commande_2.SelectionStart = Integer_avant
        Me.RichTextBox_Info_Commande_2.SelectionLength = Str_texte_a_ajouter.Length + 1
        If Type_Couleur = Type_Couleur_texte.Noir Then
            Me.RichTextBox_Info_Commande_2.SelectionColor = Color.Black
        End If
        If Type_Couleur = Type_Couleur_texte.Rouge Then
            Me.RichTextBox_Info_Commande_2.SelectionColor = Color.Red
        End If
        If Type_Couleur = Type_Couleur_texte.Vert Then
            Me.RichTextBox_Info_Commande_2.SelectionColor = Color.Green
        End If
        ' Moving the caret to the end and scrolling keeps the newest line visible and drops the
        ' selection before further text is added.
        Me.RichTextBox_Info_Commande_2.SelectionStart = Me.RichTextBox_Info_Commande_2.TextLength
        Me.RichTextBox_Info_Commande_2.ScrollToCaret()
    End Sub

    Private Sub Form_25904_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Form_25904(Me)
        ' The flag is raised for the whole load and lowered again on both the early exit and the
        ' normal end.
        Bool_en_cours_d_importation = True
        ' Points the shared external log box at this form's log box.
        Form_Plugins_CAD_V2.RichTextBox_Externe = RichTextBox_Info_Commande_2

        ' Settings must load before the import, since they produce Str_Liste_Bloc_DWG_Autres.
        If Not Iniatliser_Paramétre() Then
            Bool_en_cours_d_importation = False
            Exit Sub
        End If
        Form_Plugins_CAD_V2.Maj_texte_information_logiciel("Importation DWG", Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)

        'Importer données DWG
        Using my_plscad As New Class_DRANERO_Teigha
            ' Reads block attributes from the model space of DWG1 into the grid, filtered by the
            ' backslash-separated block list and labelled "DWG 1".
            my_plscad.Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_avec_filtre(DataGridView_BD1, Form_Plugins_CAD_V2.DWG1, Me.Str_Liste_Bloc_DWG_Autres, "DWG 1", True)

        End Using

        Using m_DRANERO_Teigha As New Class_DRANERO_Teigha
            ' The length column is added after the import, so it sits beside the imported
            ' attribute columns.
            m_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_BD1, Str_column_Longeur, True, True)
        End Using

        'récuperer l'echelle du texte pour la mise a jour de la proprié cotation 
        Using m_DRANERO_Teigha As New Class_DRANERO_Teigha
            ' The height is shown with an "m" suffix using the current culture, e.g. 12.5 gives
            ' "12,5m" under French settings.
            m_DRANERO_Teigha.Importer_DWG_ECHELLE(Form_Plugins_CAD_V2.DWG1, bool_echelle_trouver, Double_echelle, Double_Hauteur_batiment)
            Me.ToolStripTextBox_Hauteur_BAT.Text = Double_Hauteur_batiment & "m"
        End Using

        'Mise a jour information extérieur
        Me.Mise_a_jour_info()
        ' Block columns are hidden before auto-sizing so the widths fit only what remains.
        MasquerColonnes_Blocs()
        Me.DataGridView_BD1.AutoResizeColumns()

        Bool_en_cours_d_importation = False
    End Sub

    Private Sub Mise_a_jour_TREEVIEW_TENANT()
        ' Both tenant columns must exist, otherwise the tree and the grid are left untouched.
        If Not DataGridView_BD1.Columns.Contains(COL_Raccordement_sur_le_tenant) Then Exit Sub
        If Not DataGridView_BD1.Columns.Contains(COL_Nom_en_tant_que_tenant) Then Exit Sub

        ' Clears earlier red marks and messages so that only this run's problems are flagged.
        ResetGridVisualErrors(DataGridView_BD1)

        ' BeginUpdate is paired with EndUpdate in Finally, so the tree repaints even if building
        ' it throws.
        TreeView_TENANT.BeginUpdate()
        Try
            ' -------------------------------
            ' 1) Racine : Str_Texte_Nodes_TENANT
            ' -------------------------------
            Dim tenantRoot As System.Windows.Forms.TreeNode = Nothing
            ' The root is found by case-insensitive text and then reused with its children
            ' cleared, so other top-level nodes stay in place and no duplicate root is added.
            For Each n As System.Windows.Forms.TreeNode In TreeView_TENANT.Nodes
                If String.Equals(n.Text, Str_Texte_Nodes_TENANT, StringComparison.OrdinalIgnoreCase) Then
                    tenantRoot = n
                    Exit For
                End If
            Next

            If tenantRoot Is Nothing Then
                tenantRoot = TreeView_TENANT.Nodes.Add(Str_Texte_Nodes_TENANT)
            Else
                tenantRoot.Nodes.Clear()
            End If

            tenantRoot.ImageIndex = 1
            tenantRoot.SelectedImageIndex = 1

            ' -------------------------------
            ' 2) Parcours colonne unique TENANT : COL_Nom_en_tant_que_tenant
            '    + construction des relations parent / enfant via la colonne RACCORD
            ' -------------------------------
            Dim allTenants As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

            '    Nom tenant -> parent racine via la MODE ("" ou "/")
            Dim tenantToParent As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

            '    Nom Parent normalisé -> liste des tenants enfants
            Dim parentToChildren As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)

            '    Nom Parent normalisé -> nombre d'enfants
            Dim countChildrenPerParent As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

            '    Ordre des tenants rencontré (utile pour ajouter les nœuds racines dans un ordre attendu)
            Dim allTenantsOrder As New List(Of String)

            '    Tenant -> Ligne DBXML
            Dim tenantToRows As New Dictionary(Of String, List(Of System.Windows.Forms.DataGridViewRow))(StringComparer.OrdinalIgnoreCase)


            'process de parcours 1 : compter le nombres de fois que chaque tenant apparait dans la colonne RACCORD 

            For Each row As System.Windows.Forms.DataGridViewRow In DataGridView_BD1.Rows
                ' Pass 1 counts rows, not distinct tenants: rows (A,P), (A,P) and (B,P) give P a
                ' count of 3, which appears later in node titles as "P (3)".
                If row.IsNewRow Then Continue For

                Dim tenantName As String = NormalizeCell(row.Cells(COL_Nom_en_tant_que_tenant)?.Value)
                Dim parentName As String = NormalizeCell(row.Cells(COL_Raccordement_sur_le_tenant)?.Value)

                'auto raccord
                If Not String.IsNullOrEmpty(tenantName) AndAlso String.Equals(parentName, tenantName, StringComparison.OrdinalIgnoreCase) Then
                    MarkCellError(row.Cells(COL_Raccordement_sur_le_tenant), "Raccordement invalide : un tenant ne peut pas être son propre parent.")
                End If

                ' Only the literal "/" is excluded from the counts here, while later passes use
                ' IsRootParent.
                If Not String.IsNullOrEmpty(parentName) AndAlso parentName <> "/" Then
                    If Not countChildrenPerParent.ContainsKey(parentName) Then
                        countChildrenPerParent(parentName) = 0
                    End If
                    countChildrenPerParent(parentName) += 1
                End If
            Next

            'process de parcours 2 : remplir les collections de données (ligne de la DB XML liée a chaque tenant unique)

            For Each row As System.Windows.Forms.DataGridViewRow In DataGridView_BD1.Rows
                ' Pass 2 groups rows by tenant name and keeps first-seen order; rows with a blank
                ' tenant are skipped and counted separately at the end.
                If row.IsNewRow Then Continue For

                Dim tenantName As String = NormalizeCell(row.Cells(COL_Nom_en_tant_que_tenant)?.Value)
                If String.IsNullOrEmpty(tenantName) Then Continue For

                'ajout de la ligne a la collection des enfants des parents
                If Not allTenants.Contains(tenantName) Then
                    allTenantsOrder.Add(tenantName)
                End If
                allTenants.Add(tenantName)

                If Not tenantToRows.ContainsKey(tenantName) Then
                    tenantToRows(tenantName) = New List(Of System.Windows.Forms.DataGridViewRow)()
                End If
                tenantToRows(tenantName).Add(row)

            Next

            ' -- second for each : remplir 
            ' "tenantToParent" = Nom du tenant -> nom parent si enregistrer , remplir parentToChildren colletcion une fois que tenantToParent ete remplis 

            'parcours des tenants et leurs lignes 
            For Each kvp As String In allTenantsOrder
                Dim tenantNameOriginal As String = kvp
                Dim rowsForKey As List(Of System.Windows.Forms.DataGridViewRow) = tenantToRows(tenantNameOriginal)

                'remplir la collection tenantToParent et verifier que l un tenant a qu un seul parent sinon erreur et relation non enregistrer 
                Dim parentForThis As String = Nothing
                For Each row As System.Windows.Forms.DataGridViewRow In rowsForKey
                    Dim rawParent As String = NormalizeCell(row.Cells(COL_Raccordement_sur_le_tenant)?.Value)

                    ' Values that IsRootParent accepts are stored as Nothing, so "no parent" has a
                    ' single representation.
                    If IsRootParent(rawParent) Then rawParent = Nothing

                    If Not tenantToParent.ContainsKey(tenantNameOriginal) Then
                        If rawParent Is Nothing Then
                            tenantToParent(tenantNameOriginal) = Nothing
                        Else
                            tenantToParent(tenantNameOriginal) = rawParent
                        End If
                    Else
                        'déjà existant: vérifier qu'on n'a pas deux parents différents
                        Dim existing As String = tenantToParent(tenantNameOriginal)
                        ' True when at least one side has a parent and the two are not the same
                        ' name ignoring case. Example: parents "P1", "p1", "P2" keep "P1", accept
                        ' "p1", and flag "P2".
                        Dim conflict As Boolean =
                            ((existing IsNot Nothing OrElse rawParent IsNot Nothing) AndAlso
                             (existing Is Nothing OrElse rawParent Is Nothing OrElse
                              Not String.Equals(existing, rawParent, StringComparison.OrdinalIgnoreCase)))

                        If conflict Then
                            Dim displayExisting As String = If(String.IsNullOrEmpty(rawParent), "(racine)", rawParent)
                            Dim displayExistingPOINT As String = If(String.IsNullOrEmpty(existing), "(racine)", existing)

                            ' The message names the rejected value first and the kept parent
                            ' second.
                            MarkCellError(
                                row.Cells(COL_Raccordement_sur_le_tenant),
                                String.Format("Lien parent multiple pour le tenant '{0}' : le parent '{1}' est ignoré au profit de '{2}'.",
                                              tenantNameOriginal, displayExisting, displayExistingPOINT))
                            Continue For
                        End If
                    End If
                    parentForThis = tenantToParent(tenantNameOriginal)
                Next

                'remplir la collection parentToChildren a partir de la les colletion ToParent filtrés par des listes de tenant unique 

                If tenantToParent.ContainsKey(tenantNameOriginal) Then
                    Dim pNorm As String = tenantToParent(tenantNameOriginal)
                    If pNorm IsNot Nothing Then
                        If Not parentToChildren.ContainsKey(pNorm) Then
                            parentToChildren(pNorm) = New List(Of String)
                        End If
                        ' A tenant is listed once under its parent, however many rows repeat the
                        ' link.
                        If Not parentToChildren(pNorm).Contains(tenantNameOriginal) Then
                            parentToChildren(pNorm).Add(tenantNameOriginal)
                        End If
                    End If
                Else
                    tenantToParent(tenantNameOriginal) = Nothing
                End If
            Next

            ' -------------------------------
            ' 3) tenant aux quels il manque un parent 
            ' -------------------------------
            Dim PARENT_INCONNU_NODE As System.Windows.Forms.TreeNode = Nothing


            Dim Liste_Parent_inconnu_Str As New List(Of String)

            ' Iterates a snapshot copy of the dictionary. A tenant whose parent is not itself a
            ' tenant goes to the unknown list, and each of its rows naming a non-tenant parent
            ' other than "/" is marked.
            For Each kvp As KeyValuePair(Of String, String) In tenantToParent.ToList

                Dim strTenantkey = kvp.Key
                Dim strParentvalue = kvp.Value

                If strParentvalue Is Nothing Then
                Else

                    If Not allTenants.Contains(strParentvalue) Then
                        ' ajouter a la liste des tenants au parent inconnu
                        Liste_Parent_inconnu_Str.Add(strTenantkey)

                        For Each Row As System.Windows.Forms.DataGridViewRow In tenantToRows(strTenantkey)

                            Dim Str_raccord_row = NormalizeCell(Row.Cells(COL_Raccordement_sur_le_tenant)?.Value)

                            If Not String.IsNullOrEmpty(Str_raccord_row) AndAlso Not allTenants.Contains(Str_raccord_row) AndAlso Str_raccord_row <> "/" Then
                                MarkCellError(Row.Cells(COL_Raccordement_sur_le_tenant), $"Parent inconnu '{Str_raccord_row}' pour le tenant '{strTenantkey}'.")
                            End If
                        Next
                    End If
                End If
            Next

            ' -------------------------------
            ' 4) Ajouter les tenants représentent la racine de leurs arbres genealogiques dans le treeview TENANT
            ' -------------------------------

            Dim rootNodes As New Dictionary(Of String, System.Windows.Forms.TreeNode)(StringComparer.OrdinalIgnoreCase)

            ' Tenants with no parent become top-level nodes in first-seen order; the Tag keeps the
            ' bare name while the text adds the pass-1 count.
            For Each tenantName As String In allTenantsOrder
                If tenantToParent(tenantName) Is Nothing Then
                    If Not Liste_Parent_inconnu_Str.Contains(tenantName) Then
                        Dim strNodeTitre As String = tenantName & " (" & If(countChildrenPerParent.ContainsKey(tenantName), countChildrenPerParent(tenantName), 0) & ")"
                        Dim node = tenantRoot.Nodes.Add(strNodeTitre)
                        node.Tag = tenantName
                        node.ImageIndex = 1
                        node.SelectedImageIndex = 1
                        rootNodes(tenantName) = node
                    End If
                End If
            Next


            ' Tenants with an unknown parent are grouped under a single node and also registered
            ' in rootNodes, so their own children still hang beneath them.
            If Liste_Parent_inconnu_Str.Count > 0 Then
                PARENT_INCONNU_NODE = tenantRoot.Nodes.Add("PARENT INCONNU")
                PARENT_INCONNU_NODE.Tag = "#PARENT_INCONNU"
                PARENT_INCONNU_NODE.ImageIndex = 1
                PARENT_INCONNU_NODE.SelectedImageIndex = 1

                For Each Str_tenant_parent_inconnu In Liste_Parent_inconnu_Str
                    Dim strNodeTitre = Str_tenant_parent_inconnu & " (" & If(countChildrenPerParent.ContainsKey(Str_tenant_parent_inconnu), countChildrenPerParent(Str_tenant_parent_inconnu), 0) & ")"
                    Dim node = PARENT_INCONNU_NODE.Nodes.Add(strNodeTitre)

                    node.Tag = Str_tenant_parent_inconnu
                    node.ImageIndex = 1
                    node.SelectedImageIndex = 1
                    rootNodes(Str_tenant_parent_inconnu) = node
                Next
            End If

            ' -------------------------------
            ' 5) Ajoute  niveau 1 les noeuds parents avec leurs enfants 
            ' -------------------------------
            Dim visitedTenantsForTree As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) 'anty boucle
            Dim visitedParentsForTree As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            ' Loops over a copy of rootNodes, since the dictionary is also passed into the
            ' recursion. Tenants that only reach each other through a loop of parents, e.g. A
            ' under B and B under A, are neither roots nor unknown, so no branch starts from them
            ' here.
            For Each kvp As KeyValuePair(Of String, System.Windows.Forms.TreeNode) In rootNodes.ToList()
                Dim tenantKey As String = kvp.Key
                AddChildrenRecursive(tenantKey, kvp.Value, parentToChildren, rootNodes, countChildrenPerParent, visitedTenantsForTree, visitedParentsForTree, tenantToRows)

            Next

            ' -------------------------------
            ' 6) Aide : TENANT VIDE sans parent => EN ON DE L ARBORESCENE
            ' -------------------------------

            'COmpteur pour les lignes sans tenant et sans parent racine
            Dim noTenantNoParent As Integer = 0

            ' Counts rows that have no tenant name and a parent accepted by IsRootParent; the node
            ' is added only when at least one such row exists, and its empty Tag sets it apart
            ' from tenant nodes.
            For Each row As System.Windows.Forms.DataGridViewRow In DataGridView_BD1.Rows
                If row.IsNewRow Then Continue For

                Dim tenantName As String = NormalizeCell(row.Cells(COL_Nom_en_tant_que_tenant)?.Value)
                Dim parentName As String = NormalizeCell(row.Cells(COL_Raccordement_sur_le_tenant)?.Value)

                'si c est vide pour le tenant et que c est une entrée parent 
                If String.IsNullOrEmpty(tenantName) AndAlso IsRootParent(parentName) Then
                    noTenantNoParent += 1
                End If
            Next

            If noTenantNoParent > 0 Then
                Dim nodeSansTenant = tenantRoot.Nodes.Add($"SANS TENANT ({noTenantNoParent})")
                nodeSansTenant.Tag = ""
                nodeSansTenant.ImageIndex = 1
                nodeSansTenant.SelectedImageIndex = 1
            End If

            tenantRoot.Expand()

        Finally
            TreeView_TENANT.EndUpdate()
        End Try
    End Sub

    ' --- Aides : reset des erreurs visuelles (rouge) et marquage ---

    Private Sub ResetGridVisualErrors(ByVal dgv As System.Windows.Forms.DataGridView)
        ' Only red backgrounds are cleared, so other custom colours survive. The Tag of every cell
        ' is cleared, including tags not set by MarkCellError.
        If dgv Is Nothing Then
            Exit Sub
        End If

        For Each row As System.Windows.Forms.DataGridViewRow In dgv.Rows
            If row.IsNewRow Then Continue For

            For Each cell As System.Windows.Forms.DataGridViewCell In row.Cells
                If cell.Style IsNot Nothing Then
                    If Not cell.Style.BackColor.IsEmpty AndAlso ColorsEqual(cell.Style.BackColor, System.Drawing.Color.Red) Then
                        cell.Style.BackColor = Color.Empty
                    End If
                End If

                ' on supprime les messages d’erreur précédents
                cell.Tag = Nothing
            Next
        Next
    End Sub

    ''' <summary>
    ''' Compares ARGB values because Color equality also checks the name, so Color.Red and
    ''' Color.FromArgb(255, 255, 0, 0) differ with = but match here.
    ''' </summary>
    Private Function ColorsEqual(ByVal a As System.Drawing.Color, ByVal b As System.Drawing.Color) As Boolean
        Return a.ToArgb() = b.ToArgb()
    End Function

    ''' <summary>
    ''' Sets a red background and stores the message in the cell Tag; ResetGridVisualErrors undoes
    ''' both on the next tree rebuild. A Nothing cell is ignored.
    ''' </summary>
    Private Sub MarkCellError(ByVal cell As System.Windows.Forms.DataGridViewCell, ByVal message As String)
        If cell Is Nothing Then
            Exit Sub
        End If

        cell.Style.BackColor = System.Drawing.Color.Red
        cell.Tag = message
    End Sub

End Class
