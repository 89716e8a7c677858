' Builds paper-space sheets (layouts) in a Teigha drawing database from two template sheets,
' MODEL-LANDSCAPE and MODEL-PORTRAIT. Creation_modele_presentation brings those templates in from
' a DWG in the application's Resources folder and deletes every other paper sheet.
' Création_une_presentation then copies whichever template matches the bounding box's shape under
' a new name, and fits that sheet's viewports to the box. The fitting is done in separate
' transactions, each committed before the next starts. Each pass finds the sheet again by scanning
' the layout dictionary for its name, so the templates must exist before a sheet is created.
Imports System.IO
Imports System.Windows.Forms
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Runtime

Partial Public Class Class_DRANERO_Teigha
    Implements IDisposable

#Region "FOLIO"
    ''' <summary>
    ''' Bounding_bloc must hold at least four values in the order Xmin, Ymin, Xmax, Ymax, or
    ''' indexing throws. Int_pourcentage is the share of the viewport the box fills: 100 fits it
    ''' edge to edge, 90 leaves a margin. The sheet is first copied, then three passes run: a
    ''' plot-settings pass, a pass that centres the viewports, and a pass that scales them.
    ''' </summary>
    Public Sub Création_une_presentation(db As Teigha.DatabaseServices.Database, ByRef lm As Teigha.DatabaseServices.LayoutManager, Str_Nom_Folio As String, Bounding_bloc() As Double, Int_pourcentage As Integer)
        ' Declaration des variables
        Dim TEMP_Xmin_bloc As Double = Bounding_bloc(0)
        Dim TEMP_Ymin_bloc As Double = Bounding_bloc(1)
        Dim TEMP_Xmax_bloc As Double = Bounding_bloc(2)
        Dim TEMP_Ymax_bloc As Double = Bounding_bloc(3)
        ' Math.Abs makes the orientation test independent of which corner comes first.
        Dim largeur As Double = Math.Abs(TEMP_Xmax_bloc - TEMP_Xmin_bloc)
        Dim hauteur As Double = Math.Abs(TEMP_Ymax_bloc - TEMP_Ymin_bloc)
        ' Ties count as landscape. For example, a box from (0,0) to (420,297) gives largeur 420
        ' and hauteur 297, so isLandscape is True and MODEL-LANDSCAPE is copied.
        Dim isLandscape As Boolean = largeur >= hauteur
        Dim modelLayoutName As String = If(isLandscape, "MODEL-LANDSCAPE", "MODEL-PORTRAIT")

        ' CopyLayout also copies the entities the template sheet owns, including its viewports,
        ' which the later passes adjust.
        Try
            ' Copie du layout modèle, incluant le contenu qu'il contient
            lm.CopyLayout(modelLayoutName, Str_Nom_Folio)
        Catch ex As Teigha.Runtime.Exception
            ' If the template is absent, or the new name cannot be used, the user sees the message
            ' and the method returns before any transaction starts, so no sheet is changed.
            MsgBox(Lang.R("Présentation modèle introuvable (") & modelLayoutName & ") : " & ex.Message)
            Exit Sub
        End Try

        ' First pass: opens the new sheet for write and fetches the plot settings validator for
        ' it. Its own transaction is committed before the viewport passes begin.
        Using TR = db.TransactionManager.StartTransaction()
            Using layouts As DBDictionary =
                            db.LayoutDictionaryId.
                            GetObject(OpenMode.ForRead, False, True)
                Dim entry As DBDictionaryEntry
                For Each entry In layouts
                    ' Only the entry whose key equals the requested sheet name is processed; other
                    ' sheets are left alone.
                    If entry.Key = Str_Nom_Folio Then
                        Dim largeur_modifie As Double = Math.Abs(TEMP_Xmax_bloc - TEMP_Xmin_bloc)
                        Dim hauteur_modifie As Double = Math.Abs(TEMP_Ymax_bloc - TEMP_Ymin_bloc)
                        Dim CenterX = (TEMP_Xmin_bloc + TEMP_Xmax_bloc) / 2
                        Dim CenterY = (TEMP_Ymin_bloc + TEMP_Ymax_bloc) / 2
                        Dim ViewCenter = New Teigha.Geometry.Point2d(CenterX, CenterY)
                        Dim LayoutId As Teigha.DatabaseServices.ObjectId
                        LayoutId = entry.Value

                        Using LayoutOpened As Teigha.DatabaseServices.DBObject =
                                    TR.GetObject(LayoutId, OpenMode.ForWrite, False, True)
                            Using lud As Teigha.DatabaseServices.Layout = LayoutOpened
                                ' Validation
                                Dim psv As PlotSettingsValidator
                                Try
                                    ' Any failure while fetching the validator is swallowed by the
                                    ' bare Catch, so this pass never stops the method.
                                    psv = PlotSettingsValidator.Current

                                    If isLandscape Then
                                    Else
                                    End If
                                Catch
                                End Try
                            End Using
                        End Using
                    End If
                Next
            End Using
            ' Committed even when no entry matched, since nothing else was opened for write.
            TR.Commit()
        End Using
        ' REGLAGE DU CENTRE DU CADRE POUR LA CAMERA

        'Démarrage de la transaction
        Using tr = db.TransactionManager.StartTransaction()
            'Accès au "layout dictionary"
            Dim layoutDictionaryId As Teigha.DatabaseServices.ObjectId =
                        db.LayoutDictionaryId

            'Ouverture en lecture
            Using layoutDictionary As Teigha.DatabaseServices.DBDictionary =
                        layoutDictionaryId.GetObject(OpenMode.ForRead, False, True)

                ' Second pass: pans every viewport found on the new sheet so its view centre is
                ' the centre of the bounding box.
                Dim entry As Teigha.DatabaseServices.DBDictionaryEntry
                For Each entry In layoutDictionary
                    If entry.Key = Str_Nom_Folio Then
                        Dim layoutId As Teigha.DatabaseServices.ObjectId = entry.Value

                        'Accès au BlockTableRecord associé au layout
                        Using tm As TransactionManager = db.TransactionManager
                            Using layoutOpened As _
                                        Teigha.DatabaseServices.DBObject = tr.GetObject(layoutId,
                                        OpenMode.ForWrite, False, True)
                                Using lud As Teigha.DatabaseServices.Layout = layoutOpened
                                    Using btr As BlockTableRecord =
                                        lud.BlockTableRecordId.
                                        GetObject(OpenMode.ForWrite, False, True)
                                        ' Walks every entity owned by the sheet's block table
                                        ' record. Each one is opened for write, but only viewports
                                        ' are changed.
                                        Using enger As BlockTableRecordEnumerator = btr.GetEnumerator()

                                            While enger.MoveNext()
                                                Dim id As Teigha.DatabaseServices.ObjectId = enger.Current
                                                Using ent As DBObject = tr.GetObject(id, OpenMode.ForWrite,
                                                False, True)

                                                    ' Starts empty so that an entity whose type name
                                                    ' cannot be read fails the Viewport test and is
                                                    ' skipped.
                                                    Dim typeEnumerator As String = ""

                                                    Try
                                                        typeEnumerator = ent.GetType().Name
                                                    Catch

                                                    End Try
                                                    ' The test compares the runtime class name exactly,
                                                    ' so only objects whose class is named Viewport are
                                                    ' handled. Every matching viewport on the sheet gets
                                                    ' the same centre.
                                                    If typeEnumerator = "Viewport" Then

                                                        Using vp As Viewport = CType(ent, Viewport)
                                                            Dim TEMP_ROTATION As Teigha.Geometry.Matrix3d
                                                            ' The rotation matrix is built only for portrait
                                                            ' sheets. It is taken about the viewport's own
                                                            ' centre point.
                                                            If Not isLandscape Then
                                                                'ok dans la version A3
                                                                TEMP_ROTATION = Teigha.Geometry.Matrix3d.Rotation _
                                                                (Math.PI / 2, Teigha.Geometry.Vector3d.ZAxis, vp.CenterPoint)
                                                            End If

                                                            Try
                                                                ' The viewport is unlocked before its view is
                                                                ' changed and is left unlocked afterwards.
                                                                vp.Locked = False

                                                                ' Midpoint of the box: for (0,0) to (420,297) this
                                                                ' gives (210, 148.5).
                                                                Dim x = (TEMP_Xmin_bloc + TEMP_Xmax_bloc) / 2
                                                                Dim y = (TEMP_Ymin_bloc + TEMP_Ymax_bloc) / 2

                                                                Dim fhi As New Teigha.Geometry.Point2d(x, y)
                                                                vp.ViewCenter = fhi
                                                            Catch ex As Teigha.Runtime.Exception
                                                                ' An error on one viewport is shown to the user and
                                                                ' the loop moves on to the next entity. The
                                                                ' transaction is still committed.
                                                                MsgBox(ex.Message)
                                                            End Try
                                                        End Using
                                                    End If
                                                End Using
                                            End While
                                        End Using
                                    End Using
                                End Using
                            End Using
                            ' The commit sits inside the matched-entry branch, so this transaction
                            ' is committed only when the sheet name was found.
                            tr.Commit()
                        End Using
                    End If
                Next
            End Using
        End Using


        ' Third pass: sets each viewport's CustomScale so the whole bounding box fits inside it,
        ' shrunk by Int_pourcentage.
        Using tr = db.TransactionManager.StartTransaction()
            'Accès au "layout dictionary"
            Dim layoutDictionaryId As Teigha.DatabaseServices.ObjectId =
                        db.LayoutDictionaryId

            'Ouverture en lecture
            Using layoutDictionary As Teigha.DatabaseServices.DBDictionary =
                        layoutDictionaryId.GetObject(OpenMode.ForRead, False, True)

                For Each entry As Teigha.DatabaseServices.DBDictionaryEntry In layoutDictionary
                    If entry.Key = Str_Nom_Folio Then
                        Dim layoutId As Teigha.DatabaseServices.ObjectId = entry.Value

                        'Accès au BlockTableRecord associé au layout
                        Using tm As TransactionManager = db.TransactionManager
                            Using layoutOpened As _
                                            Teigha.DatabaseServices.DBObject = tr.GetObject(layoutId,
                                            OpenMode.ForWrite, False, True)
                                Using lud As Teigha.DatabaseServices.Layout = layoutOpened
                                    Using btr As BlockTableRecord = lud.BlockTableRecordId.GetObject(OpenMode.ForWrite, False, True)

                                        Using enger As BlockTableRecordEnumerator = btr.GetEnumerator()

                                            While enger.MoveNext()
                                                Dim id As ObjectId = enger.Current
                                                Using ent As DBObject = tr.GetObject(id, OpenMode.ForWrite, False, True)

                                                    Dim typeEnumerator As String = ""

                                                    Try
                                                        typeEnumerator = ent.GetType().Name
                                                    Catch
                                                    End Try

                                                    ' Same exact class-name test as the centring pass,
                                                    ' so the scale goes to the same set of viewports.
                                                    If typeEnumerator = "Viewport" Then
                                                        Using vp As Viewport = CType(ent, Viewport)
                                                            Try
                                                                vp.Locked = False
                                                                Dim actualheight As Double = vp.Height
                                                                Dim actualwidth As Double = vp.Width

                                                                ' desiredheight holds the box's X extent and
                                                                ' desiredwidth its Y extent. heightScale therefore
                                                                ' compares widths and widthScale compares heights.
                                                                ' No Math.Abs is applied here, so these lines assume
                                                                ' Xmax > Xmin and Ymax > Ymin.
                                                                Dim desiredheight As Double = TEMP_Xmax_bloc - TEMP_Xmin_bloc
                                                                Dim desiredwidth As Double = TEMP_Ymax_bloc - TEMP_Ymin_bloc
                                                                'Calculate our scales
                                                                Dim heightScale As Double = actualwidth / desiredheight
                                                                ' Each ratio is paper size over model size, per
                                                                ' axis. A zero extent makes that ratio Infinity
                                                                ' rather than throwing, so the other axis decides.
                                                                Dim widthScale As Double = actualheight / desiredwidth
                                                                Dim Pct_scale_position As Double = CDbl(Int_pourcentage) / 100 ' Pourcentage (passé en paramètres)
                                                                ' The smaller ratio is the one at which both axes
                                                                ' fit. Example: a 400 by 277 viewport and a 420 by
                                                                ' 297 box give 0.952 and 0.933. The smaller is
                                                                ' 0.933, and at 90 percent it becomes 0.840, which
                                                                ' draws the box about 353 by 249 inside the
                                                                ' viewport.
                                                                If heightScale < widthScale Then
                                                                    vp.CustomScale = heightScale * Pct_scale_position
                                                                Else
                                                                    vp.CustomScale = widthScale * Pct_scale_position
                                                                End If
                                                            Catch ex As Teigha.Runtime.Exception
                                                                MsgBox(ex.Message)
                                                            End Try
                                                        End Using
                                                    End If
                                                End Using
                                            End While


                                        End Using

                                    End Using
                                End Using
                            End Using
                            ' As in the centring pass, this commit only runs when a layout with
                            ' the requested name was found.
                            tr.Commit()
                        End Using
                    End If
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Copies the landscape or portrait template sheet under Str_Nom_Folio, then runs the same three
    ''' passes as Création_une_presentation.
    ''' </summary>
    Public Sub ARCHIVE_Création_une_presentation(db As Database, ByRef lm As LayoutManager, Str_Nom_Folio As String, Bounding_bloc() As Double, Int_pourcentage As Integer)

        ' Declaration des variables
        Dim Booleanl_landscape As Boolean = Math.Abs(Bounding_bloc(2) - Bounding_bloc(0)) >= Math.Abs(Bounding_bloc(3) - Bounding_bloc(1))

        ' The template is chosen from the raw bounds before the new sheet exists. A missing
        ' template or an unusable name ends the method here.
        Try
            lm.CopyLayout(If(Booleanl_landscape, "MODEL-LANDSCAPE", "MODEL-PORTRAIT"), Str_Nom_Folio)
        Catch ex As Teigha.Runtime.Exception
            MsgBox(Lang.R("Présentation MODEL introuvable ") & ex.Message)
            Exit Sub
        End Try

        Using tr = db.TransactionManager.StartTransaction()
            Using layouts As DBDictionary =
                            db.LayoutDictionaryId.
                            GetObject(OpenMode.ForRead, False, True)
                Dim entry As DBDictionaryEntry
                For Each entry In layouts
                    If entry.Key = Str_Nom_Folio Then
                        Dim TEMP_Xmin_bloc As Double = Bounding_bloc(0)
                        Dim TEMP_Ymin_bloc As Double = Bounding_bloc(1)
                        Dim TEMP_Xmax_bloc As Double = Bounding_bloc(2)
                        Dim TEMP_Ymax_bloc As Double = Bounding_bloc(3)
                        Dim largeur_modifie As Double = Math.Abs(TEMP_Xmax_bloc - TEMP_Xmin_bloc)
                        Dim hauteur_modifie As Double = Math.Abs(TEMP_Ymax_bloc - TEMP_Ymin_bloc)


                        ' This recomputes the same comparison from the same bounds, so the
                        ' orientation cannot differ from the one used to pick the template.
                        Booleanl_landscape = largeur_modifie >= hauteur_modifie
                        Dim CenterX = (TEMP_Xmin_bloc + TEMP_Xmax_bloc) / 2
                        Dim CenterY = (TEMP_Ymin_bloc + TEMP_Ymax_bloc) / 2
                        Dim ViewCenter = New Teigha.Geometry.Point2d(CenterX, CenterY)

                        Dim LayoutId As Teigha.DatabaseServices.ObjectId
                        LayoutId = entry.Value

                        Using LayoutOpened As DBObject =
                                    tr.GetObject(LayoutId, OpenMode.ForWrite, False, True)
                            Using lud As Teigha.DatabaseServices.Layout = LayoutOpened
                                ' Validation
                                Dim psv As PlotSettingsValidator
                                Try
                                    ' The validator is fetched, but any exception is swallowed, so
                                    ' this pass always lets the viewport passes run.
                                    psv = PlotSettingsValidator.Current

                                    If Booleanl_landscape Then
                                    Else
                                    End If
                                Catch
                                End Try
                            End Using
                        End Using
                    End If
                Next
            End Using
            tr.Commit()
        End Using


        ' REGLAGE DU CENTRE DU CADRE POUR LA CAMERA

        'Démarrage de la transaction
        Using tr = db.TransactionManager.StartTransaction()
            'Accès au "layout dictionary"
            Dim layoutDictionaryId As Teigha.DatabaseServices.ObjectId =
                        db.LayoutDictionaryId

            'Ouverture en lecture
            Using layoutDictionary As Teigha.DatabaseServices.DBDictionary =
                        layoutDictionaryId.GetObject(OpenMode.ForRead, False, True)

                Dim entry As Teigha.DatabaseServices.DBDictionaryEntry
                For Each entry In layoutDictionary
                    If entry.Key = Str_Nom_Folio Then
                        Dim layoutId As Teigha.DatabaseServices.ObjectId = entry.Value

                        'Accès au BlockTableRecord associé au layout
                        Using tm As TransactionManager = db.TransactionManager
                            Using layoutOpened As _
                                        Teigha.DatabaseServices.DBObject = tr.GetObject(layoutId,
                                        OpenMode.ForWrite, False, True)
                                Using lud As Teigha.DatabaseServices.Layout = layoutOpened
                                    Using btr As BlockTableRecord =
                                        lud.BlockTableRecordId.
                                        GetObject(OpenMode.ForWrite, False, True)
                                        Using enger As BlockTableRecordEnumerator = btr.GetEnumerator()

                                            While enger.MoveNext()
                                                Dim id As Teigha.DatabaseServices.ObjectId = enger.Current
                                                Using ent As DBObject = tr.GetObject(id, OpenMode.ForWrite,
                                                False, True)

                                                    Dim typeEnumerator As String = ""

                                                    Try
                                                        typeEnumerator = ent.GetType().Name
                                                    Catch

                                                    End Try

                                                    ' The bounds are re-read from the array for each
                                                    ' entity. Their values are the same every time, so
                                                    ' every viewport gets the same centre.
                                                    Dim TEMP_Xmin_bloc As Double = Bounding_bloc(0)
                                                    Dim TEMP_Ymin_bloc As Double = Bounding_bloc(1)
                                                    Dim TEMP_Xmax_bloc As Double = Bounding_bloc(2)
                                                    Dim TEMP_Ymax_bloc As Double = Bounding_bloc(3)
                                                    If typeEnumerator = "Viewport" Then

                                                        ' The viewport is unlocked and panned to the box
                                                        ' midpoint exactly as in Création_une_presentation.
                                                        ' Errors are shown and the loop continues.
                                                        Using vp As Viewport = CType(ent, Viewport)
                                                            Try
                                                                vp.Locked = False

                                                                Dim x = (TEMP_Xmin_bloc + TEMP_Xmax_bloc) / 2
                                                                Dim y = (TEMP_Ymin_bloc + TEMP_Ymax_bloc) / 2

                                                                Dim fhi As New Teigha.Geometry.Point2d(x, y)
                                                                vp.ViewCenter = fhi
                                                            Catch ex As Teigha.Runtime.Exception
                                                                MsgBox(ex.Message)
                                                            End Try
                                                        End Using


                                                    End If
                                                End Using
                                            End While
                                        End Using
                                    End Using
                                End Using
                            End Using
                            ' Committed only inside the branch for the matching sheet name.
                            tr.Commit()
                        End Using
                    End If
                Next
            End Using
        End Using


        Using tr = db.TransactionManager.StartTransaction()
            'Accès au "layout dictionary"
            Dim layoutDictionaryId As Teigha.DatabaseServices.ObjectId =
                        db.LayoutDictionaryId

            'Ouverture en lecture
            Using layoutDictionary As Teigha.DatabaseServices.DBDictionary =
                        layoutDictionaryId.GetObject(OpenMode.ForRead, False, True)

                For Each entry As Teigha.DatabaseServices.DBDictionaryEntry In layoutDictionary
                    If entry.Key = Str_Nom_Folio Then
                        Dim layoutId As Teigha.DatabaseServices.ObjectId = entry.Value

                        'Accès au BlockTableRecord associé au layout
                        Using tm As TransactionManager = db.TransactionManager
                            Using layoutOpened As _
                                            Teigha.DatabaseServices.DBObject = tr.GetObject(layoutId,
                                            OpenMode.ForWrite, False, True)
                                Using lud As Teigha.DatabaseServices.Layout = layoutOpened
                                    Using btr As BlockTableRecord = lud.BlockTableRecordId.GetObject(OpenMode.ForWrite, False, True)

                                        Using enger As BlockTableRecordEnumerator = btr.GetEnumerator()

                                            While enger.MoveNext()
                                                Dim id As ObjectId = enger.Current
                                                Using ent As DBObject = tr.GetObject(id, OpenMode.ForWrite, False, True)

                                                    Dim typeEnumerator As String = ""

                                                    Try
                                                        typeEnumerator = ent.GetType().Name
                                                    Catch
                                                    End Try

                                                    Dim TEMP_Xmin_bloc As Double = Bounding_bloc(0)
                                                    Dim TEMP_Ymin_bloc As Double = Bounding_bloc(1)
                                                    Dim TEMP_Xmax_bloc As Double = Bounding_bloc(2)
                                                    Dim TEMP_Ymax_bloc As Double = Bounding_bloc(3)
                                                    If typeEnumerator = "Viewport" Then
                                                        Using vp As Viewport = CType(ent, Viewport)
                                                            Try
                                                                vp.Locked = False
                                                                Dim x = (TEMP_Xmin_bloc + TEMP_Xmax_bloc) / 2
                                                                Dim y = (TEMP_Ymin_bloc + TEMP_Ymax_bloc) / 2
                                                                ' The centre point is built here, but only
                                                                ' CustomScale is assigned in this pass.
                                                                Dim fhi As New Teigha.Geometry.Point2d(x, y)
                                                                Dim actualheight As Double = vp.Height
                                                                Dim actualwidth As Double = vp.Width

                                                                Dim desiredheight As Double = TEMP_Xmax_bloc - TEMP_Xmin_bloc
                                                                Dim desiredwidth As Double = TEMP_Ymax_bloc - TEMP_Ymin_bloc
                                                                'Calculate our scales
                                                                Dim heightScale As Double = desiredheight / actualwidth
                                                                Dim widthScale As Double = desiredwidth / actualheight
                                                                ' These reciprocals are the values used below:
                                                                ' viewport size over box extent, the same ratios
                                                                ' Création_une_presentation uses. For example, a
                                                                ' viewport width of 400 and a box X extent of 420
                                                                ' give 0.952.
                                                                heightScale = actualwidth / desiredheight
                                                                widthScale = actualheight / desiredwidth
                                                                Dim Pct_scale_position As Double = CDbl(Int_pourcentage) / 100 ' Pourcentage (passé en paramètres)
                                                                ' The smaller ratio times Int_pourcentage/100 keeps
                                                                ' the whole box inside the viewport. At 100 the box
                                                                ' touches the tighter pair of edges.
                                                                If heightScale < widthScale Then
                                                                    vp.CustomScale = heightScale * Pct_scale_position
                                                                Else
                                                                    vp.CustomScale = widthScale * Pct_scale_position
                                                                End If
                                                            Catch ex As Teigha.Runtime.Exception
                                                                MsgBox(ex.Message)
                                                            End Try
                                                        End Using
                                                    End If
                                                End Using
                                            End While
                                        End Using
                                    End Using
                                End Using
                            End Using
                            ' Commits the scale changes once the named sheet has been processed.
                            tr.Commit()
                        End Using
                    End If
                Next
            End Using
        End Using
    End Sub
