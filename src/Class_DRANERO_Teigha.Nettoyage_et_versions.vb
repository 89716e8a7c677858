' Routines that clean up and convert a Teigha drawing database: they move text to an Arial style,
' erase Wipeout masks, explode meshes and 3D polylines into their owner space, erase 3D faces,
' solids and surfaces, and save the drawing as an older DWG format. Each routine except the save
' helpers works in its own transaction. Objects are opened for write, including those on locked
' layers, and the transaction is committed once at the end. Objects are picked by the exact name
' of their runtime .NET type, and a failure on one object is usually swallowed so the walk goes
' on. The routines share no state beyond the Database passed in, and the save helpers act on the
' form's DWG1 object rather than on that Database.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.Application
Imports Microsoft.Office.Interop.Excel
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Runtime.InteropServices

Partial Public Class Class_DRANERO_Teigha
    Implements IDisposable

    ''' <summary>
    ''' Remplace tout polices texte selon les rêgles suivantes : ajoute police Arial pas défaut de la norme ISO 3098
    ''' </summary>
    ''' <param name="db"></param>
    ''' <remarks></remarks>
    Public Sub Remplacer_Police_en_ARIAL(ByRef db As Database)
  
            ' Étape 1 : forcage du style standard sur la police Arial 
            ForcerTousStylesEnArialStandard(db)

            ' Matches an inline MText font code from "\f" up to the next semicolon; IgnoreCase
            ' also matches "\F" codes. For example, "{\fTimes New Roman|b1|i0|c0|p18;Note}"
            ' becomes "{\fArial;Note}", dropping the bold flag carried inside the code.
            Dim fontRegex As New System.Text.RegularExpressions.Regex("\\f[^;]*;", RegexOptions.IgnoreCase)
            ' These two patterns catch the stand-alone bold and italic switches, so "\b1" becomes
            ' "\b0" and "\i1" becomes "\i0", and the rewritten text ends up plain.
            Dim boldRegex As New System.Text.RegularExpressions.Regex("\\b1", RegexOptions.IgnoreCase)
            Dim italicRegex As New System.Text.RegularExpressions.Regex("\\i1", RegexOptions.IgnoreCase)

            ' If an exception escapes before Commit, disposing the uncommitted transaction
            ' discards every change made in it, including the style creation below.
            Using trans As Transaction = db.TransactionManager.StartTransaction

                ' Arguments are openErased = False and forceOpenOnLockedLayer = True, the same as
                ' in every GetObject of this file that passes them.
                Dim bt As BlockTable = trans.GetObject(db.BlockTableId, OpenMode.ForRead, False, True)
                Dim tst As TextStyleTable = trans.GetObject(db.TextStyleTableId, OpenMode.ForRead, False, True)

                ' Set by exactly one of the two branches below and then assigned to every text
                ' object, so it must hold a valid style id before the block walk starts.
                Dim ARIAL_id As ObjectId = ObjectId.Null

                'Test si Styel_texte Arial existe déjà
                If tst.Has("Arial") Then
                    ' Mise à jour du style de text existant
                    ARIAL_id = tst("Arial")
                    ' The existing "Arial" record is rewritten in place, so any entity already
                    ' using it picks up the TrueType file without being touched.
                    Dim textStyleTr As TextStyleTableRecord = trans.GetObject(ARIAL_id, OpenMode.ForWrite)

                    textStyleTr.FileName = "arial.ttf"
                    ' An empty big font file means no SHX big font is paired with the TrueType
                    ' file.
                    textStyleTr.BigFontFileName = String.Empty
                    textStyleTr.Font = New Teigha.GraphicsInterface.FontDescriptor("Arial", False, False, 0, 0)

                Else
                    ' Création d'un nouveau style de text Arial
                    tst.UpgradeOpen()
                    ' The table was upgraded to write just above, because Add needs it open for
                    ' write when the record does not yet exist.
                    Dim ARIALstyle As New TextStyleTableRecord()

                    ARIALstyle.Name = "Arial"
                    ARIALstyle.FileName = "arial.ttf"
                    ARIALstyle.BigFontFileName = String.Empty
                    ARIALstyle.Font = New Teigha.GraphicsInterface.FontDescriptor("Arial", False, False, 0, 0)

                    ' Add returns the new id, and AddNewlyCreatedDBObject lets the transaction own
                    ' the new record so it is kept on Commit or dropped on rollback.
                    ARIAL_id = tst.Add(ARIALstyle)
                    trans.AddNewlyCreatedDBObject(ARIALstyle, True)
                End If

                ' Étape 2 : Parcourir tous les espaces (Model space, paper-spaces, blocks)
                For Each btrId As ObjectId In bt
                    ' No filter is applied here, so model space, paper spaces, block definitions
                    ' and external reference blocks are all walked.
                    Dim btr As BlockTableRecord = trans.GetObject(btrId, OpenMode.ForWrite, False, True)

                    For Each entId As ObjectId In btr
                        ' TryCast yields Nothing for non-entity objects, which the next line skips
                        ' instead of failing.
                        Dim currEntity As Entity = TryCast(trans.GetObject(entId, OpenMode.ForWrite, False, True), Entity)

                        If currEntity Is Nothing Then Continue For ' SKIP; not a database resident object

                        ' Étape 3 : Remplacer la police
                        If TypeOf currEntity Is DBText Then

                            Dim txt As DBText = TryCast(currEntity, DBText)
                            ' A single-line text only has its style changed; its string has no
                            ' inline codes to rewrite.
                            txt.TextStyleId = ARIAL_id
                        ElseIf TypeOf currEntity Is MText Then

                            Dim txt As MText = TryCast(currEntity, MText)
                            ' Changer le style de texte pour le Text
                            txt.TextStyleId = ARIAL_id

                            ' Remplacer localement pour MText
                            Dim content As String = txt.Contents
                            If Not String.IsNullOrEmpty(content) Then
                                ' Inline codes override the style, so they are rewritten after the
                                ' style change; otherwise MText with an embedded font would still
                                ' show that font.
                                content = fontRegex.Replace(content, "\fArial;")
                                content = boldRegex.Replace(content, "\b0")
                                content = italicRegex.Replace(content, "\i0")
                                txt.Contents = content
                            End If

                        ElseIf TypeOf currEntity Is AttributeDefinition Then
                            Dim attDef As AttributeDefinition = TryCast(currEntity, AttributeDefinition)
                            ' Changer le style de texte 
                            attDef.TextStyleId = ARIAL_id

                        ElseIf TypeOf currEntity Is BlockReference Then
                            Dim blockRef As BlockReference = TryCast(currEntity, BlockReference)

                            ' Parcourir les attributs du bloc
                            If blockRef.AttributeCollection IsNot Nothing Then
                                ' Attribute references belong to the block reference, not to the
                                ' block record, so the outer walk never reaches them and they are
                                ' handled here.
                                For Each attId As ObjectId In blockRef.AttributeCollection
                                    Dim attRef As AttributeReference = TryCast(trans.GetObject(attId, OpenMode.ForWrite, False, True), AttributeReference)

                                    If attRef Is Nothing Then Continue For

                                    ' Changer le style de texte 
                                    attRef.TextStyleId = ARIAL_id

                                    ' The multiline-attribute properties are looked up by name
                                    ' through reflection. A missing property gives Nothing and is
                                    ' skipped, and any error while reading or writing is swallowed
                                    ' so the next attribute is still processed.
                                    Try
                                        Dim t As Type = attRef.GetType()
                                        Dim isMTextProp As System.Reflection.PropertyInfo = t.GetProperty("IsMTextAttribute")
                                        Dim contentProp As System.Reflection.PropertyInfo = t.GetProperty("MTextAttributeContent")

                                        ' Only multiline attributes carry MText content with
                                        ' inline codes; single-line attributes keep just the style
                                        ' change above.
                                        If isMTextProp IsNot Nothing AndAlso contentProp IsNot Nothing AndAlso CBool(isMTextProp.GetValue(attRef, Nothing)) Then
                                            ' Accède au MText interne et modifie son contenu (entré)
                                            Dim content As String = CStr(contentProp.GetValue(attRef, Nothing))
                                            If Not String.IsNullOrEmpty(content) Then
                                                content = fontRegex.Replace(content, "\fArial;")
                                                content = boldRegex.Replace(content, "\b0")
                                                content = italicRegex.Replace(content, "\i0")
                                                ' The same three replacements as for MText, so an
                                                ' attribute with "\fCalibri|b1;" text ends with
                                                ' "\fArial;".
                                                contentProp.SetValue(attRef, content, Nothing)
                                            End If
                                        End If
                                    Catch
                                    End Try
                                Next
                            End If

                            ' Marquer le bloc comme modifié
                            blockRef.RecordGraphicsModified(True)
                        End If
                    Next
                Next

                ' Valider la transaction
                trans.Commit()
            End Using

    End Sub

    ''' <summary>
    ''' Supprimer les éléments de type "Wipeout" (rectangle blanc masquant dessous) engendrés par l'exports du maillage pdf
    ''' </summary>
    ''' <param name="db"></param>
    ''' <remarks></remarks>
    Public Sub Bloc_supprimer_NETTOYER_Dans_ESPACE_MODEL(ByRef db As Database)

        ' Only model space is cleaned here; the loop below walks the whole block table but stops
        ' on one record.
        Using trans As Transaction = db.TransactionManager.StartTransaction
            Using bt As BlockTable = trans.GetObject(db.BlockTableId, OpenMode.ForWrite, False, True)

                Dim id_model_space As ObjectId = bt(BlockTableRecord.ModelSpace)
                ' Étape 2 : Parcourir tous les espaces (Model space, paper-spaces, blocks)
                For Each id2 As ObjectId In bt
                    ' Every record other than model space is skipped, so paper spaces and block
                    ' definitions keep their Wipeouts.
                    If id2 <> id_model_space Then Continue For

                    Using btr As BlockTableRecord = trans.GetObject(id2, OpenMode.ForWrite, False, True)
                        ' No bounds means model space holds no geometry with extents, and the walk
                        ' is skipped.
                        If btr.Bounds.HasValue Then
                            If btr.IsFromExternalReference = True Then Continue For
                            ' The same record is opened a second time and its entities are
                            ' enumerated through this second handle.
                            Using btr2 As BlockTableRecord = trans.GetObject(id2, OpenMode.ForWrite, False, True)
                                Using enu = btr2.GetEnumerator
                                    While enu.MoveNext
                                        Try
                                            id2 = enu.Current
                                            ' Each entity is wrapped in Try so an object that
                                            ' cannot be opened or erased does not stop the walk.
                                            Using tmp2_del As DBObject = trans.GetObject(id2, OpenMode.ForWrite, False, True)
                                                Dim objType As String = ""
                                                Try
                                                    ' The match is on the exact runtime type name, so
                                                    ' only objects whose class is named Wipeout are
                                                    ' erased.
                                                    objType = tmp2_del.GetType().Name
                                                Catch
                                                End Try
                                                'Supprime l'objet si c'est un Masque de type Wipeout (objet blanc généré automatiquement lors de l'export de maillages pdf 3d dessous)
                                                If objType = "Wipeout" Then tmp2_del.Erase()

                                            End Using
                                        Catch
                                        End Try
                                    End While
                                End Using
                            End Using
                        End If
                    End Using
                Next
            End Using
            trans.Commit()
        End Using

    End Sub

    ''' <summary>
    ''' Exploser les maillages pdf 3D qui ne sont rien d'autres que de simples lignes 2D ayant subis un Z=999.xx en attendant d'être passés au vilain 999.xx ("Projection_vue_plan(ByRef db As Database)) 
    ''' </summary>
    ''' <param name="db"></param>
    ''' <remarks></remarks>
    Public Sub Bloc_Exploser_MAILLAGE_SubDMesh_dans_bloc(ByRef db As Database)

        ' Every block record is walked, layouts included, and only external references are
        ' skipped.
        Using trans As Transaction = db.TransactionManager.StartTransaction
            Using bt As BlockTable = trans.GetObject(db.BlockTableId, OpenMode.ForWrite)
                Dim id2 As ObjectId
                For Each id2 In bt
                    Using btr As BlockTableRecord = trans.GetObject(id2, OpenMode.ForWrite)

                        ' An external reference block is skipped and keeps its meshes.
                        If btr.IsFromExternalReference = True Then Continue For

                        Using btr2 As BlockTableRecord = trans.GetObject(id2, OpenMode.ForWrite)
                            Using enu = btr2.GetEnumerator
                                While enu.MoveNext
                                    Try
                                        ' The For Each variable is reused to hold the current
                                        ' entity id; the outer loop is not affected because it
                                        ' advances through its own enumerator.
                                        id2 = enu.Current
                                        Using tmp2_del As DBObject = trans.GetObject(id2, OpenMode.ForWrite, False, True)
                                            Dim objType As String = ""
                                            Try
                                                objType = tmp2_del.GetType().Name
                                            Catch
                                            End Try
                                            ' At most one of these three tests can match, since
                                            ' the runtime type name is a single value.
                                            If objType = "SubDMesh" Then
                                                Using ObjSubDMesh As SubDMesh = tmp2_del
                                                    ' The pieces are added to the block record that owns
                                                    ' the mesh, and then the original is erased, so the
                                                    ' geometry is kept in simpler form.
                                                    ObjSubDMesh.ExplodeGeometryToOwnerSpace()
                                                    ObjSubDMesh.Erase()
                                                End Using
                                            End If
                                            If objType = "PolyFaceMesh" Then
                                                Using ObjPolyFaceMesh As PolyFaceMesh = tmp2_del
                                                    ObjPolyFaceMesh.ExplodeGeometryToOwnerSpace()
                                                    ObjPolyFaceMesh.Erase()
                                                End Using
                                            End If
                                            If objType = "Polyline3d" Then
                                                Using ObjPolyline3d As Polyline3d = tmp2_del
                                                    ObjPolyline3d.ExplodeGeometryToOwnerSpace()
                                                    ObjPolyline3d.Erase()
                                                End Using
                                            End If
                                        End Using
                                    Catch
                                    End Try
                                End While
                            End Using
                        End Using
                    End Using
                Next
            End Using
            ' Commit keeps both the new exploded pieces and the erasures together.
            trans.Commit()
        End Using

    End Sub


    ''' <summary>
    ''' Supprime TOUS les objets 3D surfaciques et solides 
    ''' (Face=FaceFilles ; Solid3d=Box cylindre sphere... ; PolyFaceMesh=maillage ; Surface=Les surfaces du bord droit de Model space et les 3 surfaces autour du graphe de TTC sont visible dans model space)
    ''' </summary>
    ''' <param name="db"></param>
    Public Sub Supprimer_3D_ModelEtBlocs(ByRef db As Database)
        ' Two passes follow: model space first, then block definitions, each with its own counter
        ' for the final message.
        Using trans As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable =
            trans.GetObject(db.BlockTableId, OpenMode.ForWrite, False, True)

            ' The logged total counts Face, PolyFaceMesh, Solid3d and Surface erasures in model
            ' space (cntModelSpace) and in block definitions (cntBlocks).
            Dim cntModelSpace As Integer = 0
            Dim cntBlocks As Integer = 0

            ' ModelSpace
            If bt.Has(BlockTableRecord.ModelSpace) Then
                ' Model space is opened only when the table has it, so a database without one
                ' skips straight to the block pass.
                Using ms As BlockTableRecord =
                trans.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True)

                    For Each id As ObjectId In ms
                        Try
                            Using ent As DBObject = trans.GetObject(id, OpenMode.ForWrite, False, True)
                                Dim t As String = ""
                                ' A failure to read the type name leaves it empty, and the object
                                ' then matches none of the tests.
                                Try : t = ent.GetType().Name : Catch : End Try

                                ' Face here is the type of 3D face entities; the four tests are
                                ' exclusive because each compares the same name.
                                If t = "Face" Then
                                    ent.Erase() : cntModelSpace += 1
                                End If
                                If t = "PolyFaceMesh" Then
                                    ent.Erase() : cntModelSpace += 1
                                End If

                                If t = "Solid3d" Then
                                    ent.Erase() : cntModelSpace += 1
                                End If

                                ' The comparison is exact, so only the class named Surface matches
                                ' and types with other class names are kept.
                                If t = "Surface" Then
                                    ent.Erase() : cntModelSpace += 1
                                End If
                            End Using
                        Catch
                        End Try
                    Next
                End Using
            End If

            ' Blocs  
            Using bt2 As BlockTable =
            trans.GetObject(db.BlockTableId, OpenMode.ForWrite, False, True)

                ' Model space and paper spaces are layouts and are skipped below, so the
                ' model-space pass above and this pass never count the same object.
                For Each btrId As ObjectId In bt2
                    Using rec As BlockTableRecord =
                    trans.GetObject(btrId, OpenMode.ForWrite, False, True)

                        If rec.IsLayout OrElse rec.IsFromExternalReference Then
                            Continue For
                        End If

                        ' Objects here are not wrapped in Try, so an error in this pass leaves the
                        ' method before Commit and no erasure from either pass is kept.
                        For Each id As ObjectId In rec
                            Using ent As DBObject =
                            trans.GetObject(id, OpenMode.ForWrite, False, True)
                                Dim t As String = ""
                                Try : t = ent.GetType().Name : Catch : End Try

                                ' In a single-line If, every statement after the colon belongs to
                                ' Then, so the counter rises only when an object is erased.
                                If t = "Face" Then ent.Erase() : cntBlocks += 1
                                If t = "Solid3d" Then ent.Erase() : cntBlocks += 1
                                If t = "PolyFaceMesh" Then ent.Erase() : cntBlocks += 1
                                If t = "Surface" Then ent.Erase() : cntBlocks += 1
                            End Using
                        Next
                    End Using
                Next
            End Using

            ' The message is written after Commit inside its own Try, so a logging failure cannot
            ' undo the committed erasures.
            trans.Commit()
            Try
                Dim total As Integer = cntModelSpace + cntBlocks
                ' The counts are put into the string before Lang.R receives it; with 3 in model
                ' space and 2 in blocks it reads "FACE 3D supprimés : 5  (ModelSpace=3, Blocs=2)".
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(
                Lang.R($"FACE 3D supprimés : {total}  (ModelSpace={cntModelSpace}, Blocs={cntBlocks})"),
                Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
            Catch
            End Try

        End Using
    End Sub


    ''' <summary>
    ''' Supprime TOUS les objets Wipeout (masques) dans ModelSpace et blocs
    ''' Les Wipeout sont des rectangles blancs masquant le contenu dessous
    ''' === Très utiles à supprimer suite à l'export en pdf de maillages 3d chevelus
    ''' </summary>
    ''' <param name="db"></param>
    Public Sub Supprimer_Masques_Wipeout_ModelEtBlocs(ByRef db As Database)
        ' Same two-pass layout as the 3D removal, but only Wipeout objects are erased, and both
        ' passes guard each object with Try.
        Using trans As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable =
            trans.GetObject(db.BlockTableId, OpenMode.ForWrite, False, True)

            Dim cntModelSpace As Integer = 0
            Dim cntBlocks As Integer = 0

            ' ModelSpace
            If bt.Has(BlockTableRecord.ModelSpace) Then
                Using ms As BlockTableRecord =
                trans.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True)

                    For Each id As ObjectId In ms
                        Try
                            Using ent As DBObject = trans.GetObject(id, OpenMode.ForWrite, False, True)
                                Dim t As String = ""
                                Try : t = ent.GetType().Name : Catch : End Try

                                If t = "Wipeout" Then
                                    ent.Erase() : cntModelSpace += 1
                                End If
                            End Using
                        Catch
                        End Try
                    Next
                End Using
            End If

            ' Blocs 
            For Each btrId As ObjectId In bt
                ' The block pass reuses the table opened above instead of opening it again.
                Using rec As BlockTableRecord =
                        trans.GetObject(btrId, OpenMode.ForWrite, False, True)

                    ' Layouts are skipped, so model-space Wipeouts are counted only by the first
                    ' pass.
                    If rec.IsLayout OrElse rec.IsFromExternalReference Then
                        Continue For
                    End If

                    For Each id As ObjectId In rec
                        Try
                            Using ent As DBObject =
                                    trans.GetObject(id, OpenMode.ForWrite, False, True)
                                Dim t As String = ""
                                Try : t = ent.GetType().Name : Catch : End Try
                                If t = "Wipeout" Then
                                    ent.Erase() : cntBlocks += 1
                                End If
                            End Using
                        Catch
                        End Try
                    Next
                End Using
            Next

            ' Commit comes before the message, so the counts shown describe erasures that were
            ' kept.
            trans.Commit()
            Try
                Dim total As Integer = cntModelSpace + cntBlocks
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(
                        Lang.R($"Masques (Wipeout) supprimés : {total}  (ModelSpace={cntModelSpace}, Blocs={cntBlocks})"),
                        Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
            Catch
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Supprimer les éléments de type "Wipeout" (rectangle blanc masquant dessous) engendrés par l'exports du maillage pdf
    ''' </summary>
    ''' <param name="db"></param>
    ''' <remarks></remarks>
    Public Sub Bloc_supprimer_NETTOYER_Dans_BLOCS(ByRef db As Database)
        ' Only block definitions are cleaned here: layouts, external references and records
        ' without bounds are all skipped.
        Using trans As Transaction = db.TransactionManager.StartTransaction

            Using bt As BlockTable = trans.GetObject(db.BlockTableId, OpenMode.ForWrite, False, True)

                ' Parcourir tous les espaces (Model space, paper-spaces, blocks)
                For Each id2 As ObjectId In bt
                    Using btr As BlockTableRecord = trans.GetObject(id2, OpenMode.ForWrite, False, True)

                        ' IsLayout is true for model space and every paper space, which leaves
                        ' only ordinary block definitions.
                        If btr.IsLayout Then Continue For
                        If btr.IsFromExternalReference Then Continue For
                        ' A block definition without extents is skipped without being enumerated.
                        If btr.Bounds.HasValue = False Then Continue For

                        Using enu = btr.GetEnumerator
                            While enu.MoveNext
                                Try
                                    id2 = enu.Current
                                    Using tmp2_del As DBObject = trans.GetObject(id2, OpenMode.ForWrite, False, True)
                                        Dim objType As String = ""
                                        Try
                                            objType = tmp2_del.GetType().Name
                                        Catch
                                        End Try
                                        'Supprime l'objet si c'est un Masque de type Wipeout (objet blanc généré automatiquement lors de l'export de maillages pdf 3d dessous)
                                        If objType = "Wipeout" Then tmp2_del.Erase()

                                    End Using
                                Catch
                                End Try

                            End While
                        End Using
                    End Using
                Next
            End Using

            trans.Commit()
        End Using
    End Sub


    ''' <summary>
    ''' Change la police de tous les styles en Arial
    ''' </summary>
    ''' <param name="db"></param>
    Public Sub Mise_a_jour_styles_textes_ARIAL(ByRef db As Database)
        ' Every text style record is visited, and the single Commit keeps all the file name
        ' changes together.
        Using trans As Transaction = db.TransactionManager.StartTransaction()
            Using tst As TextStyleTable = trans.GetObject(db.TextStyleTableId, OpenMode.ForWrite, False, True)
                For Each tsId As ObjectId In tst
                    Using ts As TextStyleTableRecord = trans.GetObject(tsId, OpenMode.ForWrite, False, True)
                        ' Only the file name is replaced. The big font file and the font
                        ' descriptor of each style stay as they were. Shape-file styles are
                        ' left as they are.
                        If Not ts.IsShapeFile Then ts.FileName = "arial.ttf"
                    End Using
                Next
            End Using
            trans.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' The database is used only for its file name; the save itself is done on the form's DWG1
    ''' object.
    ''' </summary>
    Private Sub Save_file_version(ByRef db As Database, DWG_version As DwgVersion)
        Dim nom_fichier_simple As String = IO.Path.GetFileNameWithoutExtension(db.Filename) '"5882 - Bloc DN295"   sans l'extention "dwg"
        Try
            ' Only the bare name is passed, with no folder and no extension, in the requested DWG
            ' format. Only Teigha.Runtime.Exception is caught below, so any other exception
            ' reaches the caller.
            Form_Plugins_CAD_V2.DWG1.SaveAs(nom_fichier_simple, DWG_version)
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
            ' The success line shows the name twice and is framed by green arrow lines; on a
            ' Teigha error the same frame is written in red.
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Fichier ") & nom_fichier_simple & Lang.R(" sauvegardé - ") & nom_fichier_simple, Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
        Catch ex As Teigha.Runtime.Exception
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓", Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Fichier ") & nom_fichier_simple & Lang.R(" Erreur - ") & nom_fichier_simple, Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑", Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
        End Try
    End Sub
    ''' <summary>
    ''' AC1027 is the DWG format code used from release 2013 onward.
    ''' </summary>
    Public Sub Sauvegarder_DWG_en_version_2013(ByRef db As Database)
        'Sauvegarder le fichier en format DWG 2013 à la place de ses versions superieures
        Save_file_version(db, DwgVersion.AC1027)
    End Sub

    ''' <summary>
    ''' Saves in the AC1021 format, which is the DWG 2007 format.
    ''' </summary>
    Public Sub Sauvegarder_DWG_en_version_2007(ByRef db As Database)
        Save_file_version(db, DwgVersion.AC1021)
    End Sub

    ''' <summary>
    ''' Saves in the AC1024 format, which is the DWG 2010 format.
    ''' </summary>
    Public Sub Sauvegarder_DWG_en_version_2010(ByRef db As Database)
        Save_file_version(db, DwgVersion.AC1024)
    End Sub

End Class
