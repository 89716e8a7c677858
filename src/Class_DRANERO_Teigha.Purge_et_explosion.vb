' Cleans up and simplifies Teigha drawing databases. It can export a DWG to DXF, recolour block
' contents, delete dense clusters of Polyline2d or Spline entities inside block definitions, purge
' unreferenced symbol-table records, explode anonymous or user-chosen block references, and fold
' layer visibility into checklist controls. Most editing methods open one transaction, walk the
' BlockTable records and their entities, swallow per-entity errors so one bad object does not stop
' the loop, and commit once at the end. The Accelerer_* entry points ask for confirmation where
' needed, then run other methods in sequence on a fresh Class_DRANERO_Teigha instance inside
' Using, against Form_Plugins_CAD_V2.DWG1. Progress text goes to
' Form_Plugins_CAD_V2.Maj_texte_information_logiciel.
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Teigha.Colors
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsInterface
Imports Teigha.Runtime


Partial Public Class Class_DRANERO_Teigha
    Implements IDisposable

    ''' <summary>
    ''' Writes a DXF copy beside the DWG the database was loaded from, then opens that folder in the
    ''' file explorer.
    ''' </summary>
    Public Sub Sauvegarder_DWG_en_DXF(db As Database)
        If db Is Nothing Then
            Throw New ArgumentNullException("db")
        End If

        Dim dwgPath As String = db.Filename
        ' An in-memory or never-saved database has an empty Filename, so the DXF path could not be
        ' derived; failing here stops anything from being written.
        If String.IsNullOrEmpty(dwgPath) OrElse Not System.IO.File.Exists(dwgPath) Then
            Throw New FileNotFoundException("Impossible de déterminer le chemin du DWG à partir de la Database.", dwgPath)
        End If

        ' Only the extension changes, so plan.dwg in a folder becomes plan.dxf in the same folder.
        Dim dxfPath As String = System.IO.Path.ChangeExtension(dwgPath, ".dxf")
        Dim outDir As String = System.IO.Path.GetDirectoryName(dxfPath)
        db.DxfOut(dxfPath, 16, False)

        ' The folder is opened only after DxfOut returns, so an export error propagates before any
        ' window appears.
        If System.IO.Directory.Exists(outDir) Then
            Try : Process.Start("explorer.exe", outDir) : Catch ex As System.ComponentModel.Win32Exception : End Try ' sans explorateur (Mono), le dossier n'est pas affiché
        End If
    End Sub
    ''' <summary>
    ''' Sets every entity inside ordinary block definitions to ByBlock colour, so each inserted
    ''' reference shows its contents in the reference's own colour. Hatches and solids keep their
    ''' colour.
    ''' </summary>
    Public Sub Bloc_forcer_couleur_ByBlock_sauf_hachures(ByRef db As Database)
        Using ta As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
            ' The table is fetched through ObjectId.GetObject rather than the transaction, so it
            ' is disposed explicitly in the Finally block below.
            Dim btbl As BlockTable = CType(db.BlockTableId.GetObject(OpenMode.ForRead, False, True), BlockTable)
            Try
                For Each btrId As ObjectId In btbl
                    ' The last two arguments open the record even if it is erased and even if it
                    ' is on a locked layer, as in the standard GetObject overload.
                    Using btr As BlockTableRecord = CType(ta.GetObject(btrId, OpenMode.ForWrite, False, True), BlockTableRecord)
                        ' Layout records (model space and paper space) and external-reference
                        ' definitions are left untouched; only block definitions are recoloured.
                        If btr.IsLayout Then Continue For
                        If btr.IsFromExternalReference Then Continue For

                        For Each entId As ObjectId In btr
                            ' The per-entity Try lets an entity that cannot be opened for write or
                            ' recoloured be skipped without aborting the rest of the block.
                            Try
                                'pour chaque objet dans le bloc de TEIGH
                                Dim ent As Teigha.DatabaseServices.Entity = TryCast(ta.GetObject(entId, OpenMode.ForWrite, False, True), Teigha.DatabaseServices.Entity)
                                ' Non-entity objects inside a record yield Nothing from TryCast
                                ' and are skipped.
                                If ent Is Nothing Then Continue For

                                'NE PAS traiter les hachures (elles peuvent perdre leurs motifs)
                                If TypeOf ent Is Teigha.DatabaseServices.Hatch OrElse TypeOf ent Is Teigha.DatabaseServices.Solid Then
                                    ' on laisse la couleur d'origine pour ne pas casser les patterns
                                    Continue For
                                End If

                                'on transforme les couleurs des éléments logiciels 2D et 3D en ByBlock 
                                ent.Color = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByBlock, 0)

                            Catch
                            End Try
                        Next
                    End Using
                Next
            Finally
                If Not btbl Is Nothing Then
                    btbl.Dispose()
                End If
            End Try

            ' Commit is reached only if nothing outside the per-entity Try threw; otherwise the
            ' Using disposes the uncommitted transaction and every colour change is lost.
            ta.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Treats a block definition holding more than 100 Polyline2d or more than 100 Spline entities
    ''' as an exploded hatch and erases every entity of each type that crossed the threshold. For
    ''' example, 150 polylines and 40 splines erase only the 150 polylines; exactly 100 erases
    ''' nothing.
    ''' </summary>
    Public Sub Supprimer_hachure_exploser_DWG_Dans_BLOCS(ByRef db As Database)
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using blkTab As BlockTable = CType(tr.GetObject(db.BlockTableId, Teigha.DatabaseServices.OpenMode.ForWrite), BlockTable)
                For Each blkId As ObjectId In blkTab
                    ' The message is emitted for every record in the table, including layouts and
                    ' xrefs that are filtered out just below.
                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Vérification si hachure explosée : ") & blkId.Handle.ToString, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                    ' Counters are declared inside the loop, so each block definition is judged on
                    ' its own contents only.
                    Dim iNbr_SPLINE As Integer = 0
                    Dim iNbr_POLYLIGNE2D As Integer = 0
                    ' Ouverture 
                    Using Bloc As BlockTableRecord = CType(tr.GetObject(blkId, OpenMode.ForWrite), BlockTableRecord)

                        ' Only block records with a known extent are scanned. Layout records are
                        ' skipped, so model space and paper space are left as they are.
                        If Bloc.Bounds.HasValue AndAlso Not Bloc.IsLayout Then

                            ' ignorer les XREF
                            If Bloc.IsFromExternalReference = False Then
                                ' The same record is opened again through the same transaction;
                                ' the enumeration and erasing below use this second handle.
                                Using Bloc_En_cours As BlockTableRecord = CType(tr.GetObject(blkId, OpenMode.ForWrite), BlockTableRecord)
                                    Using itr As BlockTableRecordEnumerator = Bloc_En_cours.GetEnumerator()

                                        While itr.MoveNext()
                                            Try
                                                'pour chaque objet dans block de TEIGH
                                                Dim entId As ObjectId = itr.Current

                                                ' Opening with the last argument True reaches
                                                ' entities on locked layers as well, so they are
                                                ' counted and can be erased.
                                                Using dbObj As DBObject = tr.GetObject(entId, Teigha.DatabaseServices.OpenMode.ForWrite, False, True)
                                                    Try
                                                        Dim Type_objet As String = ""
                                                        ' Matching is on the exact runtime class name, so
                                                        ' lightweight Polyline, Polyline3d or any subclass
                                                        ' with another name is never counted.
                                                        Type_objet = dbObj.GetType().Name

                                                        If Type_objet = "Polyline2d" Then
                                                            iNbr_POLYLIGNE2D = iNbr_POLYLIGNE2D + 1
                                                        Else
                                                            If Type_objet = "Spline" Then
                                                                iNbr_SPLINE = iNbr_SPLINE + 1
                                                            End If
                                                        End If
                                                    Catch
                                                    End Try
                                                End Using

                                            Catch

                                            End Try
                                        End While

                                        'on efface
                                        Dim Bool_supprimer_hachure_explose As Boolean = False
                                        ' The test is strictly greater than 100; the two types are
                                        ' checked independently and either one alone triggers the
                                        ' second pass.
                                        If iNbr_POLYLIGNE2D > 100 Then
                                            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Hachure explosée on supprime ( POLYLIGNE 2D) : ") & blkId.Handle.ToString, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                                            Bool_supprimer_hachure_explose = True
                                        End If

                                        If iNbr_SPLINE > 100 Then
                                            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Hachure explosée on supprime ( SPLINE ) : ") & blkId.Handle.ToString, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                                            Bool_supprimer_hachure_explose = True
                                        End If

                                        ' The first pass only counts; rewinding lets the second
                                        ' pass revisit the same entities, so nothing is erased
                                        ' while the counts are still being built.
                                        itr.Reset()

                                        If Bool_supprimer_hachure_explose = True Then
                                            While itr.MoveNext()
                                                Try
                                                    'pour chaque objet dans block de TEIGH
                                                    Dim entId As ObjectId = itr.Current

                                                    Using dbObj As DBObject = tr.GetObject(entId, Teigha.DatabaseServices.OpenMode.ForWrite, False, True)
                                                        Try
                                                            Dim Type_objet As String = ""
                                                            Type_objet = dbObj.GetType().Name

                                                            If Type_objet = "Polyline2d" Then
                                                                ' The count is checked again per type, so a block
                                                                ' over the limit for splines only does not lose its
                                                                ' Polyline2d entities.
                                                                If iNbr_POLYLIGNE2D > 100 Then
                                                                    dbObj.Erase()
                                                                End If
                                                            Else
                                                                If Type_objet = "Spline" Then
                                                                    If iNbr_SPLINE > 100 Then
                                                                        dbObj.Erase()
                                                                    End If
                                                                End If
                                                            End If
                                                        Catch
                                                        End Try
                                                    End Using

                                                Catch

                                                End Try
                                            End While


                                        End If

                                    End Using
                                End Using
                            End If
                        End If
                    End Using

                Next
            End Using

            ' All erasures across every block are committed together; an exception escaping the
            ' outer loop discards them all.
            tr.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Gathers every record id from the block, layer, linetype and dimension-style tables, lets
    ''' db.Purge keep only the ones nothing references, then erases those.
    ''' </summary>
    Public Sub PurgerFichier(ByRef db As Database)

        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim ids As New ObjectIdCollection()

            ' Collecte des objets purgeables
            Dim bt As BlockTable = DirectCast(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
            ' Model-space and paper-space records are added too; Purge is left to decide which ids
            ' remain erasable.
            For Each id As ObjectId In bt : ids.Add(id) : Next

            Dim lt As LayerTable = DirectCast(tr.GetObject(db.LayerTableId, OpenMode.ForRead), LayerTable)
            For Each id As ObjectId In lt : ids.Add(id) : Next

            Dim ltype As LinetypeTable = DirectCast(tr.GetObject(db.LinetypeTableId, OpenMode.ForRead), LinetypeTable)
            For Each id As ObjectId In ltype : ids.Add(id) : Next

            Dim dimt As DimStyleTable = DirectCast(tr.GetObject(db.DimStyleTableId, OpenMode.ForRead), DimStyleTable)
            For Each id As ObjectId In dimt : ids.Add(id) : Next

            ' Purge ciblé — ne déclenche pas de purge de « tous »
            db.Purge(ids)

            ' Suppression des objets purgeables
            For Each id As ObjectId In ids
                ' Each erase is isolated, so a record that refuses to open or erase is skipped and
                ' the remaining ones are still removed.
                Try
                    Dim o As DBObject = tr.GetObject(id, OpenMode.ForWrite, False)
                    o.Erase()
                Catch : End Try
            Next

            ' Nothing is erased in the database until this commit; an exception before it drops
            ' the whole purge.
            tr.Commit()
        End Using

    End Sub
    ''' <summary>
    ''' Captures current layer visibility into two throwaway CheckedListBox controls and hands them
    ''' to the model-space and in-block reduction steps, which both act on Form_Plugins_CAD_V2.DWG1.
    ''' </summary>
    Public Sub Accelerer_DWG_Elements_non_visible(ByRef db As Database)
        Dim CheckedListBox_save_layer_ON_OFF As New CheckedListBox
        Dim CheckedListBox_Save_Layer_Freeze As New CheckedListBox
        ' True makes the check marks mirror the drawing: a layer that is on is checked in the
        ' first list, and a layer that is thawed is checked in the second.
        Liste_les_layer(Form_Plugins_CAD_V2.DWG1, CheckedListBox_save_layer_ON_OFF, CheckedListBox_Save_Layer_Freeze, True)

        Using DRP As New Class_DRANERO_Teigha
            'Supprimer les éléments non visibles Model Espace uniquement 
            DRP.Réduire_DWG(Form_Plugins_CAD_V2.DWG1, CheckedListBox_save_layer_ON_OFF, CheckedListBox_Save_Layer_Freeze)
            'supprimer les éléments non visible dans les blocs
            DRP.Reduire_DWG_Dans_BLOCS(Form_Plugins_CAD_V2.DWG1, CheckedListBox_save_layer_ON_OFF, CheckedListBox_Save_Layer_Freeze)
        End Using
    End Sub

    ''' <summary>
    ''' Runs the exploded-hatch heuristic on Form_Plugins_CAD_V2.DWG1 only when the user confirms
    ''' with OK; Cancel leaves the drawing untouched.
    ''' </summary>
    Public Sub Accelerer_DWG_Hachure(ByRef db As Database)
        If MsgBox(Lang.R("Attention : ce traitement supprime des éléments non visibles, explose certains objets et supprime le 3D (aplatit le dessin en 2D)." & ControlChars.Lf & "À l’issue, vous devez IMPÉRATIVEMENT contrôler le fichier généré et le comparer au fichier d’origine."), vbOKCancel, "DRANERO-ApplICAD") = vbOK Then

            Using DRP As New Class_DRANERO_Teigha
                DRP.Supprimer_hachure_exploser_DWG_Dans_BLOCS(Form_Plugins_CAD_V2.DWG1)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' After OK, runs three steps in a fixed order on Form_Plugins_CAD_V2.DWG1: explode meshes
    ''' inside blocks, remove remaining 3D content, then remove points. All three share one helper
    ''' instance that is disposed afterwards.
    ''' </summary>
    Public Sub Accelerer_DWG_3D_a_2D(ByRef db As Database)
        If MsgBox(Lang.R("Attention : ce traitement supprime des éléments non visibles, explose certains objets et supprime le 3D (aplatit le dessin en 2D)." & ControlChars.Lf & "À l’issue, vous devez IMPÉRATIVEMENT contrôler le fichier généré et le comparer au fichier d’origine."), vbOKCancel, "DRANERO-ApplICAD") = vbOK Then

            Using DRP As New Class_DRANERO_Teigha
                'Explose les mesh présent dans les blocs et supprime 3d résiduels
                DRP.Bloc_Exploser_MAILLAGE_SubDMesh_dans_bloc(Form_Plugins_CAD_V2.DWG1)


                'supprimer 3d résiduels
                DRP.Supprimer_3D_ModelEtBlocs(Form_Plugins_CAD_V2.DWG1)

                'supprimer tous les points du logiciel
                DRP.Supprimer_POINTS_Dans_ModelEtBlocs(Form_Plugins_CAD_V2.DWG1)

            End Using
        End If
    End Sub

    ''' <summary>
    ''' Fills the two lists with one item per layer, in layer-table order, so the same index in both
    ''' lists refers to the same layer.
    ''' </summary>
    Private Sub Liste_les_layer(ByRef db As Database, ByRef CheckedListBox_save_layer_ON_OFF As CheckedListBox, ByRef CheckedListBox_Save_Layer_Freeze As CheckedListBox, Bool_check_en_fonction_affichage As Boolean)
        'layer
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            ' The table and each record are opened for write although only IsOff, IsFrozen and
            ' Name are read here.
            Using lt As LayerTable = tr.GetObject(db.LayerTableId, Teigha.DatabaseServices.OpenMode.ForWrite)
                For Each layerId As ObjectId In lt 'pour chaque layer
                    Using ltr As LayerTableRecord = CType(tr.GetObject(layerId, Teigha.DatabaseServices.OpenMode.ForWrite), LayerTableRecord)
                        Dim i As Integer
                        ' InStr is 1-based and returns 0 when the text is absent. Any layer whose
                        ' upper-cased name contains XREF, for example "Plan_xref_A", is left out
                        ' of both lists.
                        i = InStr(ltr.Name.ToUpper, "XREF")
                        If i = 0 Then
                            'on Reccupére les layers
                            Dim Bool As Boolean = False
                            ' When the flag is False every item is added unchecked, whatever the
                            ' layer's state.
                            If Bool_check_en_fonction_affichage = True Then
                                If ltr.IsOff = False Then
                                    Bool = True
                                End If
                            End If
                            CheckedListBox_save_layer_ON_OFF.Items.Add(ltr.Name, Bool)

                            'Etat Freeze
                            Dim Bool2 As Boolean = False
                            If Bool_check_en_fonction_affichage = True Then
                                If ltr.IsFrozen = False Then
                                    Bool2 = True
                                End If
                            End If
                            CheckedListBox_Save_Layer_Freeze.Items.Add(ltr.Name, Bool2)
                        End If
                    End Using
                Next
            End Using
            ' Committing changes nothing in the drawing, since no property was written.
            tr.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Explodes every block reference whose definition name starts with *U or *X (case-insensitive)
    ''' into the record that holds it, then erases the reference. References in model space, paper
    ''' space and block definitions are all processed.
    ''' </summary>
    Public Sub Exploser_blocs_anonymes_et_speciaux(db As Teigha.DatabaseServices.Database)
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()
            Dim btbl As Teigha.DatabaseServices.BlockTable = DirectCast(tr.GetObject(db.BlockTableId, Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.BlockTable)

            For Each btrId As Teigha.DatabaseServices.ObjectId In btbl
                ' Candidates are collected first and exploded after the enumeration ends, so the
                ' record is not modified while it is being iterated.
                Dim btr As Teigha.DatabaseServices.BlockTableRecord = DirectCast(tr.GetObject(btrId, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.BlockTableRecord)
                Dim bdrefList As New List(Of Teigha.DatabaseServices.BlockReference)

                For Each itmId As Teigha.DatabaseServices.ObjectId In btr
                    ' Null or erased ids and objects that fail to open are skipped rather than
                    ' aborting the record.
                    If itmId.IsNull OrElse itmId.IsErased Then Continue For
                    Dim itm As Teigha.DatabaseServices.DBObject = Nothing
                    Try
                        itm = tr.GetObject(itmId, Teigha.DatabaseServices.OpenMode.ForRead)
                    Catch
                        Continue For
                    End Try

                    Dim bdref As Teigha.DatabaseServices.BlockReference = TryCast(itm, Teigha.DatabaseServices.BlockReference)

                    If bdref IsNot Nothing Then
                        ' Determine the block table record
                        Dim bdTrId As Teigha.DatabaseServices.ObjectId = If(bdref.IsDynamicBlock, bdref.DynamicBlockTableRecord, bdref.BlockTableRecord)
                        If bdTrId.IsNull OrElse bdTrId.IsErased Then Continue For
                        Dim bdtr As Teigha.DatabaseServices.BlockTableRecord = Nothing
                        Try
                            bdtr = TryCast(tr.GetObject(bdTrId, Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.BlockTableRecord)
                        Catch
                            Continue For
                        End Try

                        If bdtr Is Nothing Then Continue For

                        ' Ne pas toucher aux blocs XREF
                        If bdtr.IsFromExternalReference Then
                            Continue For
                        End If

                        ' Récupération propre du nom
                        Dim nombloc As String = bdtr.Name
                        If String.IsNullOrEmpty(nombloc) Then Continue For

                        ' Blocs anonymes ou spéciaux à exploser
                        If nombloc.StartsWith("*U", StringComparison.OrdinalIgnoreCase) OrElse nombloc.StartsWith("*X", StringComparison.OrdinalIgnoreCase) Then
                            bdrefList.Add(bdref)
                        End If
                    End If
                Next

                ' Explosion
                For Each bdref In bdrefList
                    Try
                        Dim exploded As New Teigha.DatabaseServices.DBObjectCollection()
                        ' Explode returns new entities that are not yet in the database; each is
                        ' appended to the owning record and registered with the transaction before
                        ' the original reference is erased.
                        bdref.Explode(exploded)

                        For Each item As Teigha.DatabaseServices.Entity In exploded
                            btr.AppendEntity(item)
                            tr.AddNewlyCreatedDBObject(item, True)
                        Next
                        bdref.Erase()
                    Catch ex As Teigha.Runtime.Exception
                        ' Log silencieux ou pas de message pour ne pas bloquer
                    End Try
                Next
            Next

            ' All explosions and erasures are committed together at the end.
            tr.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' For each named block definition, colours hatches and solids light yellow and every other
    ''' entity ByBlock, then moves the hatches and solids to the bottom of the block's draw order so
    ''' other geometry draws over them.
    ''' </summary>
    Public Sub Bloc_hachures_en_jaune_et_autres_elements_en_du_bloc(ByRef db As Database)

        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using btbl As BlockTable = CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
                For Each btrId As ObjectId In btbl
                    Dim btr As BlockTableRecord = CType(tr.GetObject(btrId, Teigha.DatabaseServices.OpenMode.ForRead), BlockTableRecord)

                    ' Anonymous definitions and layouts are skipped before any name lookup or
                    ' upgrade to write.
                    If btr.IsAnonymous OrElse btr.IsLayout Then Continue For

                    ' Récupérer le vrai nom du bloc (pour les blocs dynamiques)
                    Dim nombloc As String
                    ' A dynamic definition's displayed name is resolved through a helper; a name
                    ' containing an asterisk goes through the anonymous-name helper; otherwise the
                    ' record name is used as is.
                    If btr.IsDynamicBlock Then
                        Using DRANERO_teigh As New Class_DRANERO_Teigha
                            nombloc = DRANERO_teigh.Str_True_Name_Bloc_Dynamique_BLOC_TABLE_RECORD(tr, btr)
                        End Using
                    Else
                        If btr.Name.Contains("*") Then
                            Using DRANERO_teigh As New Class_DRANERO_Teigha
                                nombloc = DRANERO_teigh.Str_True_Name_Bloc_ANONYME_BLOC_TABLE_RECORD(db, tr, btr)
                            End Using
                        Else
                            nombloc = btr.Name
                        End If
                    End If

                    ' Ne pas modifier les blocs DRANERO
                    If nombloc.ToUpper.Contains("DRANERO") Then Continue For

                    ' The record stays read-only until the exclusion checks pass and is only
                    ' upgraded for the blocks that will be edited.
                    btr.UpgradeOpen()

                    ' Collection des entités modifiées
                    Dim modifiedEntities As New ObjectIdCollection()

                    ' Boucle sur les objets internes du bloc
                    Using itr As BlockTableRecordEnumerator = btr.GetEnumerator()
                        While itr.MoveNext()
                            Dim objId As ObjectId = itr.Current
                            Try
                                Dim ent As Entity = TryCast(tr.GetObject(objId, OpenMode.ForWrite), Entity)
                                If ent Is Nothing Then Continue While

                                ' Only hatch and solid ids are collected; they are the ones sent
                                ' to the back below.
                                If TypeOf ent Is Hatch OrElse TypeOf ent Is Solid Then
                                    ent.Color = Teigha.Colors.Color.FromRgb(255, 255, 200) ' Jaune clair
                                    modifiedEntities.Add(ent.ObjectId)
                                Else
                                    ent.Color = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByBlock, 0)
                                End If
                            Catch
                                ' Ignore les erreurs individuelles
                            End Try
                        End While
                    End Using

                    ' Affichage forcé des hachures
                    If modifiedEntities.Count > 0 Then
                        Try
                            Dim drawOrder As Teigha.DatabaseServices.DrawOrderTable = Nothing
                            ' A block without a draw-order table keeps its current order; none is
                            ' created here.
                            If Not btr.DrawOrderTableId.IsNull Then
                                drawOrder = TryCast(tr.GetObject(btr.DrawOrderTableId, Teigha.DatabaseServices.OpenMode.ForWrite), Teigha.DatabaseServices.DrawOrderTable)
                            End If

                            If drawOrder IsNot Nothing Then
                                ' For example, a block with 2 hatches and 10 lines ends up drawing
                                ' the 2 hatches first, with the lines over them.
                                drawOrder.MoveToBottom(modifiedEntities)
                            End If
                        Catch
                            ' Ignore les erreurs si la DrawOrderTable est inaccessible
                        End Try

                    End If
                Next
            End Using
            ' The single commit applies the colour and draw-order changes made to every processed
            ' block.
            tr.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Lets the user tick block names in a dialog, then explodes every model-space reference whose
    ''' resolved name matches a ticked name and erases the reference. Only references directly in
    ''' model space are affected.
    ''' </summary>
    Public Sub Bloc_Exploser_Dans_ESPACE_MODEL(ByRef db As Database)
        Dim DIALOG_choix As New Dialog_Choix(Lang.R("Merci de définir les blocs à réimporter pour modifier les attributs"))
        Using DRANERO_teigh_liste As New Class_DRANERO_Teigha
            ' The choice list is filled from Form_Plugins_CAD_V2.DWG1, while the explosion below
            ' walks the database passed in.
            DRANERO_teigh_liste.Liste_Blocks_BD_dans_Checklistbox(DIALOG_choix.CheckedListBox_liste, Form_Plugins_CAD_V2.DWG1, True)
        End Using

        If DIALOG_choix.ShowDialog() = DialogResult.OK Then
            Using ta As Transaction = db.TransactionManager.StartTransaction()
                ' Ouverture de la table des blocs
                Dim btbl As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite, False, True)
                Try
                    ' Ouverture de l'espace Modèle
                    Using btr As BlockTableRecord = ta.GetObject(btbl(BlockTableRecord.ModelSpace), Teigha.DatabaseServices.OpenMode.ForWrite)
                        ' Parcours de toutes les entités de l'espace Modèle
                        For Each entityId As ObjectId In btr
                            ' The per-entity Try lets a reference that fails to open, resolve or
                            ' explode be skipped while the walk continues.
                            Try
                                ' Obtention de l'objet de l'entité
                                Using ent As Object = ta.GetObject(entityId, Teigha.DatabaseServices.OpenMode.ForWrite)


                                    ' Traitement spécifique pour une référence de bloc
                                    Dim Type_objet As String = ""
                                    Try
                                        Type_objet = ent.GetType().Name
                                    Catch
                                    End Try


                                    ' The exact class-name test leaves out subclasses of
                                    ' BlockReference that report a different type name.
                                    If Type_objet = "BlockReference" Then
                                        Using br As BlockReference = ent
                                            'récupération du vrai nom du bloc
                                            Dim nombloc As String = ""

                                            ' Anonymous and dynamic references are mapped back to
                                            ' the name the user saw in the dialog before
                                            ' comparing.
                                            If br.IsDynamicBlock = False Then
                                                If br.Name.Contains("*") = True Then
                                                    Using DRANERO_teigh As New Class_DRANERO_Teigha
                                                        nombloc = DRANERO_teigh.Str_True_Name_Bloc_ANONYME(db, ta, br)
                                                    End Using
                                                Else
                                                    nombloc = br.Name
                                                End If
                                            Else ' sinon c'est une reference block dynamique 
                                                Using DRANERO_teigh As New Class_DRANERO_Teigha
                                                    nombloc = DRANERO_teigh.Str_True_Name_Bloc_Dynamique(ta, br)
                                                End Using
                                            End If


                                            '-------  ON EXPLODE LA BONNE REFERENCE DE BLOC -----
                                            Dim Bool As Boolean = False
                                            ' A linear scan with = against each ticked item's
                                            ' text; the first match ends the scan.
                                            For A = 0 To DIALOG_choix.CheckedListBox_liste.CheckedItems.Count - 1

                                                If nombloc = DIALOG_choix.CheckedListBox_liste.CheckedItems(A).ToString Then
                                                    Bool = True
                                                    Exit For
                                                End If
                                            Next
                                            If Bool = True Then
                                                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Explosion bloc  : ") & nombloc, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)

                                                ' The exploded geometry is placed in the reference's
                                                ' owner space, here model space, before the
                                                ' reference itself is erased.
                                                br.ExplodeGeometryToOwnerSpace()
                                                br.Erase()
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch
                                ' on ignore l'erreur et on passe à l'entité suivante
                            End Try
                        Next
                    End Using
                Finally
                    ' Disposer de la table des blocs
                    If Not btbl Is Nothing Then
                        btbl.Dispose()
                    End If
                End Try

                ' All explosions are committed at once; the dialog is disposed below whether the
                ' user chose OK or not.
                ta.Commit()
            End Using
        End If
        DIALOG_choix.Dispose()
    End Sub
End Class