#End Region


    ''' <summary>
    ''' Imports the two template sheets from a DWG next to the application into db, then deletes
    ''' every paper sheet in db whose name is not one of the templates. Model is always kept. It
    ''' must run before Création_une_presentation, which copies these templates.
    ''' </summary>
    Public Sub Creation_modele_presentation(ByRef db As Database, ByRef lm As LayoutManager)
        ' The path is relative to the executable's folder. If the file is missing, ReadDwgFile
        ' throws, nothing here catches it, and the exception reaches the caller before db is
        ' touched.
        Dim PathTemplate As String = IO.Path.Combine(Application.StartupPath, "Resources\BLOCS_PLUGINS_CAD.dwg")
        ' The set ignores case, so "model-landscape" in either drawing counts as a template, both
        ' when cloning and when choosing what to delete.
        Dim targetLayouts As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"MODEL-LANDSCAPE", "MODEL-PORTRAIT"}
        ' Created as an empty database with no document, so ReadDwgFile can fill it with the
        ' template drawing.
        Dim src As New Database(False, True)
        src.ReadDwgFile(PathTemplate, IO.FileShare.Read, True, "")

        Using tr = src.TransactionManager.StartTransaction()
            Dim srcLayoutDict = CType(tr.GetObject(src.LayoutDictionaryId, OpenMode.ForRead, False, True), DBDictionary)
            Dim idsToClone As New ObjectIdCollection()
            For Each entry As DBDictionaryEntry In srcLayoutDict
                ' Each source layout is opened read-only to read its name. Only names in
                ' targetLayouts pass the test below, so Model is never cloned.
                Dim srcLayout = CType(tr.GetObject(entry.Value, OpenMode.ForRead, False, True), Teigha.DatabaseServices.Layout)
                Dim nm As String = srcLayout.LayoutName
                If targetLayouts.Contains(nm) AndAlso Not nm.Equals("Model", StringComparison.OrdinalIgnoreCase) Then
                    ' The sheet's block table record is collected, so what is cloned is that
                    ' record together with the entities it owns.
                    idsToClone.Add(srcLayout.BlockTableRecordId)
                End If
            Next
            ' When the template drawing has neither sheet, no cloning happens and the deletion
            ' pass still runs.
            If idsToClone.Count > 0 Then
                Dim map As New IdMapping()
                ' Replace means a record of the same name already in db's block table is
                ' overwritten by the template's copy rather than kept.
                src.WblockCloneObjects(idsToClone, db.BlockTableId, map, DuplicateRecordCloning.Replace, False)
            End If
            ' Commits the read-only transaction on the source database; nothing in src was
            ' modified.
            tr.Commit()
        End Using

        Using tr2 = db.TransactionManager.StartTransaction()
            Dim dbLayoutDict = CType(tr2.GetObject(db.LayoutDictionaryId, OpenMode.ForRead, False, True), DBDictionary)
            ' Names are gathered first and deleted after the loop, so the dictionary is not
            ' changed while it is being enumerated.
            Dim toDelete As New List(Of String)
            For Each entry As DBDictionaryEntry In dbLayoutDict
                Dim nm As String = entry.Key
                ' Model is skipped explicitly because it is not in targetLayouts and would
                ' otherwise be deleted.
                If nm.Equals("Model", StringComparison.OrdinalIgnoreCase) Then Continue For
                If Not targetLayouts.Contains(nm) Then toDelete.Add(nm)
            Next
            For Each nm As String In toDelete
                Try
                    ' A sheet that cannot be deleted is left in place without any message, and the
                    ' loop goes on with the remaining names.
                    lm.DeleteLayout(nm)
                Catch
                End Try
            Next
            tr2.Commit()
        End Using

        ' The source database is released only after both passes. The cloned records now belong to
        ' db.
        src.Dispose()
    End Sub

    ''' <summary>
    ''' Renames the first listed sheet to DRANERO-TEMP-SAVE, then deletes every sheet except Model and
    ''' that one.
    ''' </summary>
    Public Sub ARCHIVE_Creation_modele_presentation(ByRef db As Database, ByRef lm As LayoutManager)

        'Renommage de presentation
        Dim Liste_pres As New ComboBox()
        ' A separate instance is created only to fill Liste_pres.Items with the sheet names read
        ' from db. It is disposed straight away, and the ComboBox serves only as a list here.
        Using test As New Class_DRANERO_Teigha()
            test.Liste_Layout_dans_Combobox(Liste_pres, db)
        End Using

        ' The loop exits on its first pass, so it just sets Text to Items(0). An empty list leaves
        ' Text empty, and the rename below then tries an empty name.
        Dim longueur_table As Integer = Liste_pres.Items.Count - 1
        For i As Integer = 0 To longueur_table
            Liste_pres.Text = Liste_pres.Items(i)
            Exit For
        Next

        Try
            ' A failed rename is ignored, yet the next line still treats DRANERO-TEMP-SAVE as the
            ' sheet to keep.
            lm.RenameLayout(Liste_pres.Text, "DRANERO-TEMP-SAVE")
        Catch ex As Teigha.Runtime.Exception
        End Try
        ' From here on, Liste_pres.Text names the one paper sheet the deletion loop keeps.
        Liste_pres.Text = "DRANERO-TEMP-SAVE"

        'Efface présentation
        Using tr = db.TransactionManager.StartTransaction()
            ' The dictionary is only read while the names are collected. Deletion goes through lm
            ' after the loop, so the enumeration is not disturbed.
            Using lays As DBDictionary = db.LayoutDictionaryId.GetObject(OpenMode.ForWrite, False, True)
                ' VB array bounds are inclusive, so this has lays.Count + 1 slots. Every slot not
                ' filled stays Nothing.
                Dim ReadLayout(lays.Count) As String
                Dim Compt As Integer = 0
                'Réccupérations noms des layout
                For Each entry As DBDictionaryEntry In lays

                    Dim idEntry As ObjectId = entry.Value

                    ' Model is matched without regard to case, but the kept sheet must match
                    ' DRANERO-TEMP-SAVE exactly.
                    If entry.Key.ToUpper = "MODEL" Then

                    ElseIf entry.Key = Liste_pres.Text Then

                    Else

                        ' Compt only advances for sheets to delete, so those names fill the array
                        ' from slot 0 with no gaps.
                        ReadLayout(Compt) = entry.Key

                        Compt += 1
                    End If
                Next

                'Suppression des presentations paper 
                For Li As Integer = 0 To UBound(ReadLayout)
                    ' In VB, Nothing compares equal to "", so unfilled slots fail this test and
                    ' are skipped.
                    If ReadLayout(Li) <> "" Then
                        Try
                            lm.DeleteLayout(ReadLayout(Li))
                        Catch ex As Teigha.Runtime.Exception
                            ' A failed deletion is shown to the user, and the loop continues with
                            ' the next name.
                            MsgBox(ex.Message)
                        End Try
                    End If

                Next
            End Using

            ' Committed after all deletions have been attempted, whether or not any of them
            ' failed.
            tr.Commit()
        End Using

    End Sub


End Class
