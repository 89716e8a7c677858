' Helper routines over Teigha DWG databases: they collect block references with their attributes,
' copy paper layouts (and optionally page setups) from one drawing into another, recolor layers,
' attributes or entities to a caller-supplied ACI index, delete paper layouts, and zoom the active
' viewport to its extents. The recoloring, layout and view routines start their own transaction on
' the database passed in and commit it at the end, so callers only supply a loaded Database.
' ImportLayoutsFromFile loads both files and delegates to ImportLayoutsFromDb.
' Modification_View_Extents_et_save_localisation_view finds the viewport through
' active_viewport_id and zooms through zoom_extents, which falls back to get_layout_extents when
' the view reports no usable extents.
Imports System.IO
Imports Teigha.DatabaseServices
Imports Teigha.Colors
Imports Teigha.Geometry
Imports Teigha.GraphicsSystem
Imports Teigha.Runtime
Imports System.Windows.Forms
Imports View = Teigha.GraphicsSystem.View


Partial Public Class Class_DRANERO_Teigha
    Implements IDisposable


    ''' <summary>
    ''' Appends one BlocInstance per block reference found directly in the given space record, using
    ''' the caller's open transaction ta. References inside block definitions are not explored, and
    ''' the list is only appended to, so several spaces can be collected into the same list one
    ''' after another.
    ''' </summary>
    Private Sub AjouterBlocInstancesDepuisEspace(ta As Transaction, db As Database, spaceId As ObjectId, instances As List(Of BlocInstance))
        Using btr As BlockTableRecord = ta.GetObject(spaceId, OpenMode.ForRead, False, True)
            For Each idEnt As ObjectId In btr
                Dim br As BlockReference = TryCast(ta.GetObject(idEnt, OpenMode.ForRead, False, True), BlockReference)
                If br Is Nothing Then Continue For

                Dim nomDef As String = ""
                Dim isExt As Boolean = False
                ' If the definition cannot be opened, the exception is swallowed and nomDef stays
                ' empty with isExt False, so the reference is still considered and falls back to
                ' br.Name below.
                Try
                    Using defn As BlockTableRecord = ta.GetObject(br.BlockTableRecord, OpenMode.ForRead, False, True)
                        nomDef = defn.Name
                        isExt = defn.IsFromExternalReference
                    End Using
                Catch
                End Try

                If isExt Then Continue For

                ' The fallback applies only to an empty definition name. A reference whose
                ' definition is anonymous (a name starting with "*", e.g. "*U5") therefore keeps
                ' that name and is dropped by the next test, even if br.Name could give another
                ' name.
                If String.IsNullOrWhiteSpace(nomDef) Then nomDef = br.Name
                ' Name validation
                If (String.IsNullOrWhiteSpace(nomDef) OrElse nomDef.Contains("|"c) OrElse nomDef.Contains("*"c)) Then Continue For
                ' String.Contains is ordinal and case-sensitive here, so any name with "_Space"
                ' anywhere, such as "Legend_Space", is skipped, while "legend_space" is kept.
                If nomDef.Contains("_Space") Then Continue For

                ' Lire les attributs
                Dim attrDict As New Dictionary(Of String, String)(StringComparer.CurrentCultureIgnoreCase)
                ' Tags are keyed case-insensitively with the current culture, so tags "Ref" and
                ' "REF" on the same reference collapse into one entry.
                If br.AttributeCollection IsNot Nothing Then
                    For Each id As ObjectId In br.AttributeCollection
                        If id.IsNull Then Continue For
                        Dim ar As AttributeReference = TryCast(ta.GetObject(id, OpenMode.ForRead, False, True), AttributeReference)
                        If ar Is Nothing Then Continue For
                        Dim tag As String = ar.Tag
                        Dim val As String = ar.TextString
                        ' The first attribute with a given tag wins and later duplicates are
                        ' ignored; a null TextString is stored as an empty string so consumers
                        ' never see Nothing.
                        If Not attrDict.ContainsKey(tag) Then attrDict(tag) = If(val, String.Empty)
                    Next
                End If

                ' employer Position si possible
                Dim px As Double = 0.0
                Dim py As Double = 0.0
                ' If the position cannot be read, the instance is still recorded at (0, 0) rather
                ' than dropped.
                Try
                    px = br.Position.X
                    py = br.Position.Y
                Catch
                End Try

                Dim handleStr As String = ""
                ' A handle that cannot be read leaves an empty string, so callers cannot rely on
                ' Handle being unique or non-empty.
                Try
                    handleStr = br.Handle.ToString()
                Catch
                End Try

                ' Layer is read without a guard, unlike position and handle, so a failure there
                ' stops the whole collection.
                instances.Add(New BlocInstance() With {
            .Nom = nomDef,
            .Layer = br.Layer,
            .Handle = handleStr,
            .PositionX = px,
            .PositionY = py,
            .Attributs = attrDict
        })
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Windows Forms clipboard calls need an STA thread. On a non-STA caller the copy runs on a
    ''' dedicated STA thread and the caller blocks on Join, so in both cases the method returns only
    ''' after InternalCopyService has finished with attempts and delayMs.
    ''' </summary>
    Private Sub CopierFichierDansPressePapiers(filePath As String, Optional attempts As Integer = 6, Optional delayMs As Integer = 80)
        ' S'assurer qu'on excécute sur un thread STA (requis pour Windows.Forms.Clipboard)
        If Threading.Thread.CurrentThread.GetApartmentState() = Threading.ApartmentState.STA Then
            InternalCopyService(filePath, attempts, delayMs)
        Else
            Dim t As New Threading.Thread(Sub() InternalCopyService(filePath, attempts, delayMs))
            t.SetApartmentState(Threading.ApartmentState.STA)
            t.Start()
            t.Join() ' attendre la fin avant de retourner (évite les races)
        End If
    End Sub

    Public Sub ImportLayoutsFromFile(ByVal sourceDwgPath As String,
                                 ByVal targetDwgPath As String,
                                 Optional ByVal includeModel As Boolean = False,
                                 Optional ByVal copyPageSetups As Boolean = True)
        ' Both files must already exist; the target is not created here but read, modified and
        ' written back over itself.
        If Not File.Exists(sourceDwgPath) Then Throw New FileNotFoundException(Lang.R("DWG source introuvable"), sourceDwgPath)
        If Not File.Exists(targetDwgPath) Then Throw New FileNotFoundException(Lang.R("DWG cible introuvable"), targetDwgPath)

        ' Database(False, True) builds an empty database with no default drawing content and no
        ' document, ready to be filled by ReadDwgFile.
        Using dbSrc As New Database(False, True)
            Using dbDst As New Database(False, True)
                ' Ouverture (lecture seule puis lecture/écriture)
                dbSrc.ReadDwgFile(sourceDwgPath, FileOpenMode.OpenForReadAndReadShare, True, "")
                ' The target is opened without sharing because it will be rewritten at the same
                ' path at the end of this method.
                dbDst.ReadDwgFile(targetDwgPath, FileOpenMode.OpenForReadAndWriteNoShare, True, "")

                ' CloseInput(True) loads every object of the target into memory and releases the
                ' file, which lets SaveAs overwrite the same path afterwards. The source file is
                ' only read and never saved.
                dbDst.CloseInput(True)
                ImportLayoutsFromDb(dbSrc, dbDst, includeModel, copyPageSetups)
                ' The target is saved in the current DWG format, whatever format it was read in.
                dbDst.SaveAs(targetDwgPath, DwgVersion.Current)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Copies the selected layouts in four steps: collect their layout and paper-space record ids,
    ''' clone the records into the target block table, clone the layout objects into the target
    ''' layout dictionary, then point each cloned layout at its cloned record and copy the source
    ''' layout's settings onto it. If an exception escapes, the Using blocks dispose both
    ''' transactions uncommitted, so the target is not left half-changed.
    ''' </summary>
    Public Sub ImportLayoutsFromDb(ByVal dbSource As Database,
                                   ByVal dbTarget As Database,
                                   Optional ByVal includeModel As Boolean = False,
                                   Optional ByVal copyPageSetups As Boolean = True)
        If dbSource Is Nothing OrElse dbTarget Is Nothing Then Throw New ArgumentNullException("Database source/target manquante.")

        ' 1) Démarre une transaction sur chaque DB
        Using txSrc As Transaction = dbSource.TransactionManager.StartTransaction()
            Using txDst As Transaction = dbTarget.TransactionManager.StartTransaction()

                ' récupère les tables (ouvertes en lecture sur source)
                Dim srcBt As BlockTable = txSrc.GetObject(dbSource.BlockTableId, OpenMode.ForRead, False, True)
                Dim srcLayoutDict As DBDictionary = txSrc.GetObject(dbSource.LayoutDictionaryId, OpenMode.ForRead, False, True)

                ' ouvre les destinations en écriture
                Dim dstBt As BlockTable = txDst.GetObject(dbTarget.BlockTableId, OpenMode.ForWrite, False, True)
                Dim dstLayoutDict As DBDictionary = txDst.GetObject(dbTarget.LayoutDictionaryId, OpenMode.ForWrite, False, True)

                ' Collecte des BlockTableRecordId (paperspaces) à cloner et des Layout ids (pour recréer)
                Dim srcBlockIds As New ObjectIdCollection()
                Dim srcLayoutIds As New ObjectIdCollection()
                For Each entry As DBDictionaryEntry In srcLayoutDict
                    Dim lid As ObjectId = entry.Value
                    Dim layout As Layout = txSrc.GetObject(lid, OpenMode.ForRead, False, True)
                    ' The model layout is recognized either by ModelType or by the name "Model" in
                    ' any case. With includeModel True it is queued like the paper layouts,
                    ' together with its model-space record.
                    If (layout.ModelType OrElse layout.LayoutName.Equals("Model", StringComparison.OrdinalIgnoreCase)) AndAlso Not includeModel Then
                        Continue For
                    End If


                    srcLayoutIds.Add(lid)
                    srcBlockIds.Add(layout.BlockTableRecordId)
                Next

                ' With no layout selected, both transactions are committed unchanged and the
                ' target is left as it was.
                If srcLayoutIds.Count = 0 Then
                    ' rien à faire
                    txSrc.Commit()
                    txDst.Commit()
                    Exit Sub
                End If

                ' 2) Cloner les BlockTableRecords (paperspaces) depuis la source vers la cible
                '    WblockCloneObjects crée les nouveaux BlockTableRecords dans dbTarget et retourne IdMapping
                Dim idMapBlocks As New IdMapping()

                ' DuplicateRecordCloning.Replace makes a target record with the same name be
                ' overwritten by the source one instead of being kept.
                dbSource.WblockCloneObjects(srcBlockIds, dstBt.ObjectId, idMapBlocks, DuplicateRecordCloning.Replace, False)
                ' 3) Cloner les Layout objects (DBDictionaryEntry objects) pour recréer les Layout objects cibles
                '    On cloner ceux qu on va modifier/recopier ensuite
                Dim idMapLayouts As New IdMapping()
                ' The layout objects are cloned into the target layout dictionary; with Replace, a
                ' target layout carrying the same name as a source layout is replaced.
                dbSource.WblockCloneObjects(srcLayoutIds, dstLayoutDict.ObjectId, idMapLayouts, DuplicateRecordCloning.Replace, False)
                ' 4) Pour chaque mapping, remapper BlockTableRecordId + copier propriétés via CopyFrom
                '    idMapLayouts contient correspondance des objets Layout source -> cible
                '    idMapBlocks contient correspondance des BlockTableRecords source -> cible

                ' On parcourt les layouts source (lecture) et, si leur BlockTableRecord a été cloné,
                ' on remappe et on CopyFrom(sourceLayout) sur le Layout cible.
                For Each entry As DBDictionaryEntry In srcLayoutDict
                    Dim srcLayoutId As ObjectId = entry.Value
                    ' Only layouts chosen above and actually present in the clone mapping are
                    ' processed, so a layout that the clone skipped is left alone rather than
                    ' raising an error on the lookup.
                    If Not srcLayoutIds.Contains(srcLayoutId) Then Continue For
                    If Not idMapLayouts.Contains(srcLayoutId) Then Continue For

                    ' Layout source (lecture) + cible (écriture)
                    Dim sourceLayout As Layout = txSrc.GetObject(srcLayoutId, OpenMode.ForRead, False, True)
                    ' The mapping pair gives the source id as its key and the id of the new copy
                    ' in the target as Value.
                    Dim targetLayoutId As ObjectId = idMapLayouts(srcLayoutId).Value
                    Dim targetLayout As Layout = txDst.GetObject(targetLayoutId, OpenMode.ForWrite, False, True)

                    ' Si l original avait un BlockTableRecord (paperspace), remapper son id si cloné
                    Dim srcBtrId As ObjectId = sourceLayout.BlockTableRecordId
                    ' The cloned layout is pointed at the cloned paper-space record so that it
                    ' shows the copied geometry. When the record id is absent from the mapping,
                    ' the layout keeps the id it received from the clone.
                    If idMapBlocks.Contains(srcBtrId) Then
                        ' assign mapped clone id
                        targetLayout.BlockTableRecordId = idMapBlocks(srcBtrId).Value
                    End If
                    targetLayout.CopyFrom(sourceLayout)

                Next

                ' 5) (Optionnel) copier Page Setups (objects nommés) si demandé
                If copyPageSetups Then
                    Dim srcNod As DBDictionary = txSrc.GetObject(dbSource.NamedObjectsDictionaryId, OpenMode.ForRead, False, True)
                    Dim dstNod As DBDictionary = txDst.GetObject(dbTarget.NamedObjectsDictionaryId, OpenMode.ForWrite, False, True)

                    ' Named page setups live in the ACAD_PLOTSETTINGS dictionary of the
                    ' named-objects dictionary; when the source has none, this step does nothing.
                    If srcNod.Contains("ACAD_PLOTSETTINGS") Then
                        Dim srcPSDict As DBDictionary = txSrc.GetObject(srcNod.GetAt("ACAD_PLOTSETTINGS"), OpenMode.ForRead, False, True)
                        Dim idsForClone As New ObjectIdCollection()
                        For Each ent As DBDictionaryEntry In srcPSDict
                            idsForClone.Add(ent.Value)
                        Next

                        ' An empty source dictionary creates nothing in the target, so no empty
                        ' ACAD_PLOTSETTINGS entry is ever added.
                        If idsForClone.Count > 0 Then
                            ' S assure que la destination a le dictionnaire ACAD_PLOTSETTINGS (crée si besoin)
                            Dim dstPSDictId As ObjectId
                            If dstNod.Contains("ACAD_PLOTSETTINGS") Then
                                dstPSDictId = dstNod.GetAt("ACAD_PLOTSETTINGS")
                            Else
                                ' créer un dictionnaire
                                Dim newDict As New DBDictionary()
                                ' SetAt adds the new dictionary under the key and returns its id;
                                ' registering it with txDst afterwards ties it to that
                                ' transaction, so an abort also removes it.
                                dstPSDictId = dstNod.SetAt("ACAD_PLOTSETTINGS", newDict)
                                ' notifie la transaction
                                txDst.AddNewlyCreatedDBObject(newDict, True)
                            End If

                            Dim mapPS As New IdMapping()
                            ' With Replace, a target page setup that has the same name as a source
                            ' one is overwritten.
                            dbSource.WblockCloneObjects(idsForClone, dstPSDictId, mapPS, DuplicateRecordCloning.Replace, False)
                        End If
                    End If
                End If

                ' 6) Commit et libère
                txSrc.Commit()
                txDst.Commit()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Despite the method name, every layer record receives the ACI index passed in Int_couleur;
    ''' black is only the result when the caller passes that index.
    ''' </summary>
    Public Sub SetAllLayersToBlack(db As Database, ByVal Int_couleur As Integer)
        If db Is Nothing Then Return

        Dim tm As TransactionManager = db.TransactionManager
        Using tl As Transaction = tm.StartTransaction()
            ' The table is only read for enumeration, while each record is opened for write.
            Dim layerTable As LayerTable = tl.GetObject(db.LayerTableId, OpenMode.ForRead, False, True)
            Dim modifiedCount As Integer = 0

            For Each id As ObjectId In layerTable
                Dim ltr As LayerTableRecord = tl.GetObject(id, OpenMode.ForWrite, False, True)
                Dim success As Boolean = False

                ' If building or assigning the color throws for a layer, that layer keeps its
                ' color and the loop goes on to the next one.
                Try
                    ltr.Color = Color.FromColorIndex(ColorMethod.ByAci, Int_couleur)
                    success = True
                Catch
                End Try

                If success Then modifiedCount += 1
            Next

            tl.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Recolors only the attribute references of block references placed directly in model space.
    ''' Attribute definitions in block definitions and attributes in paper space are not touched, so
    ''' new insertions still show their original colors.
    ''' </summary>
    Public Sub SetModelSpaceAttributesToBW(db As Database, ByVal Int_couleur As Integer)
        If db Is Nothing Then Return

        Dim tm As TransactionManager = db.TransactionManager
        Using tl As Transaction = tm.StartTransaction()
            Dim bt As BlockTable = tl.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim msId As ObjectId = bt(BlockTableRecord.ModelSpace)
            Dim ms As BlockTableRecord = tl.GetObject(msId, OpenMode.ForRead)

            Dim modifiedAttrCount As Integer = 0

            For Each eid As ObjectId In ms
                Dim br As BlockReference = TryCast(tl.GetObject(eid, OpenMode.ForRead, False, True), BlockReference)
                If br Is Nothing Then Continue For

                ' Si la definition est un block avec attributes ou simplement blockreference
                ' AttributeCollection peut être null si pas d attributs
                If br.AttributeCollection Is Nothing OrElse br.AttributeCollection.Count = 0 Then Continue For

                br.UpgradeOpen()
                ' parcourt collection d id d attributs
                For Each attrId As ObjectId In br.AttributeCollection
                    Dim ar As AttributeReference = TryCast(tl.GetObject(attrId, OpenMode.ForWrite, False, True), AttributeReference)
                    If ar Is Nothing Then Continue For

                    ' A failed color assignment leaves that attribute unchanged and does not stop
                    ' the loop.
                    Try
                        ar.Color = Color.FromColorIndex(ColorMethod.ByAci, Int_couleur)
                        modifiedAttrCount += 1
                    Catch
                    End Try

                Next

            Next
            tl.Commit()
        End Using

    End Sub


    ''' <summary>
    ''' Walks every block table record: model space, each paper-space layout and each block
    ''' definition. Entities inside definitions are therefore recolored too, which changes every
    ''' reference that displays them.
    ''' </summary>
    Public Sub SetAllEntitiesColorToIndex(db As Database, ByVal Int_couleur As Integer)
        If db Is Nothing Then Return
        Dim tm As TransactionManager = db.TransactionManager

        Using tx As Transaction = tm.StartTransaction()
            Dim bt As BlockTable = tx.GetObject(db.BlockTableId, OpenMode.ForRead)

            For Each btrId As ObjectId In bt
                ' Each record is opened for write before the xref test, so xref and overlay
                ' records are opened too but their entities are left untouched.
                Dim btr As BlockTableRecord = tx.GetObject(btrId, OpenMode.ForWrite)
                If btr.IsFromExternalReference OrElse btr.IsFromOverlayReference Then Continue For

                For Each entId As ObjectId In btr
                    Dim ent As Entity = TryCast(tx.GetObject(entId, OpenMode.ForWrite, False, True), Entity)
                    If ent Is Nothing Then Continue For

                    ' If setting Color throws, ColorIndex is tried; if both fail, the entity keeps
                    ' its color silently and the loop continues.
                    Try
                        ent.Color = Color.FromColorIndex(ColorMethod.ByAci, Int_couleur)
                    Catch
                        Try
                            ent.ColorIndex = Int_couleur
                        Catch

                        End Try
                    End Try

                Next
            Next

            tx.Commit()
        End Using
    End Sub

    Public Sub SetAllToColor0(db As Database)
        ' Delegates to SetAllEntitiesColorToIndex with index 0, so the same records, exclusions
        ' and fallback apply.
        SetAllEntitiesColorToIndex(db, 0)
    End Sub

    ''' <summary>
    ''' Recolors only entities placed directly in model space. Each object is opened for write and
    ''' its color is set through late binding, so any object exposing a Color property is accepted
    ''' and any failure for one entity is swallowed, leaving it unchanged.
    ''' </summary>
    Public Sub Modifier_COULEUR_elements_de_Lespace_MODEL(ByRef db As Database, ByVal Int_couleur As Integer)
        Using tx As Transaction = db.TransactionManager.StartTransaction()
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite, False, True)
                Using btr As BlockTableRecord = tx.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True)

                    For Each id As ObjectId In btr
                        Try
                            Using dbobj As Object = tx.GetObject(id, OpenMode.ForWrite, False, True)
                                Dim typeName As String = ""
                                Try
                                    typeName = dbobj.GetType().Name
                                Catch
                                End Try

                                Try
                                    With dbobj
                                        ' Because dbobj is typed Object, the member ".color" is
                                        ' resolved at run time by name without regard to case; an
                                        ' object without such a property throws and lands in the
                                        ' empty Catch.
                                        .color = Color.FromColorIndex(ColorMethod.ByAci, Int_couleur)
                                    End With
                                Catch
                                End Try
                            End Using
                        Catch
                        End Try
                    Next

                End Using
            End Using

            tx.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Deletes every layout other than model and the layout created below. LayoutManager.Current
    ''' acts on the working database, so db needs to be that database for the names listed from db
    ''' to match the layouts being deleted. For example, Model, Layout1 and Layout2 become Model
    ''' plus the newly created layout.
    ''' </summary>
    Public Sub Effacer_All_presentation(ByRef db As Database)
        Using tx As Transaction = db.TransactionManager.StartTransaction()
            Dim lm As LayoutManager = LayoutManager.Current
            ' The layout is created before the deletions so that a paper layout remains once the
            ' others are removed. Names are compared in upper case, so "Model" and "DRANERO BRASANIX"
            ' are kept in any case.
            If Not lm.LayoutExists("DRANERO BRASANIX") Then lm.CreateLayout("DRANERO BRASANIX")
            Using dicLayout As DBDictionary = db.LayoutDictionaryId.GetObject(OpenMode.ForRead, False, True)
                ' The entries are copied into a list first, so deleting layouts does not change
                ' the collection being enumerated.
                For Each pair As DBDictionaryEntry In dicLayout.Cast(Of DBDictionaryEntry)().ToList()
                    If pair.Key.ToUpper = "MODEL" Then
                    ElseIf pair.Key.ToUpper = "DRANERO BRASANIX" Then
                    Else
                        ' A layout that cannot be deleted is left in place and the loop goes on.
                        Try
                            lm.DeleteLayout(pair.Key)
                        Catch
                        End Try

                    End If
                Next
            End Using
            tx.Commit()
        End Using
    End Sub


    Private Sub zoom_extents(ByRef db As Database, ByRef pView As View, ByRef pVpObj As DBObject)
        ' With On Error Resume Next, any failure below moves on to the next statement, so the
        ' method never throws and may zoom on extents that are incomplete.
        On Error Resume Next
        Using tx As Transaction = db.TransactionManager.StartTransaction()
            Using pAVPE As AbstractViewPE = New AbstractViewPE(pView)
                Using newExt As New BoundBlock3d
                    Dim hasViewExtents As Boolean = pAVPE.GetViewExtents(newExt)

                    ' For paper-space viewport number 1, extents are replaced when they are
                    ' missing or degenerate; for example, a minimum X of 5 and a maximum X of 5
                    ' triggers the fallback. Other paper viewports use the view extents as they
                    ' are.
                    If TypeOf pVpObj Is Viewport Then
                        If (CType(pVpObj, Viewport).Number = 1) Then
                            'PaperSpace Viewport
                            If Not hasViewExtents OrElse _
                                    CType(newExt.GetMinimumPoint.X, Double) >= CType(newExt.GetMaximumPoint.X, Double) OrElse _
                                    CType(newExt.GetMinimumPoint.Y, Double) >= CType(newExt.GetMaximumPoint.Y, Double) Then
                                '//Only use DatabaseSummary information if the Viewport 1
                                ' Uses Database summary info

                                hasViewExtents = get_layout_extents(db, pView, newExt)
                            End If
                        End If
                    Else
                        ' A non-Viewport object, such as the model-space viewport record, falls
                        ' back only when the view returns no extents at all.
                        If Not hasViewExtents Then
                            ' Uses Database summary info
                            hasViewExtents = get_layout_extents(db, pView, newExt)
                        End If
                    End If

                    pAVPE.ZoomExtents(newExt)
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Computes fallback extents from the layout that owns the database's paper-space record,
    ''' whatever view is passed, and writes them into bbox. It returns False when the minimum point
    ''' equals the maximum point, so the caller knows the extents are empty.
    ''' </summary>
    Private Function get_layout_extents(ByVal db As Database,
                                            ByVal pView As View,
                                            ByRef bbox As BoundBlock3d) As Boolean
        Using tx As Transaction = db.TransactionManager.StartTransaction()
            ' Get extents and aspect of the database summary info for the current layout

            ' Get the extents of the current layout
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead, False, True)
                Dim btr As ObjectId = bt(BlockTableRecord.PaperSpace)
                Using pBtr As BlockTableRecord = btr.GetObject(OpenMode.ForRead, False, True)
                    Dim layoutId As ObjectId = pBtr.LayoutId
                    Using pLayout As Layout = layoutId.GetObject(OpenMode.ForRead, False, True)

                        Dim ext As Extents3d = New Extents3d

                        ' For viewports [overall, A, B], the result is the union of the extents of
                        ' A and B, transformed into the view's display coordinates.
                        If pLayout.GetViewports.Count > 0 Then
                            Dim isFirst As Boolean = True
                            For Each id As ObjectId In pLayout.GetViewports
                                If isFirst = True Then
                                    'The first viewport contains the paper boundary not to be considered.
                                    isFirst = False
                                Else
                                    Using pVP As Viewport = id.GetObject(OpenMode.ForRead, False, True)
                                        ext.AddExtents(pVP.GeometricExtents)
                                    End Using
                                End If
                            Next
                            ' Transform the extents to DCS.
                            ext.TransformBy(pView.ViewingMatrix)
                            bbox.[Set](ext.MinPoint, ext.MaxPoint)
                        Else
                            ' Without viewports, the layout's own extents are used as they are,
                            ' without the view transform.
                            ext = pLayout.Extents
                        End If
                        bbox.[Set](ext.MinPoint, ext.MaxPoint)

                        Return ext.MinPoint <> ext.MaxPoint
                    End Using
                End Using
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the id of the viewport that is currently active. In model (tile) mode this is the
    ''' current viewport table record; otherwise it is the current viewport entity of the current
    ''' space's layout. The caller receives either kind, which is why zoom_extents tests for
    ''' Viewport.
    ''' </summary>
    Private Shared Function active_viewport_id( _
ByVal database As Database) As ObjectId
        If database.TileMode Then
            Return database.CurrentViewportTableRecordId
        Else
            Using pSpace As BlockTableRecord = database.CurrentSpaceId.GetObject(OpenMode.ForRead, False, True)
                Using pLayout As Layout = pSpace.LayoutId.GetObject(OpenMode.ForRead, False, True)
                    Return pLayout.CurrentViewportId
                End Using
            End Using
        End If
    End Function

    ''' <summary>
    ''' Zooms the device's active view to its extents and writes that view back into the active
    ''' viewport, so the new view is stored in the database and kept when it is saved. hDevice is
    ''' expected to show db, because the view comes from the device while the viewport comes from
    ''' db.
    ''' </summary>
    Public Sub Modification_View_Extents_et_save_localisation_view(ByRef db As Database, ByRef hDevice As LayoutHelperDevice)
        Using tx As Transaction = db.TransactionManager.StartTransaction()
            Using pVpObj As DBObject = active_viewport_id(db).GetObject(OpenMode.ForWrite, False, True)


                Using pVpData As AbstractViewportData = New AbstractViewportData(pVpObj)
                    Using acAbsView As View = hDevice.ActiveView 'View
                        zoom_extents(db, acAbsView, pVpObj)
                        ' SetView runs after the zoom; called earlier, it would store the view as
                        ' it was before zooming.
                        pVpData.SetView(acAbsView)
                        pVpData.Dispose()
                        pVpObj.Dispose()
                    End Using
                End Using

            End Using
            tx.Commit()
        End Using
    End Sub

End Class
