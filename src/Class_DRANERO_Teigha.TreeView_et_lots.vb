' Saves a Teigha drawing database, falling back to a user-chosen "save as" when the in-place save
' hits the read-only status. It also fills Windows Forms tree views from a drawing: layers,
' layouts, blocks that carry attribute definitions, and entity types grouped by layer. Finally, it
' runs batch work over the DWG list grid of Form_Plugins_CAD_V2. The tree fillers read everything
' inside one transaction opened for read, and wrap their changes in BeginUpdate/EndUpdate. The
' batch routines open each non-empty listed path through a fresh Class_DRANERO_Teigha into the
' shared form field DWG1, process it, then set DWG1 back to Nothing before the next row.
Imports Teigha.DatabaseServices
Imports Teigha.Runtime

Partial Public Class Class_DRANERO_Teigha
    Implements System.IDisposable

    ''' <summary>
    ''' The outcome is reported through the ByRef flag rather than a return value. Only
    ''' Teigha.Runtime.Exception is caught, so any other exception type reaches the caller with the
    ''' flag left as passed in.
    ''' </summary>
    Public Sub Save_DB(ByRef db As Teigha.DatabaseServices.Database, Optional ByRef bool_pas_erreur_save As Boolean = True, Optional ByRef OpenFileDialog_DWG As OpenFileDialog = Nothing)

        Try

            db.Save()

            bool_pas_erreur_save = True


        Catch ex As Teigha.Runtime.Exception

            ' The flag is cleared first so that every exit below reports failure unless the
            ' save-as branch completes.
            bool_pas_erreur_save = False

            'Test si DWG verrouillé (Mode lecture seulement)
            If ex.ErrorStatus = CType(48, Teigha.Runtime.ErrorStatus) Then
                ' Answering No, or cancelling the dialog below, leaves the drawing unsaved and the
                ' flag False.
                If MsgBox(Lang.R("Impossible d'enregistrer le fichier DWG"), vbYesNo, Lang.R("Lecture seule")) = vbYes Then

                    Dim SaveFileDialog_TEMP As New SaveFileDialog

                    SaveFileDialog_TEMP.Filter = "DWG(*.dwg)|*.dwg"
                    SaveFileDialog_TEMP.InitialDirectory = Form_Plugins_CAD_V2.STR_InitialDIRECTION()

                    If SaveFileDialog_TEMP.ShowDialog() = DialogResult.OK Then
                        ' Passing OriginalFileVersion writes the copy in the same DWG format the
                        ' database was loaded with, instead of the library default.
                        db.SaveAs(SaveFileDialog_TEMP.FileName, db.OriginalFileVersion)
                        bool_pas_erreur_save = True

                        ' The caller's open dialog is pointed at the new path, so later code that
                        ' reads its FileName uses the copy; this step is skipped when no dialog
                        ' was passed.
                        If OpenFileDialog_DWG IsNot Nothing Then
                            OpenFileDialog_DWG.FileName = SaveFileDialog_TEMP.FileName
                        End If
                    Else

                        bool_pas_erreur_save = False
                        Exit Sub
                    End If
                Else
                    bool_pas_erreur_save = False
                    Exit Sub
                End If
            Else
                ' Every other Teigha error status ends here with a generic message and a False
                ' flag.
                MsgBox(Lang.R("Erreur sauvegarde, vérifier que votre fichier n'est pas ouvert"), MsgBoxStyle.Exclamation, "DRANERO-AppliCAD")
                bool_pas_erreur_save = False

                Exit Sub
            End If

        End Try


    End Sub
    ''' <summary>
    ''' The top-level order ends up as Présentations, Calques, Blocs avec attributs, then one node
    ''' per entity type, because the layers node is built first but added later. For example, a Line
    ''' on "0", a Line on "Murs" and a Circle on "0" give Circle &gt; 0 and Line &gt; 0, Murs.
    ''' </summary>
    Public Sub Remplir_TreeView_Dessin_pour_IA(ByRef myTree As TreeView, db As Database)
        If db Is Nothing Then Exit Sub

        myTree.BeginUpdate()
        myTree.Nodes.Clear()

        ' Activer les cases à cocher pour TOUS les nœuds
        myTree.CheckBoxes = True

        ' The transaction only reads objects; it is committed once all four groups are built.
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            ' === Nœud 1 : Calques ===
            Dim layersNode As New TreeNode("Calques")
            Using lt As LayerTable = tr.GetObject(db.LayerTableId, OpenMode.ForRead)
                Dim layerNodes As New List(Of TreeNode)
                For Each ltrId As ObjectId In lt
                    Dim ltr As LayerTableRecord = tr.GetObject(ltrId, OpenMode.ForRead)
                    Dim layerNode As New TreeNode(ltr.Name)
                    layerNodes.Add(layerNode)
                Next
                ' Tri alphabétique via LINQ
                layerNodes = layerNodes.OrderBy(Function(n) n.Text, StringComparer.OrdinalIgnoreCase).ToList()
                layersNode.Nodes.AddRange(layerNodes.ToArray())
            End Using

            ' === Nœud 2 : Présentations ===
            Dim layoutsNode As New TreeNode("Présentations")
            Using layoutDict As DBDictionary = db.LayoutDictionaryId.GetObject(OpenMode.ForRead)
                Dim layoutNodes As New List(Of TreeNode)
                For Each entry As DBDictionaryEntry In layoutDict
                    Dim layoutId As ObjectId = entry.Value
                    Using obj As DBObject = tr.GetObject(layoutId, OpenMode.ForRead)
                        Dim layoutObj As Layout = TryCast(obj, Layout)
                        ' Dictionary entries that do not resolve to a Layout are ignored.
                        If layoutObj Is Nothing Then Continue For
                        ' The test is case-insensitive and matches anywhere in the key, so besides
                        ' the model layout, a layout named "Modele_A3" would also be left out.
                        If entry.Key.ToUpper().Contains("MODEL") Then Continue For
                        Dim layoutNode As New TreeNode(entry.Key)
                        layoutNodes.Add(layoutNode)
                    End Using
                Next
                ' Tri alphabétique via LINQ
                layoutNodes = layoutNodes.OrderBy(Function(n) n.Text, StringComparer.OrdinalIgnoreCase).ToList()
                layoutsNode.Nodes.AddRange(layoutNodes.ToArray())
            End Using
            myTree.Nodes.Add(layoutsNode)

            ' === Nœud 3 : Blocs avec attributs ===
            Dim blocksNode As New TreeNode("Blocs avec attributs")
            Using bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
                Dim blockNodes As New List(Of TreeNode)
                For Each btrId As ObjectId In bt
                    Using btr As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForRead)
                        ' Externally referenced blocks are skipped, as are names containing "|",
                        ' "*" (such as *Model_Space and anonymous blocks) or "_Space".
                        If btr.IsFromExternalReference Then Continue For
                        Dim blockName As String = btr.Name
                        If blockName.Contains("|") OrElse
                       blockName.Contains("*") OrElse
                       blockName.Contains("_Space") Then Continue For
                        ' Duplicates are detected case-insensitively, and the first spelling met
                        ' is kept: tags "Ref" then "REF" yield a single child "Ref".
                        Dim uniqueAttrTags As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                        Dim attrTags As New List(Of String)
                        For Each entId As ObjectId In btr
                            Dim ent As Entity = TryCast(tr.GetObject(entId, OpenMode.ForRead), Entity)
                            If ent Is Nothing Then Continue For
                            Dim attDef As AttributeDefinition = TryCast(ent, AttributeDefinition)
                            If attDef IsNot Nothing Then
                                Dim tag As String = attDef.Tag
                                If String.IsNullOrWhiteSpace(tag) Then Continue For
                                If Not uniqueAttrTags.Contains(tag) Then
                                    attrTags.Add(tag)
                                    uniqueAttrTags.Add(tag)
                                End If
                            End If
                        Next
                        ' A block whose definitions all have blank tags, or that has none, gets no
                        ' node at all.
                        If attrTags.Count > 0 Then
                            attrTags.Sort(StringComparer.OrdinalIgnoreCase)
                            Dim blockNode As New TreeNode(blockName)
                            For Each attrTag As String In attrTags
                                blockNode.Nodes.Add(New TreeNode(attrTag))
                            Next
                            blockNodes.Add(blockNode)
                        End If
                    End Using
                Next
                ' Tri alphabétique via LINQ
                blockNodes = blockNodes.OrderBy(Function(n) n.Text, StringComparer.OrdinalIgnoreCase).ToList()
                blocksNode.Nodes.AddRange(blockNodes.ToArray())

                ' === Nœud 4 : Entités ===
                Dim typeMap As New Dictionary(Of String, Dictionary(Of String, TreeNode))(StringComparer.OrdinalIgnoreCase)
                Dim typeNodes As New List(Of TreeNode)

                ' Parcours des espaces de présentation (objet et papier)
                For Each btrId As ObjectId In bt
                    Dim btr As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForRead)
                    If Not btr.IsLayout Then Continue For

                    For Each entId As ObjectId In btr
                        Dim ent As Entity = TryCast(tr.GetObject(entId, OpenMode.ForRead), Entity)
                        If ent Is Nothing Then Continue For

                        ' Name is the .NET class name without its namespace, such as Line or
                        ' BlockReference, and becomes the type node's text.
                        Dim fullType As String = ent.[GetType]().Name

                        ' Récupérer ou créer le dictionnaire des calques pour ce type
                        Dim layerDict As Dictionary(Of String, TreeNode) = Nothing
                        Dim parentTypeNode As TreeNode = Nothing

                        ' On a type's first occurrence its node is created. Later occurrences find
                        ' it by a linear text search, which succeeds because the node text equals
                        ' the map key.
                        If Not typeMap.TryGetValue(fullType, layerDict) Then
                            ' Nouveau type
                            layerDict = New Dictionary(Of String, TreeNode)(StringComparer.OrdinalIgnoreCase)
                            typeMap(fullType) = layerDict

                            parentTypeNode = New TreeNode(fullType)
                            typeNodes.Add(parentTypeNode)

                            ' Stocker la map dans Tag pour accès rapide si besoin
                            parentTypeNode.Tag = layerDict
                        Else
                            ' Récupérer le nœud parent du type existant
                            parentTypeNode = typeNodes.First(Function(t) fullType.Equals(t.Text, StringComparison.OrdinalIgnoreCase))
                        End If

                        Dim layerName As String = ent.Layer
                        Dim parentLayerNode As TreeNode = Nothing
                        ' Only distinct layers are added under a type; individual entities never
                        ' become nodes.
                        If Not layerDict.TryGetValue(layerName, parentLayerNode) Then
                            parentLayerNode = New TreeNode(layerName)
                            layerDict(layerName) = parentLayerNode
                            parentTypeNode.Nodes.Add(parentLayerNode)
                        End If
                    Next
                Next

                ' Tri alphabétique via LINQ
                typeNodes = typeNodes.OrderBy(Function(n) n.Text, StringComparer.OrdinalIgnoreCase).ToList()
                For Each parent As TreeNode In typeNodes
                    ' Sorts each type's layer children; the type nodes themselves were ordered on
                    ' the line above.
                    TriTreeNodes(parent)
                Next

                myTree.Nodes.Add(layersNode)
                myTree.Nodes.Add(blocksNode)

                For Each n In typeNodes
                    myTree.Nodes.Add(n)
                Next
            End Using


            tr.Commit()
        End Using

        myTree.EndUpdate()
    End Sub
    ''' <summary>
    ''' Recursively sorts all descendants of a node by text, ignoring case; leaves return
    ''' immediately.
    ''' </summary>
    Private Sub TriTreeNodes(parent As TreeNode)
        If parent.Nodes.Count = 0 Then Exit Sub

        ' Children are copied out first because the collection is cleared before they are
        ' re-added.
        Dim x As New List(Of TreeNode)
        For Each n As TreeNode In parent.Nodes
            x.Add(n)
        Next

        ' Tri alphabétique non sensible à la casse
        x = x.OrderBy(Function(n) n.Text, StringComparer.OrdinalIgnoreCase).ToList()

        parent.Nodes.Clear()

        For Each n As TreeNode In x
            parent.Nodes.Add(n)
            ' Recursing after re-adding sorts the tree depth-first, one level per call.
            TriTreeNodes(n)
        Next
    End Sub
    ''' <summary>
    ''' Uses the same block and tag filtering as the drawing tree, but the blocks become top-level
    ''' nodes with their sorted tags as children. The CheckBoxes setting is left unchanged here.
    ''' </summary>
    Public Sub Remplir_TreeView_Blocs_Et_Attributs(ByRef myTree As TreeView, db As Database)
        If db Is Nothing Then Exit Sub

        myTree.BeginUpdate()
        myTree.Nodes.Clear()

        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
                Dim blockNodes As New List(Of TreeNode)

                For Each btrId As ObjectId In bt
                    Using btr As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForRead)
                        If btr.IsFromExternalReference Then Continue For

                        Dim blockName As String = btr.Name
                        If blockName.Contains("|") OrElse
                           blockName.Contains("*") OrElse
                           blockName.Contains("_Space") Then
                            Continue For
                        End If

                        ' Collecter les tags uniques mais préserver l'ordre
                        Dim uniqueAttrTags As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                        Dim attrTags As New List(Of String)

                        For Each entId As ObjectId In btr
                            Dim ent As Entity = TryCast(tr.GetObject(entId, OpenMode.ForRead), Entity)
                            If ent Is Nothing Then Continue For
                            Dim attDef As AttributeDefinition = TryCast(ent, AttributeDefinition)
                            If attDef IsNot Nothing Then
                                Dim tag As String = attDef.Tag
                                If String.IsNullOrWhiteSpace(tag) Then Continue For
                                If Not uniqueAttrTags.Contains(tag) Then
                                    attrTags.Add(tag)
                                    uniqueAttrTags.Add(tag)
                                End If
                            End If
                        Next

                        If attrTags.Count > 0 Then
                            ' === Tri alphabétique des attributs (avec HashSet → déjà sans doublons) ===
                            attrTags.Sort(StringComparer.OrdinalIgnoreCase)

                            Dim blockNode As New TreeNode(blockName)
                            For Each attrTag As String In attrTags
                                ' Nodes.Add with a string creates a child node whose text is the
                                ' tag.
                                blockNode.Nodes.Add(attrTag)
                            Next

                            blockNodes.Add(blockNode)
                        End If
                    End Using
                Next

                ' === Tri alphabétique des blocs via LINQ ===
                blockNodes = blockNodes.OrderBy(Function(n) n.Text, StringComparer.OrdinalIgnoreCase).ToList()
                myTree.Nodes.AddRange(blockNodes.ToArray())
            End Using
            tr.Commit()
        End Using

        myTree.EndUpdate()

    End Sub
    ''' <summary>
    ''' The selection string is split on "/" and each piece is trimmed when used, so "A / B" exports
    ''' attributes "A" and "B". An empty string still yields one empty piece.
    ''' </summary>
    Public Sub BD_DATAGRIDVIEW_EXPORT_excel_All_DWG(ByVal Str_valeur_attributs As String)
        Dim arr_Attributs_selectionnes() As String
        arr_Attributs_selectionnes = Str_valeur_attributs.Split("/"c)

        Dim STR_current_DWG As String

        For i = 0 To Form_Plugins_CAD_V2.DataGridView_Liste_DWG_a_traiter.Rows.Count - 1

            ' Reads the path cell of row i. An unset cell gives a Nothing string, which Visual
            ' Basic compares equal to "", so the row is skipped.
            STR_current_DWG = CStr(Form_Plugins_CAD_V2.DataGridView_Liste_DWG_a_traiter(Form_Plugins_CAD_V2.Column_DWG_1.Index, i).Value)

            'charge le nouveau DWG si != ""
            If STR_current_DWG <> "" Then

                Using OBJ_DWG As New Class_DRANERO_Teigha

                    ' Nothing is exported for a row whose file fails to open; only the file name,
                    ' not the full path, is passed to the import.
                    If OBJ_DWG.Open_DWG(Form_Plugins_CAD_V2.DWG1, STR_current_DWG, Form_Plugins_CAD_V2.lm1, False) = True Then

                        For Each parmi_thelistofStrings In arr_Attributs_selectionnes
                            Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_avec_filtre(Form_Plugins_CAD_V2.DataGridView_DWG_BD1, Form_Plugins_CAD_V2.DWG1, parmi_thelistofStrings.Trim(), System.IO.Path.GetFileName(STR_current_DWG), False)
                        Next

                    End If
                End Using

            End If

            ' DWG1 is cleared after every row, whether or not the file opened, so a stale drawing
            ' never carries over to the next path.
            Form_Plugins_CAD_V2.DWG1 = Nothing

        Next i

    End Sub
    ''' <summary>
    ''' Ensures the "DRANERO-GPT-MODIF" column exists before the loop reads it. Then, per listed
    ''' DWG, it applies every grid row flagged for modification whose DWG cell matches that file
    ''' name, and saves the drawing.
    ''' </summary>
    Public Sub BD_DATAGRIDVIEW_SAVE_MODIFICATION_ALL_DWG(ByVal DataGridView_BD As DataGridView)

        Using myClass_DRANERO_Teigha As New Class_DRANERO_Teigha
            myClass_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_BD, "DRANERO-GPT-MODIF", False, True)
        End Using

        Dim STR_current_DWG As String

        For i = 0 To Form_Plugins_CAD_V2.DataGridView_Liste_DWG_a_traiter.Rows.Count - 1

            STR_current_DWG = CStr(Form_Plugins_CAD_V2.DataGridView_Liste_DWG_a_traiter(Form_Plugins_CAD_V2.Column_DWG_1.Index, i).Value)

            'charge le nouveau DWG si != ""
            If STR_current_DWG <> "" Then

                Using OBJ_DWG As New Class_DRANERO_Teigha

                    If OBJ_DWG.Open_DWG(Form_Plugins_CAD_V2.DWG1, STR_current_DWG, Form_Plugins_CAD_V2.lm1, False) = True Then


                        'ALGO: PARCOURS LE DATAGRIDVIEW et RECHERCHE DES POINTS DANS LE DESSIN EN FONCTION DU NOM DU DWG

                        For y = 0 To DataGridView_BD.RowCount - 1


                            ' Matching is by file name only, so files with the same name in
                            ' different folders share the same grid rows.
                            If DataGridView_BD("DRANERO-DWG", y).Value = System.IO.Path.GetFileName(STR_current_DWG) Then

                                ' Only rows whose flag cell equals the text TRUE are written back
                                ' into the drawing.
                                If DataGridView_BD("DRANERO-GPT-MODIF", y).Value = "TRUE" Then

                                    Bloc_Modification_ATTRIBUTS_LIGNE_COMPLETE(Form_Plugins_CAD_V2.DWG1, DataGridView_BD, y)
                                End If

                            End If
                        Next

                        ' The save goes through the form's Save_DWG, and only while DWG1 still
                        ' holds a drawing.
                        If Not Form_Plugins_CAD_V2.DWG1 = Nothing Then
                            Form_Plugins_CAD_V2.Save_DWG(Form_Plugins_CAD_V2.DWG1, True)
                        End If

                        Form_Plugins_CAD_V2.DWG1 = Nothing

                    End If

                End Using

            End If

        Next i

    End Sub
End Class
