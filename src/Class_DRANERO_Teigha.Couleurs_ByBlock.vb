' Edits the block table of a Teigha drawing database. It can erase POINT entities, add an
' attribute definition to chosen blocks and copy it onto their insertions, erase solids and
' solid-fill hatches from model space, resolve the real name of an anonymous block, and force
' entity colours to ByBlock inside block definitions. Each public routine opens its own
' transaction, works through block table records and their entities, and commits once at the end.
' Failures on single entities are swallowed so the rest of the pass continues. Progress goes to
' Form_Plugins_CAD_V2.Maj_texte_information_logiciel. The selective colour routine relies on the
' name resolvers, so it can match anonymous and dynamic blocks against the names the user checked.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports Newtonsoft.Json
Imports Teigha.DatabaseServices.TextHorizontalMode
Imports Teigha.DatabaseServices.TextVerticalMode
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports TEIGHA_TX
Imports Exception = System.Exception


Partial Public Class Class_DRANERO_Teigha
    Implements IDisposable

    ''' <summary>
    ''' Runs in two passes inside one transaction: model space first, then every block definition
    ''' that is neither a layout nor an external reference. Model space is a layout, so the second
    ''' pass skips it and no point is counted twice. Paper space layouts are never touched.
    ''' </summary>
    Public Sub Supprimer_POINTS_Dans_ModelEtBlocs(ByRef db As Database)

        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForWrite)

            Dim nbPtsModel As Integer = 0
            Dim nbPtsBlocs As Integer = 0

            ' 1) ModelSpace
            If bt.Has(BlockTableRecord.ModelSpace) Then
                Using ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    ' ♦♦♦ Énumérateur explicite pour éviter les soucis d’inférence ♦♦♦
                    Using msEnum As BlockTableRecordEnumerator = ms.GetEnumerator()
                        ' Each entity has its own Try, so an entity that cannot be opened or
                        ' erased is skipped without stopping the enumeration or the commit.
                        While msEnum.MoveNext()
                            Try
                                Dim id As ObjectId = msEnum.Current
                                If id.IsNull OrElse id.IsErased Then Continue While
                                ' The last argument forces the open even on locked layers, so
                                ' points on locked layers are still erased. Erased ids are
                                ' filtered just above because openErased is False.
                                Dim ent As Entity = TryCast(tr.GetObject(id, OpenMode.ForWrite, False, True), Entity)
                                If ent Is Nothing Then Continue While
                                ' The DXF class name is compared instead of a .NET type test. If
                                ' the RX lookup throws, the name stays empty and the entity is
                                ' left alone.
                                Dim rxName As String = ""
                                Try
                                    rxName = ent.GetRXClass().DxfName.ToUpperInvariant()
                                Catch
                                End Try
                                If rxName = "POINT" Then
                                    ent.Erase()
                                    ' The counter is incremented only after Erase returns, so it
                                    ' counts actual deletions.
                                    nbPtsModel += 1
                                End If
                            Catch
                            End Try
                        End While
                    End Using
                End Using
            End If

            ' 2) Blocs (définitions)
            ' ♦♦♦ ICI le bon type est SymbolTableEnumerator (et pas BlockTableEnumerator) ♦♦♦
            Dim btEnum As SymbolTableEnumerator = bt.GetEnumerator()
            ' The Try/Finally guarantees the symbol table enumerator is disposed even if a block
            ' definition fails to open.
            Try
                While btEnum.MoveNext()
                    Dim defId As ObjectId = btEnum.Current
                    If defId.IsNull OrElse defId.IsErased Then Continue While

                    Using btr As BlockTableRecord = tr.GetObject(defId, OpenMode.ForWrite)
                        ' Layouts (model and paper spaces) and xref definitions are skipped. Only
                        ' ordinary and anonymous block definitions are cleaned here.
                        If btr.IsLayout Then Continue While
                        If btr.IsFromExternalReference Then Continue While

                        ' Parcours & suppression des POINT
                        ' ♦♦♦ Énumérateur explicite pour BlockTableRecordEnumerator ♦♦♦
                        Using brEnum As BlockTableRecordEnumerator = btr.GetEnumerator()
                            While brEnum.MoveNext()
                                Try
                                    Dim member As ObjectId = brEnum.Current
                                    If member.IsNull OrElse member.IsErased Then Continue While

                                    Dim ent As Entity = TryCast(tr.GetObject(member, OpenMode.ForWrite, False, True), Entity)
                                    If ent Is Nothing Then Continue While

                                    Dim rxName As String = ""
                                    Try
                                        rxName = ent.GetRXClass().DxfName.ToUpperInvariant()
                                    Catch
                                    End Try

                                    If rxName = "POINT" Then
                                        ent.Erase()
                                        nbPtsBlocs += 1
                                    End If
                                Catch
                                End Try
                            End While
                        End Using
                    End Using
                End While
            Finally
                btEnum.Dispose()
            End Try

            ' Committed before reporting, so a failure in the message code cannot roll back the
            ' deletions.
            tr.Commit()

            Try
                ' For example, 3 points in model space and 5 inside blocks give "Points supprimés
                ' : 8  (ModelSpace=3, Blocs=5)".
                Dim total As Integer = nbPtsModel + nbPtsBlocs
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(
                Lang.R($"Points supprimés : {total}  (ModelSpace={nbPtsModel}, Blocs={nbPtsBlocs})"),
                Form_Plugins_CAD_V2.Type_Couleur_texte.Noir
            )
            Catch
            End Try

        End Using


    End Sub

    ''' <summary>
    ''' Selected names are compared with each block name case-insensitively, and a checked item
    ''' whose text is "*" selects every non-layout block. Each selected block gets one invisible
    ''' attribute definition whose tag is nomAttribut, unless it already has one. With
    ''' bool_syncrhonistation, every reference of that block also receives a matching attribute
    ''' reference if it lacks one.
    ''' </summary>
    Public Sub Inserer_attributs_DRANERO_dans_blocs(ByRef db As Database, nomAttribut As String, blocsSelectionnes As CheckedListBox.CheckedItemCollection, bool_syncrhonistation As Boolean)
        ' 1. Validation de l'attribut
        If String.IsNullOrWhiteSpace(nomAttribut) Then
            ' A blank or whitespace name stops the routine before any transaction is opened, so
            ' the database is unchanged.
            MsgBox(Lang.R("Nom de l'attribut non défini."), vbExclamation, "DRANERO BrasaNix")
            Exit Sub
        End If

        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            For Each obj1 As ObjectId In bt

                ' Opened for write because a new attribute definition may be appended to this
                ' record.
                Dim btblock As BlockTableRecord = tr.GetObject(obj1, OpenMode.ForWrite)
                If btblock.IsLayout Then
                Else

                    Dim doBTRRefL As Boolean = False
                    For Each doRefL As Object In blocsSelectionnes
                        If btblock.Name.Equals(doRefL.ToString, StringComparison.OrdinalIgnoreCase) Then
                            doBTRRefL = True
                            Exit For
                        End If
                        If doRefL.ToString = "*" Then
                            doBTRRefL = True
                            Exit For
                        End If
                    Next

                    If Not doBTRRefL Then Continue For

                    Dim hasAtt As Boolean = False
                    ' The tag test ignores case, so an existing "REF" counts as "ref" and no
                    ' duplicate definition is created.
                    For Each attId1 As ObjectId In btblock

                        Dim attDef1 As AttributeDefinition = TryCast(tr.GetObject(attId1, OpenMode.ForRead), AttributeDefinition)
                        If attDef1 IsNot Nothing AndAlso attDef1.Tag.Equals(nomAttribut, StringComparison.OrdinalIgnoreCase) Then
                            hasAtt = True
                            Exit For
                        End If
                    Next

                    If Not hasAtt Then
                        ' The new definition sits at the block origin with height 2.5, an empty
                        ' default value, layer "0", and is invisible.
                        Dim newAttDef1 As New AttributeDefinition()
                        newAttDef1.Tag = nomAttribut
                        newAttDef1.Prompt = nomAttribut
                        newAttDef1.TextString = ""
                        newAttDef1.Position = New Point3d(0, 0, 0)
                        newAttDef1.Height = 2.5
                        newAttDef1.Invisible = True
                        newAttDef1.Layer = "0"

                        ' Ajout au bloc
                        btblock.AppendEntity(newAttDef1)
                        tr.AddNewlyCreatedDBObject(newAttDef1, True)
                        ' This message is only written when a definition was actually added.
                        ' Blocks that already had the tag are synchronised silently.
                        If bool_syncrhonistation Then
                            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Ajout des attributs et synchronistation pour le bloc : ") & btblock.Name, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                        Else
                            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Ajout des attributs pour le bloc : ") & btblock.Name, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                        End If
                    End If

                    ' Synchronisation runs even when the definition already existed, so older
                    ' insertions missing the attribute are completed too.
                    If bool_syncrhonistation Then
                        'Synchroniser 
                        For Each brefId As ObjectId In btblock.GetBlockReferenceIds(True, True)
                            ' Objects that are not block references are skipped by the TryCast.
                            Dim br As BlockReference = TryCast(tr.GetObject(brefId, OpenMode.ForWrite, True), BlockReference)
                            If br Is Nothing Then Continue For

                            Dim hasBrAtt As Boolean = False
                            For Each battId As ObjectId In br.AttributeCollection
                                Dim battRef As AttributeReference = TryCast(tr.GetObject(battId, OpenMode.ForRead), AttributeReference)
                                If battRef IsNot Nothing AndAlso battRef.Tag.Equals(nomAttribut, StringComparison.OrdinalIgnoreCase) Then
                                    hasBrAtt = True
                                    Exit For
                                End If
                            Next

                            ' The definition is looked up again by tag because it may be the one
                            ' just appended or one that was already present.
                            If Not hasBrAtt Then
                                For Each attId1 As ObjectId In btblock

                                    Dim attDef1 As AttributeDefinition = TryCast(tr.GetObject(attId1, OpenMode.ForRead), AttributeDefinition)
                                    If attDef1 IsNot Nothing AndAlso attDef1.Tag.Equals(nomAttribut, StringComparison.OrdinalIgnoreCase) Then
                                        Dim attRef1 As New AttributeReference()
                                        ' SetAttributeFromBlock copies the definition's properties
                                        ' and applies the reference's BlockTransform, so the
                                        ' attribute lands relative to that insertion's position,
                                        ' scale and rotation.
                                        attRef1.SetAttributeFromBlock(attDef1, br.BlockTransform)
                                        br.AttributeCollection.AppendAttribute(attRef1)
                                        tr.AddNewlyCreatedDBObject(attRef1, True)
                                        Exit For
                                    End If


                                Next
                            End If
                        Next
                    End If
                End If
            Next
            ' All additions are committed together. An exception escaping the loops leaves the
            ' transaction uncommitted, so none of the additions are kept.
            tr.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Despite its name, it only scans model space, not the block definitions. It erases entities
    ''' whose runtime type name is exactly "Solid", plus hatches whose pattern name is exactly
    ''' "SOLID".
    ''' </summary>
    Public Sub Bloc_supprimer_SOLID_Dans_BLOCS_ESPACE_MODEL(ByRef db As Database)

        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)
                Using btr As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                    For Each objId1 As ObjectId In btr
                        Try

                            ' The entity is held late-bound as Object, so Erase and the Hatch
                            ' conversion below are resolved at run time.
                            Dim ent1 As Object = tr.GetObject(objId1, OpenMode.ForWrite)
                            Using ent1

                                Dim entType As String = ""

                                Try
                                    ' Uses the managed class name, so only the exact "Solid" type
                                    ' matches. Other solid classes have different names and are
                                    ' kept.
                                    entType = ent1.GetType().Name
                                Catch
                                End Try


                                ' Cas spécifique : ent est un Solid
                                If entType = "Solid" Then
                                    ent1.Erase()
                                ElseIf entType = "Hatch" Then
                                    Dim hasSolid As Hatch = ent1
                                    ' The pattern comparison is case-sensitive. Only solid-fill
                                    ' hatches are erased and reported, while patterned hatches
                                    ' remain.
                                    If hasSolid.PatternName = "SOLID" Then
                                        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Suppression hachure  : ") & entType, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                                        ent1.Erase()
                                    End If
                                End If

                            End Using
                        Catch
                        End Try
                    Next
                End Using
            End Using
            tr.Commit()
        End Using


    End Sub

    ''' <summary>
    ''' Returns btr.Name unless that record carries XData with a 1005 handle value that resolves to
    ''' another block table record. In that case it returns the name the dynamic-block resolver
    ''' gives for the referenced record. It does not check for a "*" prefix itself; the caller does.
    ''' </summary>
    Public Function Str_True_Name_Bloc_ANONYME_BLOC_TABLE_RECORD(db As Database, tr As Transaction, btr As BlockTableRecord) As String
        Dim blockName As String = btr.Name

        ' On ne gère que les blocs anonymes (ex: "*U12")
        If String.IsNullOrEmpty(blockName) Then
            Return blockName
        End If

        Using bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            ' A name that the block table cannot find is returned unchanged.
            If Not bt.Has(blockName) Then
                ' Pas une occurrence anonyme "officielle" dans la base
                Return blockName
            End If

            ' Récupérer l'AnonymousBlockTableEntry associée au "*U.."
            Dim anonEntId As ObjectId = bt(blockName)
            ' Reopened by name from the block table, so the XData read comes from the record
            ' registered under that name.
            Dim anonBtr As BlockTableRecord = tr.GetObject(anonEntId, OpenMode.ForRead)

            ' Récupérer les XData attachées au BlockTableRecord anonyme
            Dim xr As ResultBuffer = anonBtr.XData
            If xr Is Nothing Then
                Return blockName
            End If

            Dim keyString As String = Nothing
            Using xr
                ' Only the first value with group code 1005 (a database handle in XData) is used.
                ' Later ones are ignored.
                For Each tv As TypedValue In xr
                    If tv.TypeCode = 1005 Then
                        keyString = TryCast(tv.Value, String)
                        Exit For
                    End If
                Next
            End Using

            If String.IsNullOrEmpty(keyString) Then
                Return blockName
            End If

            ' La clé (1005) = handle hex (ex: "1AE3")
            ' On essaie de récupérer l'ObjectId à partir de ce Handle
            Dim targetId As ObjectId = ObjectId.Null
            ' The key is parsed as hexadecimal, for example "1AE3" becomes 6883. A key that is not
            ' valid hex throws here, outside the Try below.
            Dim handle As New Handle(Convert.ToInt64(keyString, 16))
            Dim HasGetId As Boolean = False

            ' Deux variantes possibles selon l'API (avec/sans TryGetObjectId)
            ' 1) Variante moderne : TryGetObjectId(Handle, ByRef ObjectId)
            Try
                ' Reflection is used so the same code works whether Database exposes
                ' TryGetObjectId or only the older GetObjectId overload. The first one found is
                ' used.
                Dim mi As MethodInfo = GetType(Database).GetMethod("TryGetObjectId", New Type() _
                                                               {GetType(Handle), GetType(ObjectId).MakeByRefType()})
                If mi IsNot Nothing Then
                    Dim args() As Object = {handle, targetId}
                    ' MethodInfo.Invoke writes the ByRef output back into args, which is why the
                    ' id is read from args(1).
                    HasGetId = CBool(mi.Invoke(db, args))
                    If HasGetId Then
                        targetId = CType(args(1), ObjectId)
                    End If
                Else
                    ' 2) Variante older : GetObjectId(bool, Handle, bool) -> ObjectId
                    Dim mi2 As MethodInfo = GetType(Database).GetMethod("GetObjectId", New Type() _
                                                                    {GetType(Boolean), GetType(Handle), GetType(Boolean)})
                    If mi2 IsNot Nothing Then
                        targetId = CType(mi2.Invoke(db, New Object() {False, handle, False}), ObjectId)
                        ' With the older overload, a null ObjectId is treated as "not found".
                        HasGetId = Not targetId.IsNull
                    End If
                End If
            Catch
                ' Any failure during the reflective lookup just sends control to the table scan
                ' below.
                HasGetId = False
            End Try

            ' The scan compares each record's handle text with the key, ignoring case. It only
            ' finds block table records, so a handle pointing to another kind of object yields no
            ' match.
            If Not HasGetId Then
                ' Fallback brutal mais fonctionnel : on scanne les BTR pour trouver celui
                ' dont le Handle correspond à keyString (1005)
                For Each id As ObjectId In bt
                    Using candidate As BlockTableRecord = tr.GetObject(id, OpenMode.ForRead)
                        If String.Equals(candidate.Handle.ToString(), keyString, StringComparison.OrdinalIgnoreCase) Then
                            targetId = id
                            HasGetId = True
                            Exit For
                        End If
                    End Using
                Next
            End If

            If HasGetId AndAlso Not targetId.IsNull Then
                ' targetId correspond au BlockTableRecord référencé par les XData
                ' -> on récupère son Name via ton Str_True_Name_Bloc_Dynamique_BLOC_TABLE_RECORD
                Using targetBtr As BlockTableRecord = tr.GetObject(targetId, OpenMode.ForRead)
                    ' Delegates the final naming to the dynamic-block resolver, so an anonymous
                    ' copy reports the name of the definition it came from.
                    blockName = Me.Str_True_Name_Bloc_Dynamique_BLOC_TABLE_RECORD(tr, targetBtr)
                End Using
            End If
        End Using

        Return blockName
    End Function

    ''' <summary>
    ''' Sets colour ByBlock on every entity of every block definition that is not a layout, not an
    ''' xref, and whose name has no "|" (xref-dependent names). No selection is involved.
    ''' </summary>
    Public Sub Bloc_forcer_TOUS_LES_BLOCS_couleur_ByBlock(ByRef db As Database)


        Using tr As Transaction = db.TransactionManager.StartTransaction()

            Using bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForWrite)
                For Each btrId As ObjectId In bt

                    Using btr As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForWrite)
                        If btr.IsLayout Then Continue For
                        Dim IsDynamicBlock As Boolean
                        Dim blockName As String = ""

                        blockName = btr.Name
                        If btr.IsFromExternalReference Then Continue For
                        If blockName.Contains("|") Then Continue For

                        ' The flag is assigned True just before the test, so every record that
                        ' passes the filters above is processed.
                        IsDynamicBlock = True
                        If IsDynamicBlock = True Then
                            Using btr2 As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForWrite)

                                'Parcourrir tous les blocs.
                                For Each objID As ObjectId In btr2
                                    Try

                                        ' Late-bound access: an object without a Color property
                                        ' raises a non-Teigha exception, which the outer Catch
                                        ' absorbs so the loop continues.
                                        Dim obj1 As Object = tr.GetObject(objID, OpenMode.ForWrite)
                                        Try
                                            ' Colour index 0 combined with the ByBlock method
                                            ' makes entities inherit the colour of each block
                                            ' reference.
                                            obj1.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByBlock, 0)
                                            If TypeOf (obj1) Is Hatch Then
                                                Dim hatch1 As Hatch = obj1
                                                hatch1.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByBlock, 0)
                                            End If
                                        Catch ex As Teigha.Runtime.Exception

                                        Finally
                                            ' The Finally disposes each opened entity once its
                                            ' colour has been set or has failed.
                                            If Not obj1 Is Nothing Then DirectCast(obj1, IDisposable).Dispose()
                                        End Try
                                    Catch
                                    End Try
                                Next
                            End Using
                        End If
                    End Using
                Next
            End Using

            tr.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Shows a checklist of block names and recolours only the chosen definitions, and only if the
    ''' user confirms with OK. The list is filled from Form_Plugins_CAD_V2.DWG1, while the changes
    ''' are applied to db.
    ''' </summary>
    Public Sub Bloc_forcer_couleur_ByBlock(ByRef db As Database)

        Using form_choix As New Dialog_Choix(Lang.R("Merci de définir les blocs à réimporter pour modifier les attributs"))


        ' A separate instance fills the checklist and is disposed immediately. It is not kept for
        ' the edits.
        Using formDRANERO As New Class_DRANERO_Teigha
            formDRANERO.Liste_Blocks_BD_dans_Checklistbox(form_choix.CheckedListBox_liste, Form_Plugins_CAD_V2.DWG1, True)
        End Using


        If form_choix.ShowDialog = Windows.Forms.DialogResult.OK Then
            Using tr As Transaction = db.TransactionManager.StartTransaction()

                Using bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForWrite)
                    For Each btrId As ObjectId In bt

                        Using btr As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForWrite)
                            Dim blockName As String = ""
                            ' Names are normalised before matching. Dynamic blocks go through the
                            ' dynamic resolver, names containing "*" go through the anonymous
                            ' resolver, and all other records use their plain name.
                            If Not btr.IsDynamicBlock Then

                                'Si pas dynamique
                                If btr.Name.Contains("*") Then
                                    blockName = Me.Str_True_Name_Bloc_ANONYME_BLOC_TABLE_RECORD(db, tr, btr)
                                Else
                                    blockName = btr.Name
                                End If
                            Else
                                'Si dynamique
                                Using formDRANERO As New Class_DRANERO_Teigha
                                    blockName = formDRANERO.Str_True_Name_Bloc_Dynamique_BLOC_TABLE_RECORD(tr, btr)
                                End Using
                            End If
                            ' The xref and "|" filters run after name resolution. Layouts are not
                            ' excluded here, so only the name match decides.
                            If btr.IsFromExternalReference Then Continue For
                            If blockName.Contains("|") Then Continue For

                            Dim isInTheList As Boolean = False
                            For j = 0 To form_choix.CheckedListBox_liste.CheckedItems.Count - 1
                                ' The comparison is exact and case-sensitive, unlike the attribute
                                ' routine, so a difference in letter case leaves a block
                                ' unchanged.
                                If blockName = form_choix.CheckedListBox_liste.CheckedItems(j).ToString Then
                                    isInTheList = True
                                    Exit For
                                End If
                            Next

                            If isInTheList Then
                                Using btr2 As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForWrite)

                                    'Parcourrir tous les blocs.
                                    For Each objID As ObjectId In btr2
                                        Try

                                            Dim obj1 As Object = tr.GetObject(objID, OpenMode.ForWrite)
                                            Try
                                                obj1.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByBlock, 0)
                                                If TypeOf (obj1) Is Hatch Then
                                                    Dim hatch1 As Hatch = obj1
                                                    hatch1.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByBlock, 0)
                                                End If
                                            Catch ex As Teigha.Runtime.Exception
                                            Finally
                                                If Not obj1 Is Nothing Then DirectCast(obj1, IDisposable).Dispose()
                                            End Try
                                        Catch
                                        End Try
                                    Next

                                End Using
                            End If
                        End Using
                    Next
                End Using

                ' The commit only happens inside the OK branch. Cancelling the dialog leaves the
                ' database untouched.
                tr.Commit()

            End Using
        End If
        End Using

    End Sub

End Class
