' Cleans up and checks a Teigha drawing database. It finds stacked duplicate block references in
' the current space and marks them, moves the contents of chosen block definitions to layer 0,
' forces dimension colours to ByBlock, does wildcard search-and-replace in texts and attributes,
' and switches text styles to Arial. The duplicate check is a chain:
' Verifier_blocs_superposes_ESPACE_MODEL walks the space and calls Verification_position for each
' reference. That method rescans the space and calls Inserer_ligne_repere_doublon for each match,
' which calls EnsureLayerExists before drawing. The match count lives in the shared field
' int_Doublon, which only the first method of that chain resets. Every other routine opens and
' commits its own transaction.
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsSystem
Imports System.Text.RegularExpressions
Imports Teigha.Colors

Partial Public Class Class_DRANERO_Teigha
    Implements IDisposable


    ''' <summary>
    ''' Count of duplicate marks drawn during one check. Verifier_blocs_superposes_ESPACE_MODEL sets
    ''' it to zero, and Inserer_ligne_repere_doublon adds one per mark.
    ''' </summary>
    Dim int_Doublon As Integer
    ''' <summary>
    ''' Compares every block reference of the current space with every other one, so the work grows
    ''' with the square of the reference count. Each stacked pair gets marked once from each side,
    ''' which is why the count is halved before it is shown.
    ''' </summary>
    Public Sub Verifier_blocs_superposes_ESPACE_MODEL(ByRef db As Database)
        int_Doublon = 0
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            ' Open the block table for read
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
                ' Uses CurrentSpaceId, so whichever space is active in db is checked and marked,
                ' model or paper.
                Using btr As BlockTableRecord = (db.CurrentSpaceId.GetObject(OpenMode.ForRead))
                    For Each objId As ObjectId In btr
                        ' Only Teigha runtime exceptions are caught, so a reference that fails is
                        ' skipped and the loop goes on; other exception types leave the method.
                        Try

                            ' try to cast the object with ID objId to
                            ' BlockReference...
                            Dim br As BlockReference =
                                TryCast(tr.GetObject(objId,
                                          OpenMode.ForRead),
                                        BlockReference)
                            ' skip objId if object is is different than
                            ' a block (for us a block is a regular block,
                            ' or an anonymous block)
                            If br Is Nothing Then
                                Continue For
                            End If
                            Dim Str_nom_bloc As String = ""

                            ' Names are resolved here and again in Verification_position with the
                            ' same three branches: dynamic, anonymous ("*" in the name) or plain.
                            ' Both sides of the comparison therefore use the same rule.
                            If br.IsDynamicBlock = False Then
                                If br.Name.Contains("*") = True Then
                                    ' A new helper instance is created and disposed for each
                                    ' lookup; the caller's transaction is passed so the lookup
                                    ' reads inside it.
                                    Using plsteigha As New Class_DRANERO_Teigha
                                        Str_nom_bloc = plsteigha.Str_True_Name_Bloc_ANONYME(db, tr, br)
                                    End Using
                                Else
                                    Str_nom_bloc = br.Name
                                End If
                            Else
                                Using plsteigha As New Class_DRANERO_Teigha
                                    Str_nom_bloc = plsteigha.Str_True_Name_Bloc_Dynamique(tr, br)
                                End Using

                            End If

                            ' The handle is passed as a string so that Verification_position can
                            ' skip the reference being tested when it meets it again in its own
                            ' scan.
                            Verification_position(db, Str_nom_bloc, br.Position, br.Rotation, br.ScaleFactors, br.Handle.Value.ToString)
                        Catch ex As Teigha.Runtime.Exception

                        End Try

                    Next
                End Using
                ' Dispose of the Block table
            End Using
            ' Commits the outer transaction. The nested transactions opened by
            ' Verification_position and Inserer_ligne_repere_doublon belong to it, so their marks
            ' are finalised only here.
            tr.Commit()
        End Using
        ' Each pair is found twice, once from each reference. Two stacked copies give 2 marks,
        ' shown as 1; three copies each find the other two, giving 6 marks, shown as 3. A single
        ' mark stays at 1 because halving only happens above 1.
        If int_Doublon > 1 Then int_Doublon = int_Doublon / 2
        MsgBox(Lang.R("Vérification effectuée - ") & int_Doublon & Lang.R(" doublon(s) trouvé(s).") & Lang.R(" Les doublons sont indiqués par un rond rouge sur le calque DRANERO-VERIFICATION") + vbCrLf + Lang.R("ATTENTION : nous ne pouvons pas garantir qu'il ne reste pas des doublons."), MsgBoxStyle.Information, "DRANERO BrasaNix")
    End Sub
    ''' <summary>
    ''' A reference counts as a duplicate when all of these hold: same resolved name, different
    ''' handle, exactly equal X and Y (no tolerance, Z ignored), rotation equal after rounding to 2
    ''' decimals, and exactly equal X and Y scale (Z scale ignored).
    ''' </summary>
    Private Sub Verification_position(ByRef db As Database, Str_nom_bloc_a_verifier As String,
                                    Position As Point3d,
                                    Rotation As Double,
                                    Scale As Scale3d,
                                    Str_Handle As String)
        ' Starts while the caller's transaction is still open, so this is a nested transaction
        ' whose changes only stick when the outer one commits.
        Using ta As Transaction = db.TransactionManager.StartTransaction
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
                Using btr As BlockTableRecord = db.CurrentSpaceId.GetObject(OpenMode.ForWrite)
                    For Each objId As ObjectId In btr
                        ' Any failure on one entity, such as reading its extents, is swallowed and
                        ' the scan moves on to the next entity.
                        Try
                            Using ent As DBObject = ta.GetObject(objId, OpenMode.ForRead)
                                Dim Str_type As String = ""
                                Try
                                    Str_type = ent.GetType().Name
                                Catch

                                End Try
                                ' Tests the exact runtime type name. Derived types whose name
                                ' differs, such as MInsertBlock, are never compared here, although
                                ' the outer loop's TryCast accepts them.
                                If Str_type = "BlockReference" Then
                                    Using br As BlockReference = ent
                                        Dim Str_nom_bloc As String = ""

                                        If br.IsDynamicBlock = False Then
                                            If br.Name.Contains("*") = True Then
                                                Using plsteigha As New Class_DRANERO_Teigha
                                                    Str_nom_bloc = plsteigha.Str_True_Name_Bloc_ANONYME(db, ta, br)
                                                End Using
                                            Else
                                                Str_nom_bloc = br.Name
                                            End If
                                        Else
                                            Using plsteigha As New Class_DRANERO_Teigha
                                                Str_nom_bloc = plsteigha.Str_True_Name_Bloc_Dynamique(ta, br)
                                            End Using

                                        End If
                                        ' Each check narrows the match in turn; the handle test
                                        ' stops a reference from matching itself.
                                        If Str_nom_bloc_a_verifier = Str_nom_bloc Then
                                            If Str_Handle <> br.Handle.Value.ToString Then
                                                If Position.X = br.Position.X Then
                                                    If Position.Y = br.Position.Y Then
                                                        ' Rotations are in radians. For example, 1.5708 and
                                                        ' 1.5712 both round to 1.57 and match, but 1.576
                                                        ' rounds to 1.58 and does not.
                                                        Dim Rotation_1 As Double = Math.Round(br.Rotation, 2)
                                                        Dim Rotation_2 As Double = Math.Round(Rotation, 2)
                                                        If Rotation_1 = Rotation_2 Then
                                                            If (br.ScaleFactors.X = Scale.X And br.ScaleFactors.Y = Scale.Y) Then
                                                                ' Marks the other reference of the pair. The circle
                                                                ' and line it draws are not block references, so
                                                                ' adding them to this same space never creates new
                                                                ' matches.
                                                                Inserer_ligne_repere_doublon(db, br.Position, br.GeometricExtents)
                                                            End If


                                                        End If

                                                    End If
                                                End If
                                            End If
                                        End If

                                    End Using
                                End If
                            End Using
                        Catch

                        End Try


                    Next
                End Using
            End Using
            ta.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Draws one mark: a circle around the reference's bounding box and a line from the box centre
    ''' to the insertion point. Both go on the red check layer, and the shared counter goes up by
    ''' one.
    ''' </summary>
    Private Sub Inserer_ligne_repere_doublon(ByRef db As Database, Position As Point3d, GeometricExtents As Extents3d)
        Using ta As Transaction = db.TransactionManager.StartTransaction
            ' The counter goes up before any drawing, so a failure later in this method still
            ' counts as a duplicate.
            int_Doublon += 1
            ' ——— 1) Calcul du centre et du rayon ———
            Dim w = GeometricExtents.MaxPoint.X - GeometricExtents.MinPoint.X
            ' Only X and Y are used. For a 4 by 3 box the half diagonal gives a radius of 2.5, so
            ' the circle passes through the box corners.
            Dim h = GeometricExtents.MaxPoint.Y - GeometricExtents.MinPoint.Y
            ' centre bbox
            Dim cx = (GeometricExtents.MaxPoint.X + GeometricExtents.MinPoint.X) / 2.0
            Dim cy = (GeometricExtents.MaxPoint.Y + GeometricExtents.MinPoint.Y) / 2.0
            ' Z is set to 0, so the mark lies in the XY plane at elevation 0 whatever the
            ' reference's elevation.
            Dim center = New Point3d(cx, cy, 0.0)

            ' rayon = moitié diagonale
            Dim rad = 0.5 * Math.Sqrt(w * w + h * h)
            If rad <= Tolerance.Global.EqualPoint Then rad = Math.Max(w, h) / 2.0

            ' ——— 2) Crée le cercle dans le BTR courant ———
            ' S'assure que le calque DRANERO-VERIFICATIONS existe bien
            EnsureLayerExists(ta, db, "DRANERO-VERIFICATIONS")

            ' The mark goes into the same current space that was scanned, so it appears on top of
            ' the duplicate.
            Dim curBtr As BlockTableRecord = ta.GetObject(db.CurrentSpaceId, OpenMode.ForWrite)
            Dim circle As New Circle() With {
                .Center = center,
                .Radius = rad,
                .Normal = Vector3d.ZAxis
                }
            Dim circleId = curBtr.AppendEntity(circle)
            ' Hands the new entity to the transaction, which then owns it; it is not disposed
            ' here.
            ta.AddNewlyCreatedDBObject(circle, True)
            circle.Layer = "DRANERO-VERIFICATIONS"
            ' ——— 3) Trace une ligne renseignant le doublon  ———

            Dim line_doublon As New Line(center, New Point3d(Position.X, Position.Y, 0)) With {
                .Normal = Vector3d.ZAxis
                }
            Dim Line_Id = curBtr.AppendEntity(line_doublon)
            ta.AddNewlyCreatedDBObject(line_doublon, True)
            line_doublon.Layer = "DRANERO-VERIFICATIONS"

            ' ——— 4) Commit ———
            ta.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Creates the layer only when it is absent. It takes a read lock and upgrades to write only to
    ''' add the record. An existing layer of that name keeps its own colour.
    ''' </summary>
    Private Sub EnsureLayerExists(ta As Teigha.DatabaseServices.Transaction,
                              db As Teigha.DatabaseServices.Database,
                              layerName As String)
        Dim lt = CType(ta.GetObject(db.LayerTableId, Teigha.DatabaseServices.OpenMode.ForRead), Teigha.DatabaseServices.LayerTable)
        If Not lt.Has(layerName) Then
            lt.UpgradeOpen()
            ' The new record becomes part of the caller's transaction, so it is committed or
            ' discarded together with the marks.
            Dim ltr As New LayerTableRecord()
            ltr.Name = layerName
            ltr.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, 1) ' rouge ACI=1
            lt.Add(ltr)
            ta.AddNewlyCreatedDBObject(ltr, True)
        End If
    End Sub

    ''' <summary>
    ''' Lets the user tick block names, then sets the layer of every entity inside the matching
    ''' definitions to "0". Anonymous, external-reference and "|"-named definitions are never
    ''' changed, even if ticked.
    ''' </summary>
    Public Sub Bloc_deplacer_elements_sur_calque_0(ByRef db As Database)
        Dim f As New Dialog_Choix(Lang.R("Merci de cocher les blocs que vous souhaitez modifier ?"))
        Using plsteigha As New Class_DRANERO_Teigha
            ' The checklist is filled from Form_Plugins_CAD_V2.DWG1, while the changes are applied
            ' to db.
            plsteigha.Liste_Blocks_BD_dans_Checklistbox(f.CheckedListBox_liste, Form_Plugins_CAD_V2.DWG1, True)
        End Using

        If f.ShowDialog = DialogResult.OK Then
            ' DEBUT MODIF BLOCS
            Using ta As Transaction = db.TransactionManager.StartTransaction
                Using bt As BlockTable = CType(ta.GetObject(db.BlockTableId, OpenMode.ForWrite), BlockTable)
                    ' effectue toutes les modifications a la suite
                    For Each btrId As ObjectId In bt
                        Using btr As BlockTableRecord = CType(ta.GetObject(btrId, OpenMode.ForWrite), BlockTableRecord)
                            ' Block table records whose Bounds has no value are skipped entirely.
                            If btr.Bounds.HasValue Then
                                Dim str_bloc As String = ""
                                If btr.IsDynamicBlock = False Then
                                    If btr.Name.Contains("*") Then
                                        Using plsteigha As New Class_DRANERO_Teigha
                                            str_bloc = plsteigha.Str_True_Name_Bloc_ANONYME_BLOC_TABLE_RECORD(db, ta, btr)
                                        End Using

                                    Else
                                        str_bloc = btr.Name
                                    End If
                                Else
                                    Using plsteigha As New Class_DRANERO_Teigha
                                        str_bloc = plsteigha.Str_True_Name_Bloc_Dynamique_BLOC_TABLE_RECORD(ta, btr)
                                    End Using
                                End If


                                ' vérifie si le bloc n'est pas anonyme
                                Dim int_absent As Integer = InStr(str_bloc, "*")
                                If int_absent = 0 And btr.IsFromExternalReference = False Then
                                    ' vérifie si le bloc n'est pas un bloc de ref externe
                                    Dim int_ref As Integer = InStr(str_bloc, "|")
                                    If int_ref = 0 Then
                                        Dim bl_liste_blocs As Boolean = False
                                        ' Plain, case-sensitive string comparison against each
                                        ' ticked item's ToString; the first hit ends the search.
                                        For i1 = 0 To f.CheckedListBox_liste.CheckedItems.Count - 1
                                            If str_bloc = f.CheckedListBox_liste.CheckedItems.Item(i1).ToString Then
                                                bl_liste_blocs = True
                                                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Modification sur le calque 0 : ") & str_bloc, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                                                Exit For
                                            End If
                                        Next
                                        If bl_liste_blocs = True Then
                                            ' Opens the same record again by btrId before looping
                                            ' over its entities.
                                            Using btr2 As BlockTableRecord = CType(ta.GetObject(btrId, OpenMode.ForWrite), BlockTableRecord)
                                                For Each id_btr_2 As ObjectId In btr2
                                                    ' il faut mettre un try catch car certaines cotes n'ont pas certaines propriétés
                                                    Try

                                                        ' btrId is reused to hold the child entity id. The
                                                        ' outer For Each keeps walking its own enumerator,
                                                        ' so this does not change which record comes next.
                                                        btrId = id_btr_2
                                                        ' ent is typed Object, so the Layer assignment is
                                                        ' late-bound at run time. An object without a Layer
                                                        ' property raises a non-Teigha exception, which only
                                                        ' the outer Catch swallows.
                                                        Using ent As Object = ta.GetObject(btrId, OpenMode.ForWrite)

                                                            Dim Str_type As String = ""
                                                            Try
                                                                Str_type = ent.GetType().Name
                                                            Catch

                                                            End Try
                                                            Try
                                                                ent.Layer = "0" ' force le calque
                                                            Catch ex As Teigha.Runtime.Exception

                                                            End Try

                                                        End Using

                                                    Catch

                                                    End Try
                                                Next id_btr_2
                                            End Using


                                        End If
                                    End If
                                End If

                            End If

                        End Using

                    Next btrId
                End Using
                ' Changes across all selected definitions are committed together at this point.
                ta.Commit()
            End Using


        End If
    End Sub
    ''' <summary>
    ''' Goes through every non-xref block record that has Bounds, with no filter on the name. Only
    ''' RotatedDimension and AlignedDimension, matched by exact type name, get their colours
    ''' changed; other dimension types are left untouched.
    ''' </summary>
    Public Sub Cotations_forcer_couleur_ByBlock(ByRef db As Database)
        ' Cette procédure force la couleur des cotations à ByBlock car cela cause problème dans BlueBeam. Elle vire les couleur 7 de cotations spécifiques
        Using ta As Transaction = db.TransactionManager.StartTransaction
            Using bt As BlockTable = CType(ta.GetObject(db.BlockTableId, OpenMode.ForWrite), BlockTable)
                ' effectue toutes les modifications a la suite
                For Each btrId As ObjectId In bt
                    Using btr As BlockTableRecord = CType(ta.GetObject(btrId, OpenMode.ForWrite), BlockTableRecord)
                        If btr.Bounds.HasValue Then
                            If btr.IsFromExternalReference = False Then
                                Using btr2 As BlockTableRecord = CType(ta.GetObject(btrId, OpenMode.ForWrite), BlockTableRecord)
                                    For Each id_btr_2 As ObjectId In btr2
                                        ' il faut mettre un try catch car certaines cotes n'ont pas certaines propriétés
                                        Try

                                            btrId = id_btr_2

                                            Using ent As DBObject = ta.GetObject(btrId, OpenMode.ForWrite)

                                                Dim Str_type As String = ""
                                                Try
                                                    Str_type = ent.GetType().Name
                                                Catch

                                                End Try
                                                If Str_type = "RotatedDimension" Then
                                                    Dim acDim As RotatedDimension
                                                    acDim = ent
                                                    ' Colour index 0 with the ByBlock method sets
                                                    ' dimension lines, extension lines and text to
                                                    ' ByBlock.
                                                    acDim.Dimclrd = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByBlock, 0)
                                                    acDim.Dimclre = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByBlock, 0)
                                                    acDim.Dimclrt = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByBlock, 0)
                                                End If

                                                If Str_type = "AlignedDimension" Then
                                                    ' Only aligned dimensions are reported in the
                                                    ' information log; rotated ones change silently.
                                                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Modification  : ") & Str_type, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                                                    Dim acDim As AlignedDimension
                                                    acDim = ent
                                                    acDim.Dimclrd = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByBlock, 0)
                                                    acDim.Dimclre = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByBlock, 0)
                                                    acDim.Dimclrt = Teigha.Colors.Color.FromColorIndex(ColorMethod.ByBlock, 0)
                                                End If

                                            End Using

                                        Catch

                                        End Try
                                    Next id_btr_2
                                End Using



                            End If

                        End If

                    End Using

                Next btrId
            End Using
            ta.Commit()
        End Using

    End Sub
    ''' <summary>
    ''' Turns the mask into a case-insensitive regex: everything is escaped literally, then each "*"
    ''' becomes ".*". The pattern is not anchored. For example, "PLAN*A" becomes "PLAN.*A", and in
    ''' "plan 12 A rev A" the greedy match runs to the last "A". An empty mask matches everywhere.
    ''' </summary>
    Public Sub Rechercher_et_remplacer_valeurs_attributs_DWG_en_attente(Str_valeur_texte As String, Str_valeur_remplacer As String, ByRef db As Database)
        ' ici on se place juste avant la sauvegarde car si nous rajoutons une ligne renseignant un changement de propriétés cela va causer problème lors de cette SUB
        Dim pattern As String = Regex.Escape(Str_valeur_texte)
        ' 2. Convertir le masque ("*" en ".*")
        pattern = pattern.Replace("\*", ".*")
        ' The same regex is used for matching and replacing. In the replacement string, "$"
        ' sequences are read as .NET substitution tokens, not as literal text.
        Dim rgx As New Regex(pattern, RegexOptions.IgnoreCase)
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)

            ' Ouvre chaque BlockTableRecord
            For Each btrId As ObjectId In bt
                ' Every block table record is opened for write, including layout spaces, so text
                ' anywhere in the drawing is covered.
                Dim btr As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForWrite)

                ' Itère sur tous les objets du BlocTableRecord
                For Each objId As ObjectId In btr
                    ' Caste l'objet en Entity
                    Dim ent As Entity = TryCast(tr.GetObject(objId, OpenMode.ForWrite), Entity)

                    ' Objects that are not entities are skipped.
                    If ent Is Nothing Then
                        ' Ignore les objets qui ne sont pas des entités
                        Continue For
                    End If

                    ' Vérifie si c'est un BlockReference
                    If TypeOf ent Is BlockReference Then
                        Dim br As BlockReference = DirectCast(ent, BlockReference)

                        ' Modifie les AttributReference contenus dans le BlockReference
                        For Each attId As ObjectId In br.AttributeCollection
                            ' Attribute values are changed through the reference's
                            ' AttributeCollection. The handle logged below is the block
                            ' reference's, not the attribute's.
                            Dim attRef As AttributeReference = TryCast(tr.GetObject(attId, OpenMode.ForWrite), AttributeReference)
                            If attRef IsNot Nothing AndAlso rgx.IsMatch(attRef.TextString) Then
                                ' modifie le texte attribut
                                attRef.TextString = rgx.Replace(attRef.TextString, Str_valeur_remplacer)
                                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Remplacement valeur dans élement : ") & objId.Handle.ToString, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                            End If
                        Next
                    End If

                    ' Vérifie si c'est un objet de type Text ou MText
                    If TypeOf ent Is DBText AndAlso Not (TypeOf ent Is AttributeDefinition) Then
                        Dim txt As DBText = DirectCast(ent, DBText)
                        ' modifie le texte text
                        If rgx.IsMatch(txt.TextString) Then
                            txt.TextString = rgx.Replace(txt.TextString, Str_valeur_remplacer)
                            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Remplacement valeur dans élement : ") & objId.Handle.ToString, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                        End If
                    End If

                    If TypeOf ent Is MText Then
                        Dim mtext As MText = DirectCast(ent, MText)
                        ' modifie le texte Mtext
                        If rgx.IsMatch(mtext.Contents) Then
                            mtext.Contents = rgx.Replace(mtext.Contents, Str_valeur_remplacer)
                            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Remplacement valeur dans élement : ") & objId.Handle.ToString, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                        End If

                    End If

                Next

            Next

            ' All replacements are saved in one commit, so an exception before this point keeps
            ' none of them.
            tr.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Every record in the text style table is changed, with no filter. Each one gets Arial, not
    ''' bold, not italic, and keeps its previous character set and pitch-and-family values.
    ''' </summary>
    Public Sub ForcerTousStylesEnArialStandard(ByRef db As Database)
        ' Cette Sub force le certains style de texte (unicode et non en shx)
        Using ta As Transaction = db.TransactionManager.StartTransaction
            Dim textStyleTable As TextStyleTable = DirectCast(ta.GetObject(db.TextStyleTableId, OpenMode.ForRead), TextStyleTable)

            For Each styleId As ObjectId In textStyleTable
                Dim textStyle As TextStyleTableRecord = DirectCast(ta.GetObject(styleId, OpenMode.ForWrite), TextStyleTableRecord)
                Dim fontDesc As Teigha.GraphicsInterface.FontDescriptor = textStyle.Font
                ' Only the character set and pitch-and-family are copied from the style's current
                ' font descriptor; the typeface and the bold and italic flags are replaced.
                Dim baseFont As New Teigha.GraphicsInterface.FontDescriptor("Arial", False, False, fontDesc.CharacterSet, fontDesc.PitchAndFamily)
                textStyle.Font = baseFont
                textStyle.FileName = "arial.ttf"
                ' The big font file is cleared because the style now points to a TrueType font
                ' file.
                textStyle.BigFontFileName = String.Empty

            Next
            ' One commit applies the change to all styles together.
            ta.Commit()
        End Using
    End Sub

End Class
