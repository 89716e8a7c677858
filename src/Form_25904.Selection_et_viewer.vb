' Links a TreeView, the DataGridView_BD1 grid and a DWG viewer window, keeping them in step.
' Choosing a tree node hides grid rows that are outside a tenant subtree, métier, cable, material
' type or supplier reference. Rows are also tied to the drawing by name: each row with a tenant
' name is paired with every row whose connection field names that tenant. Those pairs are used to
' draw cabling polylines and to estimate cable lengths, which needs bool_echelle_trouver,
' Double_echelle and Double_Hauteur_batiment to be set first. Grid selection zooms the viewer to
' the row's handle, a handle picked in the viewer selects its row, and a toolbar button writes the
' grid to a chosen Excel file and opens it.
Option Explicit On


Imports Microsoft.Office.Interop
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.Linq
Imports Newtonsoft.Json.Linq
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class Form_25904
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Viewer window created on the first click of PictureBox_button_afficher_DWG and reused until
    ''' disposed; the grid only drives it while it is visible.
    ''' </summary>
    Dim My_Dialog_viewer As Form_Viewer
    ''' <summary>
    ''' When False, every paired row gets the text "Bloc Echelle introuvable" instead of a computed
    ''' length.
    ''' </summary>
    Dim bool_echelle_trouver As Boolean
    ''' <summary>
    ''' Added once, in the same unit as the result, to every computed cable length.
    ''' </summary>
    Dim Double_Hauteur_batiment As Double
    ''' <summary>
    ''' Divisor that turns drawing distances into cable length; it must be non-zero, or the quotient
    ''' becomes infinite and the Integer conversion fails.
    ''' </summary>
    Dim Double_echelle As Double


    ''' <summary>
    ''' Polyline drawing and the length update both exit silently when the grid has no column with
    ''' this name.
    ''' </summary>
    Dim Str_column_Longeur As String = "LONGUEUR_ESTIMATIVE"

    ''' <summary>
    ''' Column matched against the third tree level under the REFERENCE root.
    ''' </summary>
    Private Const COL_REFERENCE_FOURNISSEUR As String = "REF_FOURNISSEUR"
    Private Const COL_TYPE_MATERIEL As String = "TYPE_DE_MATERIEL"

    ''' <summary>
    ''' Root node texts are compared case-insensitively against these constants to choose the filter
    ''' branch.
    ''' </summary>
    Private Const Str_Texte_Nodes_TENANT As String = "TENANT"
    Private Const Str_Texte_Nodes_REFERENCE As String = "REFERENCE"


    '===============================
    ' FILTRAGE DataGridView par TreeView
    ' - TENANT     : remonte jusqu'à la racine et affiche le sous-arbre complet
    ' - CABLES     : filtre par nom de câble (lecture du tag)
    ' - REFERENCE  : filtre par référence (tag) + métier
    '===============================
    Private Sub TreeView_TENANT_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView_TENANT.AfterSelect
        ' Any exception during filtering falls back to showing every row, so the grid is never
        ' left partly filtered.
        Try
            ' ── Garde : noeud null ou racine (pas de parent) → tout afficher ──
            If e Is Nothing OrElse e.Node Is Nothing OrElse e.Node.Parent Is Nothing Then
                ' A null node or a top-level node clears the filter.
                ShowAllRows()
                Exit Sub
            End If

            ' Remonter jusqu'au noeud racine (enfant direct du root virtuel)
            Dim rootNode As TreeNode = e.Node
            ' The top-level ancestor's Text decides which filter family applies, whatever the
            ' depth of the selected node.
            While rootNode.Parent IsNot Nothing
                rootNode = rootNode.Parent
            End While

            ' The tag is normalized like the cells, so comparisons ignore case and spaces: a tag
            ' of "Tenant A" matches a cell holding "TENANTA".
            Dim selectedText As String = NormalizeCell(If(e.Node.Tag, ""))

            ' Setup
            For Each row As DataGridViewRow In DataGridView_BD1.Rows
                ' Visibility is reset first, so a node that matches no branch shows the full grid
                ' rather than the previous filter.
                row.Visible = True
            Next

            ' ===========================
            ' Niveau principal : TENANT
            ' ===========================
            If rootNode.Text.Equals(Str_Texte_Nodes_TENANT, StringComparison.OrdinalIgnoreCase) Then

                ' ── Noeud spécial "SANS TENANT" ──
                If selectedText = "" AndAlso e.Node.Text.StartsWith("SANS TENANT", StringComparison.OrdinalIgnoreCase) Then
                    ' Rows with no tenant name whose connection is empty or "/" are shown; every
                    ' other row is hidden.
                    For Each row As DataGridViewRow In DataGridView_BD1.Rows
                        If row.IsNewRow Then Continue For
                        Dim rowTenant As String = NormalizeCell(If(row.Cells(COL_Nom_en_tant_que_tenant)?.Value, ""))
                        Dim rowParent As String = NormalizeCell(If(row.Cells(COL_Raccordement_sur_le_tenant)?.Value, ""))
                        ' Tenant vide ET raccordement = racine → "sans tenant"
                        row.Visible = (rowTenant = "" AndAlso IsRootParent(rowParent))
                    Next
                    DataGridView_BD1.AutoResizeColumns()
                    Exit Sub
                End If

                ' ── Noeud spécial "PARENT INCONNU" ──
                If String.Equals(selectedText, "#PARENT_INCONNU", StringComparison.OrdinalIgnoreCase) _
                OrElse e.Node.Text.StartsWith("PARENT INCONNU", StringComparison.OrdinalIgnoreCase) Then
                    ' Collecter tous les tenants du sous-arbre
                    ' (ils ont été insérés comme enfants du noeud parent_inconnu)
                    Dim setTenants As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                    ' Gathers the tags of the descendants, which are the tenants placed under this
                    ' node; the node's own special key is left out by the collector.
                    CollectTenantNamesFromSubtree(e.Node, setTenants)

                    For Each row As DataGridViewRow In DataGridView_BD1.Rows
                        If row.IsNewRow Then Continue For
                        Dim rowTenant As String = NormalizeCell(If(row.Cells(COL_Nom_en_tant_que_tenant)?.Value, ""))
                        Dim rowParent As String = NormalizeCell(If(row.Cells(COL_Raccordement_sur_le_tenant)?.Value, ""))
                        ' Afficher si le tenant ou son parent figure dans le sous-arbre
                        row.Visible = setTenants.Contains(rowTenant) OrElse setTenants.Contains(rowParent)
                    Next
                    DataGridView_BD1.AutoResizeColumns()
                    Exit Sub
                End If

                ' Collecter récursivement tous les noms de tenant dans ce sous-arbre localement
                ' (indépendant de tout champ global, thread-safe)
                Dim setTenantsLocal As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                ' The selected node's own tag is collected together with those of all its
                ' descendants.
                CollectTenantNamesFromSubtree(e.Node, setTenantsLocal)

                ' Si le noeud sélectionné est lui-même un tenant avec un tag
                ' (noeud feuille), l'inclure
                If setTenantsLocal.Count = 0 AndAlso Not String.IsNullOrEmpty(selectedText) Then
                    setTenantsLocal.Add(selectedText)
                End If

                For Each row As DataGridViewRow In DataGridView_BD1.Rows
                    If row.IsNewRow Then Continue For

                    Dim rowTenant As String = NormalizeCell(If(row.Cells(COL_Nom_en_tant_que_tenant)?.Value, ""))
                    Dim rowParent As String = NormalizeCell(If(row.Cells(COL_Raccordement_sur_le_tenant)?.Value, ""))

                    ' Example: selecting T1, which has a child node T2, shows the rows of T1 and
                    ' T2 and also every row whose connection is T1 or T2.
                    row.Visible = (setTenantsLocal.Contains(rowTenant)) OrElse
                  (setTenantsLocal.Contains(rowParent))
                Next

                ' ===============================
                ' Niveau secondaire : CABLES
                ' ===============================
            ElseIf rootNode.Text.Equals(Str_Texte_Nodes_CABLES, StringComparison.OrdinalIgnoreCase) Then

                ' Noeud sous-menu métier (parent direct) → filtrer par métier
                If e.Node.Parent Is rootNode Then
                    ' A direct child of the CABLES root is a métier node: rows are matched on the
                    ' METIER column only.
                    Dim selectedMetier As String = NormalizeCell(If(e.Node.Tag, ""))
                    For Each row As DataGridViewRow In DataGridView_BD1.Rows
                        If row.IsNewRow Then Continue For
                        Dim rowMetier As String = NormalizeCell(If(row.Cells("METIER")?.Value, ""))
                        row.Visible = (rowMetier = selectedMetier)
                    Next
                    ' Feuille câble : grand-parent direct = rootNode
                ElseIf e.Node.Parent IsNot Nothing AndAlso e.Node.Parent.Parent Is rootNode Then
                    ' A grandchild is a cable leaf: the métier comes from the parent's tag and the
                    ' cable from the node's tag, and both must match.
                    Dim selectedMetier As String = NormalizeCell(If(e.Node.Parent.Tag, ""))
                    Dim selectedCable As String = NormalizeCell(If(e.Node.Tag, ""))
                    For Each row As DataGridViewRow In DataGridView_BD1.Rows
                        If row.IsNewRow Then Continue For
                        Dim rowMetier As String = NormalizeCell(If(row.Cells("METIER")?.Value, ""))
                        Dim rowCable As String = NormalizeCell(If(row.Cells(COL_CABLES)?.Value, ""))
                        row.Visible = (rowMetier = selectedMetier AndAlso rowCable = selectedCable)
                    Next
                Else
                    ' Nodes deeper than the cable leaves show all rows.
                    ShowAllRows()
                End If
                ' Resizes here and exits, so the shared resize at the end of the Try block is not
                ' run a second time.
                DataGridView_BD1.AutoResizeColumns()
                Exit Sub

                ' ===============================
                ' Niveau secondaire : REFERENCE
                ' ===============================
            ElseIf rootNode.Text.Equals(Str_Texte_Nodes_REFERENCE, StringComparison.OrdinalIgnoreCase) Then

                ' Noeud sous-menu métier (parent direct) → filtrer par métier
                If e.Node.Parent Is rootNode Then
                    ' A direct child of the REFERENCE root filters on métier alone.
                    Dim selectedMetier As String = NormalizeCell(If(e.Node.Tag, ""))
                    For Each row As DataGridViewRow In DataGridView_BD1.Rows
                        If row.IsNewRow Then Continue For
                        Dim rowMetier As String = NormalizeCell(If(row.Cells("METIER")?.Value, ""))
                        row.Visible = (rowMetier = selectedMetier)
                    Next
                    ' Feuille référence : grand-parent direct = rootNode
                ElseIf e.Node.Parent IsNot Nothing AndAlso e.Node.Parent.Parent Is rootNode Then
                    ' At the second level, the métier tag and the material type tag must both
                    ' match the row.
                    Dim selectedMetier As String = NormalizeCell(If(e.Node.Parent.Tag, ""))
                    Dim selectedMaterial As String = NormalizeCell(If(e.Node.Tag, ""))
                    For Each row As DataGridViewRow In DataGridView_BD1.Rows
                        If row.IsNewRow Then Continue For
                        Dim rowMetier As String = NormalizeCell(If(row.Cells("METIER")?.Value, ""))
                        Dim rowMaterial As String = NormalizeCell(If(row.Cells(COL_TYPE_MATERIEL)?.Value, ""))
                        row.Visible = (rowMetier = selectedMetier AndAlso rowMaterial = selectedMaterial)
                    Next
                ElseIf e.Node.Parent IsNot Nothing AndAlso e.Node.Parent.Parent IsNot Nothing AndAlso e.Node.Parent.Parent.Parent Is rootNode Then
                    ' Feuille fournisseur : grand-grand-parent = rootNode
                    Dim selectedMetier As String = NormalizeCell(If(e.Node.Parent.Parent.Tag, ""))
                    ' Example: REFERENCE > ELEC > DISJ > REF1 shows only rows whose METIER,
                    ' TYPE_DE_MATERIEL and REF_FOURNISSEUR normalize to ELEC, DISJ and REF1.
                    Dim selectedMaterial As String = NormalizeCell(If(e.Node.Parent.Tag, ""))
                    Dim selectedRef As String = NormalizeCell(If(e.Node.Tag, ""))
                    For Each row As DataGridViewRow In DataGridView_BD1.Rows
                        If row.IsNewRow Then Continue For
                        Dim rowMetier As String = NormalizeCell(If(row.Cells("METIER")?.Value, ""))
                        Dim rowMaterial As String = NormalizeCell(If(row.Cells(COL_TYPE_MATERIEL)?.Value, ""))
                        Dim rowRef As String = NormalizeCell(If(row.Cells(COL_REFERENCE_FOURNISSEUR)?.Value, ""))
                        row.Visible = (rowMetier = selectedMetier AndAlso rowMaterial = selectedMaterial AndAlso rowRef = selectedRef)
                    Next
                Else
                    ShowAllRows()
                End If
                DataGridView_BD1.AutoResizeColumns()
                Exit Sub

                ' ===============================
                ' Niveau secondaire : METIER (root)
                ' ===============================
            ElseIf rootNode.Text.StartsWith("METIER", StringComparison.OrdinalIgnoreCase) Then

                ' Unlike the other branches, this loop does not skip the new row, and its METIER
                ' cell is passed through SafeStr before being normalized.
                For Each row As DataGridViewRow In DataGridView_BD1.Rows
                    Dim rowMetier As String = NormalizeCell(SafeStr(row.Cells("METIER").Value))
                    row.Visible = (rowMetier = selectedText)
                Next

            Else
                ShowAllRows()
            End If

            DataGridView_BD1.AutoResizeColumns()

        Catch ex As Exception
            ' Any failure restores the unfiltered grid.
            ShowAllRows()
        End Try
    End Sub

    Private Sub CréerLesPolylignesEntreLeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CréerLesPolylignesEntreLeToolStripMenuItem.Click

        ' The flag is set before the column checks, so it stays True even when the method exits
        ' early.
        bool_modification_fichier_dwg_en_cours = True


        ' The tenant, connection and length columns are all required; if one is missing, nothing
        ' is drawn and no message is shown.
        If Not DataGridView_BD1.Columns.Contains(COL_Nom_en_tant_que_tenant) Then Exit Sub

        If Not DataGridView_BD1.Columns.Contains(COL_Raccordement_sur_le_tenant) Then Exit Sub

        If Not DataGridView_BD1.Columns.Contains(Str_column_Longeur) Then Exit Sub


        ' Answering No leaves the drawing untouched.
        Dim reponse As DialogResult = MessageBox.Show("⚠️ ATTENTION : Tous les câbles existants vont être retracés." & vbCrLf & "Voulez-vous continuer ?", "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        If reponse = DialogResult.No Then
            Exit Sub
        End If

        ' Rows whose tenant cell is empty or exactly "/" are skipped; any other value becomes the
        ' start point of its cables.
        For index_enfant As Integer = 0 To DataGridView_BD1.RowCount - 1
            If Not DataGridView_BD1(COL_Nom_en_tant_que_tenant, index_enfant).Value = Nothing Then
                If Not DataGridView_BD1(COL_Nom_en_tant_que_tenant, index_enfant).Value = "" Then
                    If Not DataGridView_BD1(COL_Nom_en_tant_que_tenant, index_enfant).Value = "/" Then
                        Dim Nom_du_parent As String = NormalizeCell(DataGridView_BD1(COL_Nom_en_tant_que_tenant, index_enfant).Value)
                        ' Both position cells are converted implicitly to Double, so they must
                        ' hold numeric values.
                        Dim distance_du_parent_X As Double = DataGridView_BD1("DRANERO-POSITION_X", index_enfant).Value
                        Dim distance_du_parent_Y As Double = DataGridView_BD1("DRANERO-POSITION_Y", index_enfant).Value
                        Dim pointA As New Teigha.Geometry.Point3d(distance_du_parent_X, distance_du_parent_Y, 0)

                        ' Every row is scanned for each tenant, so the work grows with the square
                        ' of the row count; each row connected to this tenant gets one polyline
                        ' ending at its own position.
                        For index_parent As Integer = 0 To DataGridView_BD1.RowCount - 1
                            If NormalizeCell(DataGridView_BD1(COL_Raccordement_sur_le_tenant, index_parent).Value) = Nom_du_parent Then
                                Dim distance_de_l_enfant_X As Double = DataGridView_BD1("DRANERO-POSITION_X", index_parent).Value
                                Dim distance_de_l_enfant_Y As Double = DataGridView_BD1("DRANERO-POSITION_Y", index_parent).Value
                                Dim pointB As New Teigha.Geometry.Point3d(distance_de_l_enfant_X, distance_de_l_enfant_Y, 0)
                                ' The polyline goes on the layer of the connected row, not the
                                ' tenant row.
                                Dim Layer_OrCABLE As String = SafeStr(DataGridView_BD1("DRANERO-LAYER", index_parent).Value)
                                ' A new helper is created for each polyline and disposed by Using
                                ' as soon as that polyline has been created.
                                Using My_DRANERO_Teigha As New Class_DRANERO_Teigha
                                    My_DRANERO_Teigha.CreerPolyligneCablage(Form_Plugins_CAD_V2.DWG1, pointA, pointB, Layer_OrCABLE)
                                End Using

                            End If
                        Next
                    End If
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Fills the length column from the same tenant and connection pairing that the polyline
    ''' drawing uses.
    ''' </summary>
    Private Sub Longueur_mise_a_jour()
        '*********************************************
        'Mise à jour  des longueurs  dans le tableau
        '*********************************************
        If Not DataGridView_BD1.Columns.Contains(Str_column_Longeur) Then Exit Sub

        For index_enfant As Integer = 0 To DataGridView_BD1.RowCount - 1
            ' Each row starts as "Aucun TENANT" on a grey background; a row that no pair reaches
            ' keeps this text.
            DataGridView_BD1(Str_column_Longeur, index_enfant).Value = "Aucun TENANT"
            DataGridView_BD1(Str_column_Longeur, index_enfant).Style.BackColor = Color.Gray
        Next

        '*********************************************
        'get infos sur le dessin Poitn A
        '*********************************************

        If Not DataGridView_BD1.Columns.Contains(COL_Nom_en_tant_que_tenant) Then Exit Sub

        ' A missing tenant or connection column leaves every row marked "Aucun TENANT".
        If Not DataGridView_BD1.Columns.Contains(COL_Raccordement_sur_le_tenant) Then Exit Sub


        For index_enfant As Integer = 0 To DataGridView_BD1.RowCount - 1
            If Not DataGridView_BD1(COL_Nom_en_tant_que_tenant, index_enfant).Value = Nothing Then
                If Not DataGridView_BD1(COL_Nom_en_tant_que_tenant, index_enfant).Value = "" Then
                    If Not DataGridView_BD1(COL_Nom_en_tant_que_tenant, index_enfant).Value = "/" Then
                        Dim Nom_du_parent As String = NormalizeCell(DataGridView_BD1(COL_Nom_en_tant_que_tenant, index_enfant).Value)
                        Dim distance_du_parent_X As Double = DataGridView_BD1("DRANERO-POSITION_X", index_enfant).Value
                        Dim distance_du_parent_Y As Double = DataGridView_BD1("DRANERO-POSITION_Y", index_enfant).Value

                        For index_parent As Integer = 0 To DataGridView_BD1.RowCount - 1
                            If NormalizeCell(DataGridView_BD1(COL_Raccordement_sur_le_tenant, index_parent).Value) = Nom_du_parent Then
                                ' The scale flag is checked for each pair, so without a scale
                                ' every connected row gets the error text.
                                If bool_echelle_trouver = True Then

                                    Dim distance_de_l_enfant_X As Double = DataGridView_BD1("DRANERO-POSITION_X", index_parent).Value
                                    Dim distance_de_l_enfant_Y As Double = DataGridView_BD1("DRANERO-POSITION_Y", index_parent).Value

                                    '*********************************************
                                    ' Calcul de la longeur du cable entre le front et l'enfant
                                    '*********************************************
                                    Dim difference_X As Double = distance_du_parent_X - distance_de_l_enfant_X
                                    Dim difference_Y As Double = distance_du_parent_Y - distance_de_l_enfant_Y


                                    ' Length is the horizontal plus vertical distance scaled, plus
                                    ' building height: positions (1000,2000) and (400,2500) give
                                    ' 600+500=1100, and with scale 100 and height 3 the result is
                                    ' 11+3=14; fractions are rounded when the value is stored as
                                    ' Integer.
                                    Dim Longueur_cable As Integer = ((Math.Abs(difference_X) + Math.Abs(difference_Y)) / Double_echelle) + Double_Hauteur_batiment


                                    '*********************************************
                                    ' Ajout  de la longeur du cable entre le front et l'enfant
                                    '*********************************************
                                    DataGridView_BD1(Str_column_Longeur, index_parent).Value = Longueur_cable


                                Else
                                    DataGridView_BD1(Str_column_Longeur, index_parent).Value = "Bloc Echelle introuvable"

                                End If


                            End If
                        Next
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Uppercases, removes every space and trims other edge whitespace, so " ab c " becomes "ABC";
    ''' null and DBNull both give "".
    ''' </summary>
    Private Function NormalizeCell(v As Object) As String
        If v Is Nothing OrElse v Is DBNull.Value Then Return ""
        Dim s As String = Convert.ToString(v)
        s = s.ToUpper()
        s = s.Replace(" ", "") ' supprime tous les espaces
        Return If(s Is Nothing, "", s.Trim())
    End Function

    ''' <summary>
    ''' Retourne True si la valeur est nulle, vide ou "/" (racine)
    ''' </summary>
    Private Function IsRootParent(parentName As String) As Boolean
        ' Callers pass normalized text, so only "" and "/" count as the root here.
        If parentName Is Nothing Then Return True
        Dim s As String = parentName.Trim()
        Return s = "" OrElse s = "/"
    End Function

    ''' <summary>
    ''' Collecte récursivement tous les noms de tenant (Tag, pas la clé "amont/")
    ''' dans le sous-arbre d'un noeud TreeView, dans un HashSet local.
    ''' Chaque noeud doit avoir son Tag = NomTenant.
    ''' </summary>
    Private Sub CollectTenantNamesFromSubtree(node As TreeNode, ByRef setOut As HashSet(Of String))
        ' Depth-first walk that adds every non-empty tag except the special key into the one
        ' shared set, so duplicate names collapse case-insensitively.
        If node Is Nothing Then Exit Sub
        Dim tag As String = NormalizeCell(If(node.Tag, ""))
        ' Ajouter le tag (nom de tenant) s'il est non vide et non une clé spéciale
        If Not String.IsNullOrEmpty(tag) AndAlso Not tag.Equals("#PARENT_INCONNU", StringComparison.OrdinalIgnoreCase) Then
            setOut.Add(tag)
        End If
        ' Descendre récursivement dans TOUS les enfants (noeuds tenant et noeuds clé "amont/")
        For Each child As TreeNode In node.Nodes
            ' The walk goes into every child, including the connection-key nodes, so tenants
            ' nested at any depth are reached.
            CollectTenantNamesFromSubtree(child, setOut)
        Next
    End Sub

    ''' <summary>Réaffiche toutes les lignes de la DataGridView</summary>
    Private Sub ShowAllRows()
        ' Used both as the cleared filter and as the error fallback.
        For Each row As DataGridViewRow In DataGridView_BD1.Rows
            row.Visible = True
        Next
        DataGridView_BD1.AutoResizeColumns()
    End Sub

    Private Sub DataGridView_BD1_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_BD1.CellClick

        ' Header clicks arrive with negative indexes and are ignored.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub

        Dim cell = DataGridView_BD1.Rows(e.RowIndex).Cells(e.ColumnIndex)
        ' Only cells with a red background carry a message, which is stored in the cell's Tag.
        Dim isRed As Boolean = (Not cell.Style Is Nothing) AndAlso (Not cell.Style.BackColor.IsEmpty) AndAlso
                           (cell.Style.BackColor.ToArgb = System.Drawing.Color.Red.ToArgb)

        If isRed Then
            Dim msg As String = (If(cell.Tag Is Nothing, "", CStr(cell.Tag))).Trim()
            If msg <> "" Then
                ' The message is written to the information log in red.
                Call Maj_texte_information_logiciel(msg, Type_Couleur_texte.Rouge)
            End If
        End If
    End Sub

    Private Sub ToolStripButton_Viewer_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Runs when a handle is picked in the viewer; SelectionChanged is detached so that selecting
    ''' the row does not zoom the viewer back to the same entity.
    ''' </summary>
    Private Sub OnViewerHandlePicked(handleHex As String)
        ' Surligne dans la grille la ligne dont le Handle correspond
        RemoveHandler DataGridView_BD1.SelectionChanged, AddressOf DataGridView_BD1_SelectionChanged
        Try
            ' Leaving early still goes through Finally, so the handler is always attached again.
            If String.IsNullOrEmpty(handleHex) Then Return

            Dim targetRow As DataGridViewRow = Nothing

            For Each r As DataGridViewRow In DataGridView_BD1.Rows
                If r.IsNewRow Then Continue For

                Dim cellVal = r.Cells("DRANERO-HANDLE").Value
                If cellVal Is Nothing Then Continue For

                ' The first row whose handle cell equals the picked handle is used.
                If handleHex = cellVal Then
                    targetRow = r
                    Exit For
                End If
            Next

            ' With no matching row, the current selection is left unchanged.
            If targetRow Is Nothing Then Exit Sub

            ' 1) unselect all
            DataGridView_BD1.ClearSelection()

            ' 2) scroller vers la ligne (important pour CurrentCell)
            Dim firstVisibleCol = DataGridView_BD1.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
            ' Setting CurrentCell needs a visible column; column 0 is only the fallback when none
            ' is visible.
            Dim colIndex As Integer = If(firstVisibleCol Is Nothing, 0, firstVisibleCol.Index)

            ' “CurrentCell” est ce qui permet de scroller automatiquement jusqu'à la ligne
            DataGridView_BD1.CurrentCell = targetRow.Cells(colIndex)

            ' 3) Select la ligne
            targetRow.Selected = True

            ' (Plus robuste : empêche les décalages d'affichage)
            Try
                ' Placing the row at the top can throw, for example when the row cannot be
                ' displayed, and that failure is ignored.
                DataGridView_BD1.FirstDisplayedScrollingRowIndex = targetRow.Index
            Catch
                ' ignore
            End Try

        Finally
            ' Re-attaching here keeps viewer picks and grid selection linked both ways after any
            ' exit.
            AddHandler DataGridView_BD1.SelectionChanged, AddressOf DataGridView_BD1_SelectionChanged
        End Try
    End Sub

    Private Sub DataGridView_BD1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_BD1.CellContentClick

    End Sub

    ''' <summary>
    ''' Pushes the handle of the first selected cell's row to the viewer.
    ''' </summary>
    Private Sub DataGridView_BD1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView_BD1.SelectionChanged
        ' sécurité : il faut une selection
        If DataGridView_BD1.SelectedCells.Count = 0 Then Exit Sub

        ' sécurité : viewer ouvert et visible
        If My_Dialog_viewer Is Nothing OrElse My_Dialog_viewer.IsDisposed OrElse My_Dialog_viewer.Visible = False Then Exit Sub

        ' récupération du handle
        Dim handle As String = DataGridView_BD1("DRANERO-HANDLE", DataGridView_BD1.SelectedCells(0).RowIndex).Value

        ' sécurité : le handle ne doit pas être vide
        If handle Is Nothing Then Exit Sub
        ' Rows without a handle do not move the viewer.
        If String.IsNullOrEmpty(handle) Then Exit Sub

        ' Mise à jour du viewer
        My_Dialog_viewer.ZoomToHandle(Form_Plugins_CAD_V2.DWG1, handle)
    End Sub


    Private Sub ToolStripButton_mise_a_jour_excel_Click(sender As Object, e As EventArgs) Handles ToolStripButton_mise_a_jour_excel.Click
        Form_Plugins_CAD_V2.OpenFileDialog_Excel_XLSX.InitialDirectory = Form_Plugins_CAD_V2.STR_InitialDIRECTION()
        If Form_Plugins_CAD_V2.OpenFileDialog_Excel_XLSX.ShowDialog() = DialogResult.OK Then
            ' A No answer cancels the update after the file has been chosen.
            If MsgBox(Lang.R(" Confirmer la MISE A JOUR du fichier  : ") & Form_Plugins_CAD_V2.OpenFileDialog_Excel_XLSX.FileName, vbYesNo, "MISE A JOUR") = vbNo Then Exit Sub

            '***************************************
            'Test verouillage fichier EXCEL
            '***************************************
            Dim My_Outils As New Class_Outils
            ' The workbook is written only when Class_Outils.FileInUse reports the file as not in
            ' use; otherwise the user is told in a message box and in the red log.
            Dim FILE_IN_USE As Boolean = My_Outils.FileInUse(Form_Plugins_CAD_V2.OpenFileDialog_Excel_XLSX.FileName)

            If FILE_IN_USE = False Then
                Using My_DRANERO_Excel As New Class_DRANERO_Excel
                    ' The grid is passed whole to Class_DRANERO_Excel, which writes it to the
                    ' chosen file; the file is then opened for viewing.
                    My_DRANERO_Excel.MAJ_Attribut_dans_excel(DataGridView_BD1, Form_Plugins_CAD_V2.OpenFileDialog_Excel_XLSX.FileName)
                End Using
                Ouvrir_avec_application_associee(Form_Plugins_CAD_V2.OpenFileDialog_Excel_XLSX.FileName)
            Else
                MsgBox(Lang.R("Fichier en cours d'utilisation"), vbInformation)
                Call Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Fichier en cours d'utilisation"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
            End If

        End If
        '***************************************
    End Sub

    ''' <summary>
    ''' Ouvre le fichier avec l'application associée. Sous Mono (Linux), l'ouverture "shell" d'un
    ''' document échoue toujours : elle passe alors par xdg-open. Si le document ne peut pas être
    ''' ouvert (pas de xdg-open, pas d'application associée), le journal le dit en rouge.
    ''' </summary>
    Friend Shared Sub Ouvrir_avec_application_associee(Str_fichier As String)
        ' Any failure to start the viewer application is logged in red instead of being raised to
        ' the caller.
        Try
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                ' The path is quoted so that spaces in it reach xdg-open as a single argument.
                Process.Start("xdg-open", """" & Str_fichier & """")
            Else
                ' UseShellExecute lets the operating system choose the application associated with
                ' the file type.
                Process.Start(New ProcessStartInfo(Str_fichier) With {.UseShellExecute = True})
            End If
        Catch ex As Exception
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Impossible d'ouvrir le fichier") & " : " & Str_fichier, Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
        End Try
    End Sub

    Private Sub PictureBox_button_afficher_DWG_Click(sender As Object, e As EventArgs) Handles PictureBox_button_afficher_DWG.Click

        ' A viewer is created only when none exists or the last one was disposed, and HandlePicked
        ' is subscribed only at that point.
        If My_Dialog_viewer Is Nothing OrElse My_Dialog_viewer.IsDisposed Then
            My_Dialog_viewer = New Form_Viewer()
            AddHandler My_Dialog_viewer.HandlePicked, AddressOf OnViewerHandlePicked
            My_Dialog_viewer.Show(Me)

        Else
            ' A hidden viewer is shown again without subscribing a second time, so each pick
            ' reaches OnViewerHandlePicked once.
            If My_Dialog_viewer.Visible = False Then
                ' HandlePicked keeps the single subscription made when the viewer was created.
                My_Dialog_viewer.Show(Me)
            End If
        End If

        ' Each click brings the viewer to the front and focuses its panel, even when it was
        ' already visible.
        My_Dialog_viewer.Activate()
        My_Dialog_viewer.FocusPanel()
    End Sub


End Class
