' Reads a Teigha drawing database and fills a WinForms DataGridView with block references and
' layouts. One routine returns a block's extents by handle, one adds bounding-box columns for rows
' already in the grid, two list block references found in paper-space layouts (one filtered by a
' name pattern, one unfiltered), and one lists the layouts themselves. Each import first adds its
' DRANERO-* columns through a short-lived Class_DRANERO_Teigha instance. It then opens one
' transaction, walks the database and writes one grid row per kept object. The bounding-box import
' matches on the DRANERO-HANDLE column, so it only fills rows that an earlier import has already
' given a handle.
#Region "Imports"

Imports System
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsInterface
Imports System.Windows.Forms
Imports System.Drawing


Imports Teigha.BoundaryRepresentation

Imports Teigha.LayerFilters
Imports Teigha.DatabaseServices.Filtering
Imports Teigha.DatabaseServices.Filters


Imports TD.ApplicationServices

Imports TD.GraphicsSystem

Imports Teigha.Windows

#End Region

Partial Public Class Class_DRANERO_Teigha
    Implements IDisposable


#Region "ExtractionBoundigBox"

    ''' <summary>
    ''' Looks in model space for the object whose handle text equals str_handle_Bloc and returns its
    ''' extents as {minX, minY, maxX, maxY}. The array stays all zeros when nothing matches, so a
    ''' caller cannot tell a zero box from a missing handle by the result alone.
    ''' </summary>
    Public Function Boundig_bloc_Handle(ByRef db As Database, str_handle_Bloc As String) As Double()
        Dim outdouble(3) As Double
        outdouble(0) = 0
        outdouble(1) = 0
        outdouble(2) = 0
        outdouble(3) = 0

        Using trans As Transaction = db.TransactionManager.StartTransaction()
            Using blkTbl As BlockTable = trans.GetObject(db.BlockTableId, OpenMode.ForRead)
                ' Only the model-space record is enumerated, so handles of objects placed in
                ' paper-space layouts are never found here.
                Using btrPaperspace As BlockTableRecord = trans.GetObject(blkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                    Using br As BlockTableRecordEnumerator = btrPaperspace.GetEnumerator()
                        ' Each entity is read inside its own Try, so one unreadable object or
                        ' failed cast only skips that entity and the scan goes on.
                        While br.MoveNext()
                            Try
                                Dim O As DBObject = trans.GetObject(br.Current, OpenMode.ForRead)
                                Dim str_type_objet As String = ""
                                Try
                                    str_type_objet = O.GetType().Name 'récupère le nom
                                Catch

                                End Try
                                ' Handles are compared as text, so the argument must use the same
                                ' format as Handle.ToString, which is what the grid stores in
                                ' DRANERO-HANDLE.
                                Dim str_handle As String = O.Handle.ToString
                                If str_handle = str_handle_Bloc Then
                                    ' The conversion to BlockReference throws for any other entity
                                    ' type carrying the matching handle. The Catch below absorbs
                                    ' it, the loop runs to its end and the zero array is returned.
                                    Using blockRef As BlockReference = O
                                        ' GeometricExtents is read directly with no Bounds
                                        ' fallback, unlike the grid import below. Coordinate(0) is
                                        ' X and Coordinate(1) is Y.
                                        outdouble(0) = blockRef.GeometricExtents.MinPoint.Coordinate(0)
                                        outdouble(1) = blockRef.GeometricExtents.MinPoint.Coordinate(1)
                                        outdouble(2) = blockRef.GeometricExtents.MaxPoint.Coordinate(0)
                                        outdouble(3) = blockRef.GeometricExtents.MaxPoint.Coordinate(1)
                                        ' Returning from inside the Using blocks still disposes
                                        ' the reference, enumerator, table and transaction.
                                        ' Nothing was opened for writing, so no Commit is needed.
                                        Return outdouble
                                    End Using
                                End If
                            Catch

                            End Try


                        End While
                    End Using
                End Using
            End Using
        End Using
        Return outdouble
    End Function
    ''' <summary>
    ''' Adds the four bounding-box columns and fills them for model-space block references whose
    ''' handle is already in the DRANERO-HANDLE column; rows with no match are left untouched. The
    ''' grid needs DRANERO-HANDLE and DRANERO-NAME_BLOC columns, otherwise every lookup throws and
    ''' is caught.
    ''' </summary>
    Public Sub Importer_Information_BOUDING_BOX(db As Database,
                                                ByRef DataGridView_Blocs As DataGridView)
        Form_Plugins_CAD_V2.Bool_en_cours_d_importation = True
        ' A short-lived instance adds the four columns, each with both flags True. The columns
        ' must exist before any cell below is written by name.
        Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-BOUNDINGBOX-XMAX", True, True)

            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-BOUNDINGBOX-XMIN", True, True)

            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-BOUNDINGBOX-YMAX", True, True)

            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-BOUNDINGBOX-YMIN", True, True)

        End Using

        Using trans As Transaction = db.TransactionManager.StartTransaction()
            Using blkTbl As BlockTable = db.BlockTableId.GetObject(OpenMode.ForRead)
                ' As in Boundig_bloc_Handle, only model-space entities are checked, so paper-space
                ' rows keep their cells unchanged.
                Using btrPaperspace As BlockTableRecord = trans.GetObject(blkTbl(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                    ' For each model-space entity the whole grid is searched for its handle, so
                    ' the work grows with entity count times row count.
                    Using br As BlockTableRecordEnumerator = btrPaperspace.GetEnumerator()
                        While br.MoveNext()
                            ' One Try per entity: any exception, including a Nothing value in a
                            ' DRANERO-HANDLE cell hit by .Value.ToString, abandons the row search
                            ' for this entity only.
                            Try
                                Dim objId As ObjectId = br.Current

                                Using dbObj As DBObject = trans.GetObject(objId, OpenMode.ForRead)

                                    Dim str_type_objet As String = ""
                                    Try
                                        str_type_objet = dbObj.GetType().Name 'récupère le nom
                                    Catch

                                    End Try
                                    ' Compares the exact runtime type name, so only objects whose
                                    ' most-derived type is BlockReference pass; subclasses with
                                    ' another type name are ignored.
                                    If str_type_objet = "BlockReference" Then
                                        Using BR_incertion As BlockReference = dbObj
                                            Dim str_handle As String = BR_incertion.Handle.ToString

                                            ' Rows are compared in order, and the Exit For below
                                            ' stops at the first match. If two rows carry the same
                                            ' handle, only the earlier one receives a box.
                                            For index As Integer = 0 To DataGridView_Blocs.Rows.Count - 1
                                                Dim Str_Handle_datagridview As String = DataGridView_Blocs.Item("DRANERO-HANDLE", index).Value.ToString
                                                If Str_Handle_datagridview = str_handle Then

                                                    ' The block name is used only in the status message
                                                    ' written after the box.
                                                    Dim Str_name_bloc_a_exporter As String = DataGridView_Blocs.Item("DRANERO-NAME_BLOC", index).Value

                                                    ' --- DÉBUT DE LA LOGIQUE DE CALCUL DU MINMAX --- '

                                                    ' 2. On déclare toutes nos variables à zéro avant le Try
                                                    Dim boxMinX As Double = 0
                                                    Dim boxMaxX As Double = 0
                                                    Dim boxMinY As Double = 0
                                                    Dim boxMaxY As Double = 0
                                                    Dim calculSucces As Boolean = False ' Notre "drapeau" de succès

                                                    ' When Bounds has no value, GeometricExtents is read
                                                    ' instead. If either read throws, calculSucces stays
                                                    ' False and the row's four cells keep whatever they
                                                    ' held before.
                                                    Try
                                                        ' ÉTAPE A : Essayer la méthode facile
                                                        Dim gdInsert = BR_incertion.Bounds

                                                        If gdInsert.HasValue Then
                                                            ' Réussite !
                                                            boxMinX = Math.Min(gdInsert.Value.MinPoint.X, gdInsert.Value.MaxPoint.X)
                                                            boxMinY = Math.Min(gdInsert.Value.MinPoint.Y, gdInsert.Value.MaxPoint.Y)
                                                            boxMaxX = Math.Max(gdInsert.Value.MinPoint.X, gdInsert.Value.MaxPoint.X)
                                                            boxMaxY = Math.Max(gdInsert.Value.MinPoint.Y, gdInsert.Value.MaxPoint.Y)

                                                            calculSucces = True ' On lève le drapeau
                                                        Else
                                                            ' ÉTAPE B : Échec, on prend le plan B direct
                                                            Dim ext3d As Extents3d = BR_incertion.GeometricExtents
                                                            ' Applies the same per-axis ordering as the Bounds
                                                            ' branch, so both sources give values in the same
                                                            ' layout.
                                                            boxMinX = Math.Min(ext3d.MinPoint.X, ext3d.MaxPoint.X)
                                                            boxMinY = Math.Min(ext3d.MinPoint.Y, ext3d.MaxPoint.Y)
                                                            boxMaxX = Math.Max(ext3d.MinPoint.X, ext3d.MaxPoint.X)
                                                            boxMaxY = Math.Max(ext3d.MinPoint.Y, ext3d.MaxPoint.Y)

                                                            calculSucces = True
                                                        End If
                                                    Catch
                                                        ' En cas d'erreur, calculSucces reste à False
                                                    End Try

                                                    ' 3. On vérifie le drapeau avant d'écrire
                                                    If calculSucces = True Then
                                                        ' The values are stored as Double in cells created
                                                        ' by the column calls above, so the name lookups
                                                        ' resolve.
                                                        DataGridView_Blocs.Item("DRANERO-BOUNDINGBOX-XMIN", index).Value = boxMinX
                                                        DataGridView_Blocs.Item("DRANERO-BOUNDINGBOX-YMIN", index).Value = boxMinY
                                                        DataGridView_Blocs.Item("DRANERO-BOUNDINGBOX-XMAX", index).Value = boxMaxX
                                                        DataGridView_Blocs.Item("DRANERO-BOUNDINGBOX-YMAX", index).Value = boxMaxY
                                                    End If
                                                    ' --- FIN DE LA LOGIQUE DE CALCUL DU MINMAX --- '

                                                    ' Faire apparaître dans le pannel d'information du logiciel
                                                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Importation Bounding BOX ") & DataGridView_Blocs.Item("DRANERO-HANDLE", index).Value & ") - " & Str_name_bloc_a_exporter, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                                                    ' Ends the row search once this entity's row is
                                                    ' filled; the enumerator then moves on to the next
                                                    ' model-space entity.
                                                    Exit For

                                                End If
                                            Next
                                        End Using
                                    End If
                                End Using
                            Catch

                            End Try
                        End While
                    End Using
                End Using
            End Using
        End Using
    End Sub

#End Region
#Region "Importer_Datagrdiview_ATTRIBUT_ESPACE_PAPIER"
    ''' <summary>
    ''' Appends one row for each block reference in any paper-space layout whose resolved block name
    ''' passes BlocEstValide against Str_name_bloc_a_importer. Each row gets position, layer,
    ''' colour, handle and layout name, followed by the attribute values from
    ''' Importer_Attribut_dans_datagridview.
    ''' </summary>
    Public Sub Importer_Datagrdiview_ATTRIBUT_ESPACE_PAPIER_AVEC_FILTRE(ByRef DataGridView_Blocs As DataGridView, database As Database,
                                                                        ByRef Str_name_bloc_a_importer As String,
                                                                        Str_Name_DWG As String)

        Form_Plugins_CAD_V2.Bool_en_cours_d_importation = True
        Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
            ' All nine columns must exist before rows are added, because every cell below is
            ' addressed by column name. DRANERO-COLOR, LAYER and LAYOUT receive False as the first
            ' flag, unlike the others.
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-DWG", True, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-TYPE", True, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-HANDLE", True, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-POSITION_X", True, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-POSITION_Y", True, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-NAME_BLOC", True, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-COLOR", False, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-LAYER", False, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-LAYOUT", False, True)

        End Using

        Dim Bool_bloc_valide As Boolean = False
        Using tr As Transaction = database.TransactionManager.StartTransaction()
            Dim dict As DBDictionary = tr.GetObject(database.LayoutDictionaryId, OpenMode.ForRead)
            ' The layout dictionary holds every layout, model included, keyed by layout name.
            For Each entry As DBDictionaryEntry In dict
                Dim layoutId As ObjectId = entry.Value
                ' This is an exact, case-sensitive comparison with "Model"; every other key is
                ' treated as a paper-space layout.
                If entry.Key <> "Model" Then
                    Using obj As DBObject = tr.GetObject(layoutId, OpenMode.ForWrite)
                        Dim layoutObjet As Teigha.DatabaseServices.Layout = obj
                        ' Each layout owns a block table record holding the entities that layout
                        ' shows; iterating it yields their ObjectIds.
                        Using btr As BlockTableRecord = tr.GetObject(layoutObjet.BlockTableRecordId, OpenMode.ForRead)
                            For Each objectid As ObjectId In btr
                                Using dbobj As DBObject = tr.GetObject(objectid, OpenMode.ForRead)
                                    Dim str_type_objet As String = ""
                                    Try
                                        str_type_objet = dbobj.GetType().Name 'récupère le nom
                                    Catch
                                    End Try

                                    If str_type_objet = "BlockReference" Then
                                        Using BR_incertion As BlockReference = dbobj
                                            Dim str_nom_bloc As String = ""
                                            ' Names are resolved along three paths. Dynamic blocks
                                            ' go through Str_True_Name_Bloc_Dynamique, and
                                            ' non-dynamic references whose Name contains "*" go
                                            ' through Str_True_Name_Bloc_ANONYME. All others keep
                                            ' Name as is, and both the filter and the grid use
                                            ' this resolved name.
                                            If BR_incertion.IsDynamicBlock = False Then
                                                If BR_incertion.Name.Contains("*") Then
                                                    Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                                                        str_nom_bloc = Class_DRANERO_Teigha.Str_True_Name_Bloc_ANONYME(database, tr, BR_incertion)
                                                    End Using
                                                Else
                                                    str_nom_bloc = BR_incertion.Name

                                                End If

                                            Else
                                                Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                                                    str_nom_bloc = Class_DRANERO_Teigha.Str_True_Name_Bloc_Dynamique(tr, BR_incertion)
                                                End Using

                                            End If
                                            'Vérification si le bloc a importe est valide par rapport a saisis du filtre
                                            If BlocEstValide(str_nom_bloc, Str_name_bloc_a_importer) = True Then
                                                Bool_bloc_valide = True

                                                ' Rows.Add returns the new row's index, which
                                                ' addresses every cell written for this block.
                                                Dim my_index As Integer = DataGridView_Blocs.Rows.Add()
                                                DataGridView_Blocs.Item("DRANERO-DWG", my_index).Value = Str_Name_DWG
                                                DataGridView_Blocs.Item("DRANERO-TYPE", my_index).Value = Form_Plugins_CAD_V2.Type_Importation.ATTRIBUTS_PAPER.ToString

                                                DataGridView_Blocs.Item("DRANERO-NAME_BLOC", my_index).Value = str_nom_bloc
                                                ' The colour index is passed as text to
                                                ' Couleur_en_texte. The colour and layer cells are
                                                ' given a white background.
                                                DataGridView_Blocs.Item("DRANERO-COLOR", my_index).Value = Couleur_en_texte(BR_incertion.Color.ColorIndex.ToString)
                                                DataGridView_Blocs.Item("DRANERO-COLOR", my_index).Style.BackColor = Color.White

                                                DataGridView_Blocs.Item("DRANERO-LAYER", my_index).Value = BR_incertion.Layer.ToString
                                                DataGridView_Blocs.Item("DRANERO-LAYER", my_index).Style.BackColor = Color.White

                                                ' Importer_Information_BOUDING_BOX later compares
                                                ' its handles against the text written here.
                                                DataGridView_Blocs.Item("DRANERO-HANDLE", my_index).Value = BR_incertion.Handle.ToString
                                                DataGridView_Blocs.Item("DRANERO-POSITION_X", my_index).Value = BR_incertion.Position.Coordinate(0)
                                                DataGridView_Blocs.Item("DRANERO-POSITION_Y", my_index).Value = BR_incertion.Position.Coordinate(1)
                                                DataGridView_Blocs.Item("DRANERO-LAYOUT", my_index).Value = layoutObjet.LayoutName
                                                ' Attributes are read last, once the row index
                                                ' exists. The same False and empty-string arguments
                                                ' are used by the unfiltered import.
                                                Importer_Attribut_dans_datagridview(BR_incertion, DataGridView_Blocs, my_index, False, "")
                                            End If

                                        End Using
                                    End If
                                End Using

                            Next
                        End Using
                    End Using
                End If
            Next
            ' Commit is reached only after every layout has been walked without an exception.
            tr.Commit()

        End Using

        ' Lowers the shared flag raised at the start of the method.
        Form_Plugins_CAD_V2.Bool_en_cours_d_importation = False
    End Sub

    Private Function BlocEstValide(ByVal Str_Nom_bloc As String, ByVal Str_Filtre As String) As Boolean
        ' Si le nom du bloc est vide, il n'est jamais valide
        If String.IsNullOrWhiteSpace(Str_Nom_bloc) Then
            Return False
        End If
        ' Si le filtre est vide, on considère que le bloc n'est pas valide
        If String.IsNullOrWhiteSpace(Str_Filtre) Then
            ' An empty or blank filter rejects every block, so the filtered import adds no rows
            ' without a pattern; the _ALL import takes everything instead.
            Return False
        End If

        ' Remplacer les slash par backslash pour homogénéiser les séparateurs
        Str_Filtre = Str_Filtre.Replace("/", "\")
        ' Séparer le filtre par backslash
        Dim tabCondition As String() = Str_Filtre.Split("\"c)

        ' Parcourir chaque condition du filtre
        For Each condition In tabCondition
            ' On enlève les espaces de début et fin
            Dim cond As String = condition.Trim()

            ' Si la condition est vide, on saute (on ne valide pas cette condition)
            If cond = "" Then
                ' Empty parts come from doubled or trailing separators, as in "A//B" or "A/", and
                ' never match anything.
                Continue For
            End If

            ' Cas où la condition commence et se termine par une étoile (ex : *metier*)
            If cond.StartsWith("*") AndAlso cond.EndsWith("*") AndAlso cond.Length > 2 Then
                Dim sousChaine As String = cond.Substring(1, cond.Length - 2)
                If Str_Nom_bloc.IndexOf(sousChaine, StringComparison.OrdinalIgnoreCase) >= 0 Then
                    Return True
                End If

                ' Cas où la condition commence par une étoile (ex : *nom)
            ElseIf cond.StartsWith("*") AndAlso cond.Length > 1 Then
                Dim fin As String = cond.Substring(1)
                If Str_Nom_bloc.EndsWith(fin, StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If

                ' Cas où la condition se termine par une étoile (ex : nom*)
            ElseIf cond.EndsWith("*") AndAlso cond.Length > 1 Then
                ' For "PMP*", debut is "PMP", and "pmp-12" matches because the comparison ignores
                ' case.
                Dim debut As String = cond.Substring(0, cond.Length - 1)
                If Str_Nom_bloc.StartsWith(debut, StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If

            Else
                ' Cas standard : la condition doit correspondre exactement (insensible à la casse)
                If Str_Nom_bloc.Equals(cond, StringComparison.OrdinalIgnoreCase) Then
                    Return True
                End If
            End If
        Next

        ' Aucune condition n'a été validée : le bloc n'est pas valide
        Return False
    End Function

    ''' <summary>
    ''' Uses the same layout walk, name resolution and row layout as the filtered import, but every
    ''' BlockReference in every layout other than "Model" gets a row and no name check is made.
    ''' </summary>
    Public Sub Importer_Datagrdiview_ATTRIBUT_ESPACE_PAPIER_ALL(ByRef DataGridView_Blocs As DataGridView, database As Database, Str_Name_DWG As String)

        Form_Plugins_CAD_V2.Bool_en_cours_d_importation = True
        Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-DWG", True, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-TYPE", True, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-HANDLE", True, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-POSITION_X", True, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-POSITION_Y", True, True)

            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-NAME_BLOC", True, True)

            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-COLOR", False, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-LAYER", False, True)
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-LAYOUT", False, True)

        End Using

        Using tr As Transaction = database.TransactionManager.StartTransaction()
            Dim dict As DBDictionary = tr.GetObject(database.LayoutDictionaryId, OpenMode.ForRead)
            For Each entry As DBDictionaryEntry In dict
                Dim layoutId As ObjectId = entry.Value
                If entry.Key <> "Model" Then
                    Using obj As DBObject = tr.GetObject(layoutId, OpenMode.ForWrite)
                        Dim layoutObjet As Teigha.DatabaseServices.Layout = obj
                        Using btr As BlockTableRecord = tr.GetObject(layoutObjet.BlockTableRecordId, OpenMode.ForRead)
                            For Each objectid As ObjectId In btr
                                Using dbobj As DBObject = tr.GetObject(objectid, OpenMode.ForRead)
                                    Dim str_type_objet As String = ""
                                    Try
                                        str_type_objet = dbobj.GetType().Name 'récupère le nom
                                    Catch
                                    End Try

                                    If str_type_objet = "BlockReference" Then
                                        Using bw As BlockReference = dbobj

                                            Dim Bool_valide As Boolean = True

                                            Dim str_nom_bloc As String = ""
                                            If bw.IsDynamicBlock = False Then
                                                If bw.Name.Contains("*") Then
                                                    Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                                                        str_nom_bloc = Class_DRANERO_Teigha.Str_True_Name_Bloc_ANONYME(database, tr, bw)
                                                    End Using
                                                Else
                                                    str_nom_bloc = bw.Name

                                                End If

                                            Else
                                                Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                                                    str_nom_bloc = Class_DRANERO_Teigha.Str_True_Name_Bloc_Dynamique(tr, bw)
                                                End Using

                                            End If
                                            ' A row is added even when the resolved name is empty,
                                            ' whereas the filtered import rejects blank names
                                            ' through BlocEstValide.
                                            Dim my_index As Integer = DataGridView_Blocs.Rows.Add()
                                            DataGridView_Blocs.Item("DRANERO-DWG", my_index).Value = Str_Name_DWG
                                            DataGridView_Blocs.Item("DRANERO-TYPE", my_index).Value = Form_Plugins_CAD_V2.Type_Importation.ATTRIBUTS_PAPER.ToString
                                            DataGridView_Blocs.Item("DRANERO-NAME_BLOC", my_index).Value = str_nom_bloc
                                            DataGridView_Blocs.Item("DRANERO-COLOR", my_index).Value = Couleur_en_texte(bw.Color.ColorIndex.ToString)
                                            DataGridView_Blocs.Item("DRANERO-COLOR", my_index).Style.BackColor = Color.White

                                            DataGridView_Blocs.Item("DRANERO-LAYER", my_index).Value = bw.Layer.ToString
                                            DataGridView_Blocs.Item("DRANERO-LAYER", my_index).Style.BackColor = Color.White

                                            DataGridView_Blocs.Item("DRANERO-HANDLE", my_index).Value = bw.Handle.ToString
                                            DataGridView_Blocs.Item("DRANERO-POSITION_X", my_index).Value = bw.Position.Coordinate(0)
                                            DataGridView_Blocs.Item("DRANERO-POSITION_Y", my_index).Value = bw.Position.Coordinate(1)
                                            DataGridView_Blocs.Item("DRANERO-LAYOUT", my_index).Value = layoutObjet.LayoutName
                                            Importer_Attribut_dans_datagridview(bw, DataGridView_Blocs, my_index, False, "")

                                        End Using
                                    End If
                                End Using

                            Next
                        End Using
                    End Using
                End If
            Next
            ' Commit ends the transaction once all layouts have been read.
            tr.Commit()

        End Using

        Form_Plugins_CAD_V2.Bool_en_cours_d_importation = False
    End Sub

#End Region
#Region "LISTE PRESENTATION"
    ''' <summary>
    ''' Adds one row per paper-space layout, optionally limited to those the user ticks in a
    ''' Dialog_Choix. Each row stores the layout's TabOrder, name, handle, the drawing name and the
    ''' LAYOUT type.
    ''' </summary>
    Public Sub Liste_Layout_dans_DATAGRIDVIEW(ByRef MyDatagridview As DataGridView, ByRef db As Database, Str_Nom_DWG As String, Bool_proposer_fenetre As Boolean)

        ' Nothing is shown or written when no database is given.
        If (db = Nothing) = False Then

            Dim frm_liste_layer_import As New Dialog_Choix(Lang.R("Merci de sélectionner vos présentations"))
            Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                ' The check list is filled even when the dialog is not shown. Its item texts are
                ' later compared with the layout dictionary keys, so a layout is kept only if its
                ' key equals an item exactly.
                Class_DRANERO_Teigha.Liste_Layer_BD_dans_Checklistbox(frm_liste_layer_import.CheckedListBox_liste, db)

            End Using

            If Bool_proposer_fenetre = True Then
                Dim resultat_fenetre_importation As DialogResult = frm_liste_layer_import.ShowDialog()
                ' Cancelling returns before any column is added, leaving the grid untouched.
                If resultat_fenetre_importation <> DialogResult.OK Then
                    Exit Sub
                End If

            End If
            Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                Class_DRANERO_Teigha.Ajouter_colonne_datagridview(MyDatagridview, "DRANERO-DWG", True, True)

                Class_DRANERO_Teigha.Ajouter_colonne_datagridview(MyDatagridview, "DRANERO-TYPE", True, True)

                Class_DRANERO_Teigha.Ajouter_colonne_datagridview(MyDatagridview, "DRANERO-HANDLE", True, True)

                Class_DRANERO_Teigha.Ajouter_colonne_datagridview(MyDatagridview, "DRANERO-LAYOUT", False, True)

                Class_DRANERO_Teigha.Ajouter_colonne_datagridview(MyDatagridview, "DRANERO-ORDER_LAYOUT", True, True)

            End Using
            ' Only reads happen here, and the transaction is disposed without a Commit.
            Using transaction As Transaction = db.TransactionManager.StartTransaction()
                Using layoutDictionary As DBDictionary = db.LayoutDictionaryId.GetObject(OpenMode.ForRead)
                    For Each entry As DBDictionaryEntry In layoutDictionary
                        ' Obtenir l'ID du layout
                        Dim layoutId As ObjectId = entry.Value
                        Using db.TransactionManager

                            ' Ouvrir le layout en tant que DBObject pour accéder à ses propriétés
                            Using layoutObj As DBObject = transaction.GetObject(layoutId, OpenMode.ForRead)
                                ' Convertir l'objet en Layout pour accéder aux propriétés du layout
                                Dim layoutObjet As Teigha.DatabaseServices.Layout = layoutObj
                                ' Ajouter le nom et l'ordre de tri du layout
                                If entry.Key.ToUpper.Contains("MODEL") = False Then
                                    ' Reached only for keys whose upper-case form lacks MODEL, a
                                    ' broader rule than the exact "Model" test of the attribute
                                    ' imports. For example, a layout named "Modele A" is skipped
                                    ' here but imported there.
                                    Dim Bool_fenetre_importation As Boolean = False
                                    If Bool_proposer_fenetre = True Then
                                        ' Scans the check list for this layout name: a checked
                                        ' match keeps the layout, while an unchecked match stops
                                        ' the scan. If no item matches, the layout is left out.
                                        For i = 0 To frm_liste_layer_import.CheckedListBox_liste.Items.Count - 1
                                            If frm_liste_layer_import.CheckedListBox_liste.Items(i) = entry.Key Then
                                                If frm_liste_layer_import.CheckedListBox_liste.GetItemChecked(i) = True Then
                                                    Bool_fenetre_importation = True
                                                Else
                                                    Exit For
                                                End If
                                            End If

                                        Next
                                    Else
                                        ' Without the dialog, every layout that passes the MODEL
                                        ' test is kept.
                                        Bool_fenetre_importation = True

                                    End If
                                    If Bool_fenetre_importation = True Then
                                        Dim Int_index As Integer = MyDatagridview.Rows.Add()
                                        ' TabOrder is stored as read, giving the layout's position
                                        ' among the drawing tabs.
                                        MyDatagridview.Item("DRANERO-ORDER_LAYOUT", Int_index).Value = layoutObjet.TabOrder
                                        MyDatagridview.Item("DRANERO-LAYOUT", Int_index).Value = entry.Key
                                        MyDatagridview.Item("DRANERO-LAYOUT", Int_index).Style.BackColor = Color.White

                                        ' The handle stored is that of the Layout object itself,
                                        ' not of its block table record or of any block reference.
                                        MyDatagridview.Item("DRANERO-HANDLE", Int_index).Value = layoutObj.Handle.ToString
                                        MyDatagridview.Item("DRANERO-DWG", Int_index).Value = Str_Nom_DWG
                                        MyDatagridview.Item("DRANERO-TYPE", Int_index).Value = Form_Plugins_CAD_V2.Type_Importation.LAYOUT.ToString
                                    End If

                                End If
                            End Using
                        End Using
                    Next
                End Using
            End Using
        End If
    End Sub
#End Region


End Class
