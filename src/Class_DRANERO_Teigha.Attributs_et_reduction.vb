' Edits a Teigha drawing database in place. It can set one attribute value on a block reference
' found by its handle, or rebuild the attribute references of a reference from its block
' definition. It can also store the device's current view in the active viewport, reset line
' weights to ByLayer, insert a block into model space, erase model space, and erase objects by
' layer state or solid fill. Each public method except Actualisation_attribut starts its own
' transaction, walks model space or every non-xref block table record, and commits at the end.
' Exceptions on a single object are swallowed so the walk goes on. Réduire_DWG and
' Reduire_DWG_Dans_BLOCS both delegate per-object decisions to reduire_elements_DWG.
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.Geometry
Imports System.Drawing
Imports Teigha.Colors
Imports Teigha.PlottingServices
Imports Teigha.Plotting
Imports Teigha.GraphicsInterface
Imports Newtonsoft.Json
Imports Teigha.GraphicsSystem
Imports Newtonsoft.Json.Linq

Partial Public Class Class_DRANERO_Teigha
    Implements IDisposable


    ''' <summary>
    ''' Sets the text of one attribute on one model-space block reference. The reference is chosen
    ''' by comparing its handle string with Str_Handle, and within it the first attribute whose tag
    ''' equals Str_TAG is updated. If no reference or tag matches, nothing changes but the
    ''' transaction is still committed.
    ''' </summary>
    Public Sub Bloc_Modification_ATTRIBUTS(ByVal db As Database,
                                                ByVal Str_Handle As String,
                                                ByVal Str_TAG As String,
                                                ByVal Str_Textstring As String)

        Using transaction As Transaction = db.TransactionManager.StartTransaction
            ' The block table is opened through the ObjectId rather than the transaction, so it is
            ' disposed by hand in the Finally block. In these GetObject calls the trailing False,
            ' True arguments skip erased objects and still open objects on locked layers.
            Dim blockTable As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForWrite, False, True), BlockTable)
            Try
                Using modelSpace As BlockTableRecord = DirectCast(transaction.GetObject(blockTable(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True), BlockTableRecord)
                    For Each objId As ObjectId In modelSpace
                        ' A failure on one object (for example, an object that cannot be opened
                        ' for write) is ignored so the scan of model space continues.
                        Try
                            Using dbObj As DBObject = transaction.GetObject(objId, OpenMode.ForWrite, False, True)

                                Dim type As String = ""
                                Try
                                    type = dbObj.GetType.Name
                                Catch

                                End Try


                                ' The match is on the exact runtime type name, so classes derived
                                ' from BlockReference that have another name are not treated as
                                ' block references here.
                                If type = "BlockReference" Then

                                    Using acBlkRef As BlockReference = dbObj

                                        ' Handle.ToString yields the hexadecimal form of the
                                        ' handle, so Str_Handle must be given in that same form.
                                        If acBlkRef.Handle.ToString = Str_Handle Then
                                            Dim attributModifie As Boolean = False
                                            ' Check each attribute in the block
                                            For j = 0 To acBlkRef.AttributeCollection.Count - 1
                                                ' If the tag matches, update the attribute
                                                Using acAttRef As AttributeReference = acBlkRef.AttributeCollection.Item(j).GetObject(OpenMode.ForWrite, False, True)
                                                    If acAttRef.Tag = Str_TAG Then
                                                        acAttRef.TextString = Str_Textstring
                                                        attributModifie = True
                                                        ' Only the first attribute carrying the tag is
                                                        ' changed; any later attribute with the same tag
                                                        ' keeps its text.
                                                        Exit For
                                                    End If
                                                End Using
                                            Next
                                            ' Once the attribute is written, the outer model-space
                                            ' loop stops, because no other reference can carry the
                                            ' same handle.
                                            If attributModifie Then Exit For
                                        End If
                                    End Using
                                End If

                            End Using

                        Catch
                        End Try
                    Next

                End Using


            Finally
                blockTable?.Dispose()
            End Try
            ' The commit is reached even when some objects failed, since those errors were caught
            ' inside the loop.
            transaction.Commit()
        End Using


    End Sub
    ''' <summary>
    ''' Adds one new AttributeReference to the block reference for each AttributeDefinition in its
    ''' block definition. Existing attribute references are neither removed nor checked, so each
    ''' call appends another full set. No transaction is started or committed here; the objects are
    ''' opened directly through their ObjectIds.
    ''' </summary>
    Public Sub Actualisation_attribut(ByVal brefId As ObjectId)


        'Utilisation de l'ID du bloc (Reference)
        Using bref As BlockReference = DirectCast(brefId.GetObject(OpenMode.ForWrite, False, True), BlockReference)

            ' Actualisation des attributs ----------------------------------

            ' Obtenir la définition de Bloc
            Dim blockDef As BlockTableRecord = DirectCast(bref.BlockTableRecord.GetObject(OpenMode.ForWrite, False, True), BlockTableRecord)
            ' The definition is opened outside a Using block, so this Try/Finally is what
            ' guarantees it is disposed.
            Try
                ' On s'assure que le block à bien des définitions attributaires
                If blockDef.HasAttributeDefinitions Then
                    ' On parcourt chaque éléments
                    For Each objID As ObjectId In blockDef

                        ' On récupère chaque attributs
                        Using attDef As DBObject = objID.GetObject(OpenMode.ForRead, False, True)

                            ' On converti en definition d'attributs block
                            If TypeOf attDef Is AttributeDefinition Then

                                Using acAttDef As AttributeDefinition = CType(attDef, AttributeDefinition)
                                    ' On créer une referance d'attributs
                                    ' On converti en AttributeReference
                                    ' On l'ajoute à la référence de bloc
                                    Using acAttRef As New AttributeReference
                                        ' Copies tag, default text and placement from the
                                        ' definition, transformed by the reference's
                                        ' BlockTransform, so the attribute follows the insertion
                                        ' point, scale and rotation of this reference.
                                        acAttRef.SetAttributeFromBlock(acAttDef, bref.BlockTransform)
                                        ' Attaches the new attribute to the reference's attribute
                                        ' collection, making it part of the reference.
                                        bref.AttributeCollection.AppendAttribute(acAttRef)

                                    End Using
                                End Using

                            End If


                        End Using

                    Next

                End If

            Finally
                blockDef?.Dispose()
            End Try

        End Using
    End Sub
    ''' <summary>
    ''' Writes the device's active view into the viewport whose id active_viewport_id returns, so
    ''' the current view is kept in the database.
    ''' </summary>
    Public Sub Save_localisation_view(ByRef db As Database, ByRef hDevice As LayoutHelperDevice)

        Using Transaction As Transaction = db.TransactionManager.StartTransaction
            Using vportObj As DBObject = active_viewport_id(db).GetObject(OpenMode.ForWrite, False, True)
                ' AbstractViewportData wraps the viewport record and lets SetView copy the
                ' graphics view parameters into it.
                Dim acAbsViewportDataAc = New AbstractViewportData(vportObj)
                Dim acCurView = hDevice.ActiveView
                acAbsViewportDataAc.SetView(DirectCast(acCurView, RXObject))
                acAbsViewportDataAc.Dispose()
                vportObj.Dispose()
            End Using
            Transaction.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Forces LineWeight.ByLayer on every entity of every block table record except xref ones,
    ''' which covers layouts and block definitions. It also applies to the attribute references held
    ''' by block references.
    ''' </summary>
    Public Sub Dessin_Passer_Tout_En_Epaisseur_Du_Calque(ByRef db As Database)

        Using Transaction As Transaction = db.TransactionManager.StartTransaction
            Using bt As BlockTable = DirectCast(Transaction.GetObject(db.BlockTableId, OpenMode.ForRead, False, True), BlockTable)

                For Each btrId As ObjectId In bt

                    Using btr As BlockTableRecord = DirectCast(Transaction.GetObject(btrId, OpenMode.ForRead, False, True), BlockTableRecord)

                        ' Xref records are left untouched and stay open read-only.
                        If btr.IsFromExternalReference Then Continue For
                        ' The record was opened for read above and is upgraded only after the xref
                        ' check.
                        btr.UpgradeOpen()

                        For Each entId As ObjectId In btr

                            Try

                                ' Non-entity objects give Nothing through TryCast and are skipped
                                ' on the next line.
                                Using ent As Entity = TryCast(Transaction.GetObject(entId, OpenMode.ForWrite, False, True), Entity)


                                    If ent Is Nothing Then Continue For

                                    ' Some entities may refuse the change; the error is ignored so
                                    ' the remaining properties and objects are still processed.
                                    Try
                                        ent.LineWeight = LineWeight.ByLayer
                                    Catch
                                    End Try

                                    Dim bref = TryCast(ent, BlockReference)

                                    If bref IsNot Nothing Then

                                        Try
                                            bref.LineWeight = LineWeight.ByLayer
                                        Catch
                                        End Try

                                        ' Attribute references belong to the block reference and
                                        ' not to the block table record, so the outer loop never
                                        ' reaches them; they are walked here explicitly.
                                        For Each objectId As ObjectId In bref.AttributeCollection
                                            Try
                                                Using attributReference As AttributeReference = TryCast(Transaction.GetObject(objectId, OpenMode.ForWrite, False, True), AttributeReference)

                                                    If attributReference Is Nothing Then Continue For

                                                    Try
                                                        attributReference.LineWeight = LineWeight.ByLayer
                                                    Catch
                                                    End Try

                                                End Using
                                            Catch
                                            End Try
                                        Next

                                    End If


                                End Using

                            Catch
                            End Try


                        Next

                    End Using

                Next

            End Using

            Transaction.Commit()
        End Using

    End Sub
    ''' <summary>
    ''' Inserts a reference to the block named Str_nom_bloc into model space at (ptIns_X, ptIns_Y,
    ''' 0). When both zone corners are given, it scales the reference uniformly to fit the zone and
    ''' then moves it. Any error, such as an unknown block name, is swallowed by the outer Catch,
    ''' and the transaction is then disposed without commit.
    ''' </summary>
    Public Sub Insertion_Bloc_Model_Space(ByRef db As Database,
                                           ByVal Str_nom_bloc As String,
                                           ByVal ptIns_X As Integer, ByVal ptIns_Y As Integer,
                                           Optional ByVal Zone_Point1 As Point3d = Nothing, Optional ByVal Zone_Point2 As Point3d = Nothing)

        Try

            ' Get the current database and start a transaction
            Using transaction As Transaction = db.TransactionManager.StartTransaction
                ' Opened for model-space lookup and disposed in the Finally block; the second
                ' handle, bt, is used for the name lookup.
                Dim blockTable As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead, False, True), BlockTable)
                Try

                    ' Get the block table record for model space
                    Using bt As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead, False, True), BlockTable)


                        ' Get the existing ID of the block
                        Dim newPoint As New Point3d(ptIns_X, ptIns_Y, 0.0)
                        Dim strBlockName As String = Str_nom_bloc
                        ' The BlockTable indexer throws when no record has this name, which ends
                        ' the method through the outer Catch.
                        Dim btid As ObjectId = bt(strBlockName)


                        Using aDb As Database = bt.Database
                            Using btr As BlockTableRecord = DirectCast(transaction.GetObject(blockTable(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True), BlockTableRecord)
                                Using br As New BlockReference(newPoint, btid)

                                    ' Add the block reference to the drawing
                                    Dim bref As Object

                                    ' AppendEntity returns the ObjectId of the new reference;
                                    ' since it is held as Object, the GetObject call below is
                                    ' late-bound.
                                    bref = btr.AppendEntity(br)

                                    ' Point3d is a structure, so Nothing here means (0,0,0). A
                                    ' zone corner lying exactly at the origin therefore counts as
                                    ' not given, and both corners must be given for scaling to
                                    ' happen.
                                    If Zone_Point1 <> Nothing And Zone_Point2 <> Nothing Then

                                        Using brr As BlockReference = bref.GetObject(OpenMode.ForWrite, False, True)


                                            ' Extents are measured while the new reference still
                                            ' has its default scale of 1, so w1 and h1 are the
                                            ' block's own size.
                                            Dim w1 As Double = brr.GeometricExtents.MaxPoint.X - brr.GeometricExtents.MinPoint.X
                                            Dim h1 As Double = brr.GeometricExtents.MaxPoint.Y - brr.GeometricExtents.MinPoint.Y

                                            ' The zone corners may be given in any order; these
                                            ' take absolute differences to get the zone height and
                                            ' width.
                                            Dim H2 As Double = IIf(Zone_Point1.Y < Zone_Point2.Y, Zone_Point2.Y - Zone_Point1.Y, Zone_Point1.Y - Zone_Point2.Y)
                                            Dim W2 As Double = IIf(Zone_Point1.X < Zone_Point2.X, Zone_Point2.X - Zone_Point1.X, Zone_Point1.X - Zone_Point2.X)

                                            ' Fits the zone while keeping proportions: the height
                                            ' ratio is tried first and replaced by the width ratio
                                            ' if the result would be too wide. Example: a 10 x 4
                                            ' block in a 20 x 20 zone gives 20/4 = 5, and 5*10 =
                                            ' 50 > 20, so the ratio becomes 20/10 = 2 and the
                                            ' block ends up 20 x 8.
                                            Dim Ratio1 As Double = H2 / h1

                                            If Ratio1 * w1 > W2 Then Ratio1 = W2 / w1

                                            Try
                                                brr.ScaleFactors = New Scale3d(Ratio1, Ratio1, Ratio1)
                                            Catch ex As Teigha.Runtime.Exception

                                                ' A rejected scale is reported in a message box and
                                                ' the reference keeps its previous scale; placement
                                                ' still runs.
                                                MsgBox(ex.Message)
                                            End Try

                                            ' Get the block extents of the the inserted block
                                            Dim extPts As Double() = New Double(2) {}

                                            ' Midpoint of the scaled reference's extents in X and
                                            ' Y.
                                            extPts(0) = ((brr.GeometricExtents.MaxPoint.X - brr.GeometricExtents.MinPoint.X) / 2) + brr.GeometricExtents.MinPoint.X
                                            extPts(1) = ((brr.GeometricExtents.MaxPoint.Y - brr.GeometricExtents.MinPoint.Y) / 2) + brr.GeometricExtents.MinPoint.Y
                                            extPts(2) = 0

                                            ' Determine the shift amounts
                                            Dim posPts As Double() = New Double(2) {}
                                            ' The new position is twice the current position minus
                                            ' the extents midpoint, which mirrors the midpoint
                                            ' through the insertion point. Example: position
                                            ' (10,10) with midpoint (14,13) gives (6,7). The zone
                                            ' corners affect only the scale, not this location.
                                            posPts(0) = brr.Position.X - (extPts(0) - brr.Position.X)
                                            posPts(1) = brr.Position.Y - (extPts(1) - brr.Position.Y)
                                            posPts(2) = 0

                                            ' Move the inserted block to be centered in the window region
                                            Dim newPos As New Point3d(posPts(0), posPts(1), 0)
                                            brr.Position = newPos

                                        End Using

                                    End If

                                End Using

                            End Using
                        End Using

                    End Using


                Finally
                    blockTable?.Dispose()
                End Try
                ' Reached only when no exception escaped the block above; otherwise the
                ' transaction is disposed without commit.
                transaction.Commit()
            End Using

        Catch

        End Try


    End Sub
    ''' <summary>
    ''' Erases every object in model space that can be opened for write. Objects that fail to open
    ''' or erase are skipped without notice.
    ''' </summary>
    Public Sub Effacer_all_espace_object_DB(ByRef db As Database)

        ' Get the current database and start a transaction
        Using transaction As Transaction = db.TransactionManager.StartTransaction
            Dim blockTable As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForWrite, False, True), BlockTable)
            Try

                ' Get the block table record for model space
                Using modelSpace As BlockTableRecord = DirectCast(transaction.GetObject(blockTable(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True), BlockTableRecord)
                    For Each objId As ObjectId In modelSpace
                        Try
                            Using dbObj As DBObject = transaction.GetObject(objId, OpenMode.ForWrite, False, True)

                                dbObj.Erase()

                            End Using

                        Catch
                        End Try
                    Next

                End Using


            Finally
                blockTable?.Dispose()
            End Try
            transaction.Commit()
        End Using

    End Sub


    ''' <summary>
    ''' Decides whether one object is erased, using two checked lists of layer names. Because of On
    ''' Error Resume Next, any failing statement (for example, reading Layer late-bound on an object
    ''' without one) is skipped and execution continues.
    ''' </summary>
    Private Sub reduire_elements_DWG(ByRef obj As Object, ByVal CheckedListBox_save_layer_ON_OFF As CheckedListBox, ByVal CheckedListBox_Save_Layer_Freez As CheckedListBox)
        On Error Resume Next

        Dim type As String = ""
        type = obj.GetType.Name

        ' supprimer wipout -----------
        If type = "Wipeout" Then
            ' Wipeouts are always erased; execution then still falls through to the layer checks
            ' below.
            obj.Erase

        End If

        Dim nomCalque As String = ""
        ' Layer is read late-bound from the Object parameter.
        nomCalque = obj.layer.ToString

        ' tester si effacer
        If nomCalque <> "" Then

            ' Both lists are indexed with the same k, so the freeze list is read in step with the
            ' on/off list, item by item in the same order.
            For k = 0 To CheckedListBox_save_layer_ON_OFF.Items.Count - 1

                ' tester le nom du calque

                If nomCalque = CheckedListBox_save_layer_ON_OFF.Items(k).ToString Then

                    ' tester l'état (ON/OFF)
                    If Not CheckedListBox_save_layer_ON_OFF.GetItemChecked(k) Then
                        ' An unchecked entry in the on/off list means that layer's objects are
                        ' erased; the handle is then reported and the search stops.
                        obj.Erase
                        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Réduction éléments  suppression calque masquée : ") & obj.Handle.ToString, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                        Exit For
                    End If

                End If


                ' tester le nom du calque
                If nomCalque = CheckedListBox_Save_Layer_Freez.Items(k).ToString Then

                    ' tester l'état (Freez/UNFREEZ)
                    If Not CheckedListBox_Save_Layer_Freez.GetItemChecked(k) Then
                        ' Same rule for the freeze list: an unchecked entry erases the object,
                        ' reports it and ends the loop.
                        obj.Erase
                        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Réduction éléments  suppression calque masquée : ") & obj.Handle.ToString, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                        Exit For
                    End If

                End If

            Next



        End If


    End Sub
    ''' <summary>
    ''' Applies reduire_elements_DWG to every object in model space, using the two layer lists as
    ''' they stand.
    ''' </summary>
    Public Sub Réduire_DWG(ByRef db As Database, ByVal CheckedListBox_save_layer_ON_OFF As CheckedListBox, ByVal CheckedListBox_Save_Layer_Freez As CheckedListBox)

        ' Get the current database and start a transaction
        Using transaction As Transaction = db.TransactionManager.StartTransaction
            Dim blockTable As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForWrite, False, True), BlockTable)

            Try

                ' Get the block table record for model space
                Using modelSpace As BlockTableRecord = DirectCast(transaction.GetObject(blockTable(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True), BlockTableRecord)
                    For Each objId As ObjectId In modelSpace
                        Try
                            ' Declared as Object so the helper's late-bound calls (Layer, Erase,
                            ' Handle) resolve at run time.
                            Using dbObj As Object = transaction.GetObject(objId, OpenMode.ForWrite, False, True)
                                reduire_elements_DWG(dbObj, CheckedListBox_save_layer_ON_OFF, CheckedListBox_Save_Layer_Freez)

                            End Using

                        Catch
                        End Try
                    Next

                End Using


            Finally
                blockTable?.Dispose()
            End Try
            transaction.Commit()
        End Using


    End Sub
    ''' <summary>
    ''' Applies reduire_elements_DWG to every object of every block table record that has bounds and
    ''' is not an xref. This reaches block definitions and layouts as well as model space.
    ''' </summary>
    Public Sub Reduire_DWG_Dans_BLOCS(ByRef db As Database, ByVal CheckedListBox_save_layer_ON_OFF As CheckedListBox, ByVal CheckedListBox_Save_Layer_Freez As CheckedListBox)


        Using Transaction As Transaction = db.TransactionManager.StartTransaction
            Using bt As BlockTable = DirectCast(Transaction.GetObject(db.BlockTableId, OpenMode.ForWrite, False, True), BlockTable)

                For Each btrId As ObjectId In bt

                    Using btr As BlockTableRecord = DirectCast(Transaction.GetObject(btrId, OpenMode.ForWrite, False, True), BlockTableRecord)

                        ' Records whose Bounds has no value are skipped entirely.
                        If btr.Bounds.HasValue Then

                            If btr.IsFromExternalReference Then Continue For

                            ' Reopens the same record under a second variable to iterate its
                            ' contents.
                            Using modelSpace As BlockTableRecord = DirectCast(Transaction.GetObject(btrId, OpenMode.ForWrite, False, True), BlockTableRecord)
                                For Each objId As ObjectId In modelSpace
                                    Try
                                        Using dbObj As DBObject = Transaction.GetObject(objId, OpenMode.ForWrite, False, True)


                                            reduire_elements_DWG(dbObj, CheckedListBox_save_layer_ON_OFF, CheckedListBox_Save_Layer_Freez)

                                        End Using

                                    Catch
                                    End Try
                                Next

                            End Using

                        End If

                    End Using

                Next

            End Using

            Transaction.Commit()
        End Using


    End Sub
    ''' <summary>
    ''' Erases every Solid entity, and every Hatch whose pattern name is exactly "SOLID", in all
    ''' block table records that have bounds and are not xrefs.
    ''' </summary>
    Public Sub Bloc_supprimer_hachure_Dans_BLOCS(ByRef db As Database)
        '-----> Spaces('Layouts) block
        Using Transaction As Transaction = db.TransactionManager.StartTransaction
            Using bt As BlockTable = DirectCast(Transaction.GetObject(db.BlockTableId, OpenMode.ForWrite, False, True), BlockTable)

                For Each btrId As ObjectId In bt

                    Using btr As BlockTableRecord = DirectCast(Transaction.GetObject(btrId, OpenMode.ForWrite, False, True), BlockTableRecord)

                        If btr.Bounds.HasValue Then

                            If btr.IsFromExternalReference Then Continue For

                            Using modelSpace As BlockTableRecord = DirectCast(Transaction.GetObject(btrId, OpenMode.ForWrite, False, True), BlockTableRecord)
                                For Each objId As ObjectId In modelSpace
                                    Try
                                        Using dbObj As DBObject = Transaction.GetObject(objId, OpenMode.ForWrite, False, True)

                                            Dim type As String = ""
                                            Try
                                                type = dbObj.GetType.Name
                                            Catch

                                            End Try

                                            ' supprimer hachure

                                            If type = "Solid" Then
                                                dbObj.Erase


                                            ElseIf type = "Hatch" Then

                                                Dim hatch As Hatch = CType(dbObj, Hatch)

                                                ' Other hatch patterns are kept; only solid fills
                                                ' are erased.
                                                If hatch.PatternName = "SOLID" Then
                                                    dbObj.Erase
                                                End If


                                            End If

                                        End Using

                                    Catch
                                    End Try
                                Next

                            End Using

                        End If

                    End Using

                Next

            End Using
            Transaction.Commit()
        End Using

    End Sub
    ''' <summary>
    ''' Same solid-fill removal as the block-wide version, but limited to model space.
    ''' </summary>
    Public Sub Bloc_supprimer_hachure_Dans_ESPACE_MODEL(ByRef db As Database)
        ' Get the current database and start a transaction
        Using transaction As Transaction = db.TransactionManager.StartTransaction
            Dim blockTable As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForWrite, False, True), BlockTable)
            Try

                ' Get the block table record for model space
                Using modelSpace As BlockTableRecord = DirectCast(transaction.GetObject(blockTable(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True), BlockTableRecord)
                    For Each objId As ObjectId In modelSpace
                        Try
                            Using dbObj As Object = transaction.GetObject(objId, OpenMode.ForWrite, False, True)

                                Dim type As String = ""
                                Try
                                    type = dbObj.GetType.Name
                                Catch

                                End Try

                                ' supprimer hachure

                                If type = "Solid" Then
                                    dbObj.Erase

                                ElseIf type = "Hatch" Then

                                    Dim hatch As Hatch = CType(dbObj, Hatch)

                                    If hatch.PatternName = "SOLID" Then

                                        ' Only hatch erasures are logged, with the type name
                                        ' "Hatch" rather than the handle; Solid erasures are not
                                        ' logged.
                                        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Suppression hachure  : ") & type, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                                        dbObj.Erase

                                    End If

                                End If

                            End Using

                        Catch
                        End Try
                    Next

                End Using


            Finally
                blockTable?.Dispose()
            End Try
            ' Committed even when some objects failed, since per-object errors are caught inside
            ' the loop.
            transaction.Commit()
        End Using
    End Sub

End Class
