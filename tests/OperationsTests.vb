Imports System.Globalization
Imports System.Threading
Imports Newtonsoft.Json.Linq
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.Colors
Imports Plugins_CAD_V2

' Les opérations de dessin de Class_DRANERO_Teigha, lancées comme le programme les lance (commandes de
' Class_Plugins_Divers sur Form_Plugins_CAD_V2.DWG1, ou appels directs de la classe), sur un dessin de test.
Public Class OperationsTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance works in its own temporary folder, named with a 32-digit hex Guid, so
    ''' drawings, DXF exports and saved versions from one test never collide with another's. xUnit
    ''' builds a new instance for every test.
    ''' </summary>
    Private ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "OperationsTests_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Captured at construction so that Dispose can put the working directory back if an operation
    ''' under test has moved it into the drawing folder.
    ''' </summary>
    Private ReadOnly Ancien_dossier As String = Directory.GetCurrentDirectory()

    ''' <summary>
    ''' The folder must exist before Creer_dessin saves into it and before any export writes beside
    ''' the drawings.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dossier)
    End Sub

    ''' <summary>
    ''' The working directory is restored before the delete, so the process is not sitting in the
    ''' folder being removed. Setting the My.Forms default instance to Nothing discards the main
    ''' window, and the next F() call builds a fresh one with its own DWG1 and grids. The delete
    ''' swallows every failure, such as a file still held open, so cleanup never fails a test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.SetCurrentDirectory(Ancien_dossier)
        Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2 = Nothing
        Try : Directory.Delete(Dossier, True) : Catch : End Try
    End Sub

    ''' <summary>
    ''' Every operation under test reads and writes through this default main window, with its DWG1
    ''' database, lm1 layout manager, grids and info box. The tests reach those objects the same
    ''' way.
    ''' </summary>
    Private Shared Function F() As Form_Plugins_CAD_V2
        Return Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2
    End Function

    ''' <summary>
    ''' Every point in the test drawing lies in the XY plane, so Z is fixed at 0.
    ''' </summary>
    Private Shared Function P(x As Double, y As Double) As Point3d
        Return New Point3d(x, y, 0)
    End Function

    ' ------------------------------------------------------------------ dessin de test
    ' Blocs BLOC_A (ligne rouge, solide, hachures, point, masque, attribut REF), BLOC_B (avec un bloc imbriqué et un
    ' maillage), BLOC_INUTILE (jamais inséré), DYN (dynamique) et ses anonymes *U1 (XData 1005) et *U2 (insert dynamique).
    ' Espace objet : BLOC_A deux fois empilé en (10,10), deux fois en (50,50) avec des rotations différentes, BLOC_B deux fois
    ' en (80,80) avec des échelles différentes, *U1 et *U2 en (30,30), plus solide, hachures, point, masque, face 3D,
    ' une ligne sur un calque éteint, une cotation, un texte et un texte multiligne. Deux présentations.
    Private Function Creer_dessin(nom As String) As String
        Dim chemin = Path.Combine(Dossier, nom & ".dwg")
        ' The first constructor argument builds the default tables, including layer 0 and the
        ' model and paper spaces. The later code relies on these existing.
        Using db As New Database(True, True)
            Using tr = db.TransactionManager.StartTransaction()
                ' CALQUE_OFF is switched off so the speed-up command has hidden entities to drop.
                ' CALQUE_VIDE is never used, so purge is expected to remove it.
                Dim lt As LayerTable = tr.GetObject(db.LayerTableId, OpenMode.ForWrite)
                For Each n In {"CALQUE_A", "CALQUE_OFF", "CALQUE_VIDE"}
                    Dim l As New LayerTableRecord With {.Name = n, .IsOff = (n = "CALQUE_OFF")}
                    lt.Add(l) : tr.AddNewlyCreatedDBObject(l, True)
                Next
                Dim st As TextStyleTable = tr.GetObject(db.TextStyleTableId, OpenMode.ForWrite)
                ' A shape-font style that the single-line text points to. The Arial tests then
                ' check that both the style file and the text's style are replaced.
                Dim romans As New TextStyleTableRecord With {.Name = "ROMANS", .FileName = "romans.shx"}
                Dim romansId = st.Add(romans) : tr.AddNewlyCreatedDBObject(romans, True)

                Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForWrite)
                ' BLOC_NICHE is only ever referenced from inside BLOC_B. Purge must keep it, and
                ' exploding BLOC_B brings its references up into model space.
                Dim niche = Bloc(tr, bt, "BLOC_NICHE", New Line(P(0, 0), P(1, 1)))
                ' The order of entities matters, because Types returns names in block order and
                ' several assertions compare whole arrays. The red line with lineweight 0.50 mm on
                ' CALQUE_A is the target of the colour, layer and lineweight commands.
                Bloc(tr, bt, "BLOC_A", New Line(P(0, 0), P(10, 5)) With {.Layer = "CALQUE_A", .ColorIndex = 1, .LineWeight = LineWeight.LineWeight050},
                     New Solid(P(0, 0), P(1, 0), P(0, 1), P(1, 1)), New Hatch(), New DBPoint(P(2, 2)), New Wipeout(),
                     New AttributeDefinition With {.Tag = "REF", .Prompt = "REF", .Position = P(0, 0), .Height = 2.5})
                ' The mesh lives only in BLOC_B. The speed-up command is expected to explode it
                ' into faces and then delete them, leaving the line and the nested reference.
                Dim maillage As New PolyFaceMesh()
                maillage.Pts.AddRange({P(0, 0), P(1, 0), P(1, 1), P(0, 1)})
                Bloc(tr, bt, "BLOC_B", New Line(P(0, 0), P(4, 4)) With {.ColorIndex = 1}, New BlockReference(P(0, 0), niche.ObjectId), maillage)
                Bloc(tr, bt, "BLOC_INUTILE", New Line(P(0, 0), P(2, 2)))
                Dim dyn = Bloc(tr, bt, "DYN", New Line(P(0, 0), P(3, 3)))
                dyn.Dyn = True
                ' The XData on *U1 carries DYN's handle as a 1005 handle value. This lets name
                ' resolution map the anonymous block back to DYN, and it is why the grid shows two
                ' rows named DYN.
                Dim u1 = Bloc(tr, bt, "*U1", New Line(P(0, 0), P(3, 3)))
                u1.XData = New ResultBuffer(New TypedValue(1001, "AcDbBlockRepBTag"), New TypedValue(1070, 1), New TypedValue(1005, dyn.Handle.ToString))
                Bloc(tr, bt, "*U2", New Line(P(0, 0), P(3, 3)))

                Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                Inserer(tr, bt, ms, "BLOC_A", 10, 10, 0, 1, "A1")
                Inserer(tr, bt, ms, "BLOC_A", 10, 10, 0, 1, "A2")
                Inserer(tr, bt, ms, "BLOC_A", 50, 50, 0, 1, "A3")
                Inserer(tr, bt, ms, "BLOC_A", 50, 50, 0.5, 1, "A4")
                Inserer(tr, bt, ms, "BLOC_B", 80, 80, 0, 1)
                Inserer(tr, bt, ms, "BLOC_B", 80, 80, 0, 2)
                Inserer(tr, bt, ms, "*U1", 30, 30, 0, 1)
                ' DynH is set to DYN's handle value on the *U2 insert, which is the second way a
                ' reference is tied to DYN. The explode test expects this insert to survive
                ' anonymous-block explosion.
                Inserer(tr, bt, ms, "*U2", 30, 30, 0, 1).DynH = dyn.Handle.Value
                ' Only this model-space hatch has a pattern name. After the solids command, ANSI31
                ' is expected to be the single hatch left in model space, so the unpatterned one
                ' is removed alongside solids.
                Dim hachure_motif As New Hatch()
                hachure_motif.Pattern = "ANSI31"
                Dim face As New Face()
                face.Pts.Add(P(5, 5))
                ' Dimension line and extension colours start at index 3, so the ByBlock command
                ' visibly moves them to 0. Both texts contain "A1" so that search and replace has
                ' targets. The MText opens with an inline font code that the Arial replacement
                ' must rewrite.
                For Each e As Entity In {New Solid(P(0, 0), P(1, 0), P(0, 1), P(1, 1)), New Hatch(), hachure_motif, New DBPoint(P(3, 3)), New Wipeout(), face,
                                        New Line(P(0, 0), P(100, 0)) With {.Layer = "CALQUE_OFF"},
                                        New RotatedDimension With {.Dimclrd = Color.FromColorIndex(ColorMethod.ByAci, 3), .Dimclre = Color.FromColorIndex(ColorMethod.ByAci, 3)},
                                        New DBText With {.TextString = "texte A1", .TextStyleId = romansId},
                                        New MText With {.Contents = "\fTimes New Roman|b1;Note A1"}}
                    ms.AppendEntity(e) : tr.AddNewlyCreatedDBObject(e, True)
                Next
                tr.Commit()
            End Using
            ' LayoutManager.Current acts on the working database, so it has to point at this
            ' drawing before Layout2 is added. The default drawing already supplies Layout1, and
            ' the list test expects both.
            HostApplicationServices.WorkingDatabase = db
            LayoutManager.Current.CreateLayout("Layout2")
            db.SaveAs(chemin, DwgVersion.Current)
        End Using
        Return chemin
    End Function

    ''' <summary>
    ''' The record is added to the block table and the transaction before entities are appended, so
    ''' each entity gets an owner that is already in the database. Entities keep the order given in
    ''' the call.
    ''' </summary>
    Private Shared Function Bloc(tr As Transaction, bt As BlockTable, nom As String, ParamArray entites() As Entity) As BlockTableRecord
        Dim btr As New BlockTableRecord With {.Name = nom}
        bt.Add(btr) : tr.AddNewlyCreatedDBObject(btr, True)
        For Each e In entites
            btr.AppendEntity(e) : tr.AddNewlyCreatedDBObject(e, True)
        Next
        Return btr
    End Function

    ''' <summary>
    ''' The reference is appended before its attributes, so the attribute collection has an owning
    ''' insert in the database.
    ''' </summary>
    Private Shared Function Inserer(tr As Transaction, bt As BlockTable, ms As BlockTableRecord, nom As String, x As Double, y As Double, rotation As Double, echelle As Double, Optional valeur As String = Nothing) As BlockReference
        Dim br As New BlockReference(P(x, y), bt(nom))
        ms.AppendEntity(br) : tr.AddNewlyCreatedDBObject(br, True)
        ' Rotation and scale are set before SetAttributeFromBlock reads BlockTransform. The
        ' attribute is therefore placed with the same rotation and scale as its insert.
        br.Rotation = rotation : br.ScaleFactors = New Scale3d(echelle, echelle, echelle)
        If valeur IsNot Nothing Then
            ' Takes the first attribute definition of the block and throws if there is none. This
            ' is why a value is passed only for BLOC_A inserts.
            Dim def = Contenu_ouvert(tr, bt(nom)).OfType(Of AttributeDefinition).First()
            Dim ar As New AttributeReference()
            ar.SetAttributeFromBlock(def, br.BlockTransform)
            ar.TextString = valeur
            br.AttributeCollection.AppendAttribute(ar) : tr.AddNewlyCreatedDBObject(ar, True)
        End If
        Return br
    End Function

    ''' <summary>
    ''' Reads inside a transaction the caller already holds, so Inserer and the layout assertions
    ''' can inspect a block without opening a second transaction.
    ''' </summary>
    Private Shared Function Contenu_ouvert(tr As Transaction, id As ObjectId) As List(Of Entity)
        Dim btr As BlockTableRecord = tr.GetObject(id, OpenMode.ForRead)
        Return (From i As ObjectId In btr Select CType(tr.GetObject(i, OpenMode.ForRead), Entity)).ToList()
    End Function

    ' Les entités présentes dans un bloc (ou un espace) du dessin.
    Private Shared Function Contenu(db As Database, nom As String) As List(Of Entity)
        ' The transaction only reads, so it ends without a commit and nothing in the drawing
        ' changes.
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Return Contenu_ouvert(tr, bt(nom))
        End Using
    End Function

    ''' <summary>
    ''' Type names come back in block order, so Assert.Equal on the array checks both which entities
    ''' remain and their order.
    ''' </summary>
    Private Shared Function Types(db As Database, nom As String) As String()
        Return Contenu(db, nom).Select(Function(e) e.GetType().Name).ToArray()
    End Function

    ''' <summary>
    ''' Only references placed directly in model space are returned. References nested inside blocks
    ''' are not included.
    ''' </summary>
    Private Shared Function Inserts(db As Database) As List(Of BlockReference)
        Return Contenu(db, BlockTableRecord.ModelSpace).OfType(Of BlockReference).ToList()
    End Function

    ''' <summary>
    ''' Keys are attribute tags, so a reference with two attributes carrying the same tag would make
    ''' ToDictionary throw.
    ''' </summary>
    Private Shared Function Attributs(db As Database, br As BlockReference) As Dictionary(Of String, String)
        Using tr = db.TransactionManager.StartTransaction()
            Return (From i As ObjectId In br.AttributeCollection Select CType(tr.GetObject(i, OpenMode.ForRead), AttributeReference)).ToDictionary(Function(a) a.Tag, Function(a) a.TextString)
        End Using
    End Function

    ' Ouvre le dessin comme DWG1, comme le fait la fenêtre principale.
    Private Function Ouvrir(chemin As String) As Database
        ' Open_DWG loads the file into the main window's DWG1 and layout manager, and the test
        ' fails unless it reports success. Callers then work on DWG1, just as the window's own
        ' commands do.
        Using T As New Class_DRANERO_Teigha
            Assert.True(T.Open_DWG(F().DWG1, chemin, F().lm1))
        End Using
        Return F().DWG1
    End Function

    ''' <summary>
    ''' Layout dictionary keys in dictionary order, including Model. Assertions compare this against
    ''' exact arrays.
    ''' </summary>
    Private Shared Function Presentations(db As Database) As String()
        Using tr = db.TransactionManager.StartTransaction()
            Dim d As DBDictionary = tr.GetObject(db.LayoutDictionaryId, OpenMode.ForRead)
            Return (From e As DBDictionaryEntry In d Select e.Key).ToArray()
        End Using
    End Function

    ' Les lignes remplies d'une grille (sans la ligne de saisie).
    Private Shared Function Lignes(grille As DataGridView) As List(Of DataGridViewRow)
        ' A DataGridView that allows adding rows keeps an empty new row at the end, and it would
        ' otherwise inflate the counts.
        Return grille.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList()
    End Function

    Private Shared Function Relire(chemin As String) As Database
        ' False builds an empty database for ReadDwgFile to fill. The share mode lets the file be
        ' read while the main window still has it loaded.
        Dim db As New Database(False, True)
        db.ReadDwgFile(chemin, FileOpenMode.OpenForReadAndAllShare, False, "")
        Return db
    End Function

    ' Exécute action sur la prochaine fenêtre modale du type donné (par défaut une boîte de message).
    Private Shared Sub Quand_dialogue(action As Action(Of Form), Optional type As Type = Nothing)
        ' A WinForms timer ticks through the message loop, which keeps pumping while a modal
        ' dialog is shown. The handler must therefore be queued before the call that opens the
        ' dialog. It polls every 50 ms until a visible modal form of the wanted kind appears.
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim d = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso
                                    If(type Is Nothing, x.GetType().Name = "MessageBoxForm", type.IsInstanceOfType(x)))
                                If d Is Nothing Then Exit Sub
                                ' The timer stops before the action runs, so a slow action cannot
                                ' be entered twice. An action that queues another Quand_dialogue
                                ' gets a separate timer.
                                tm.Stop() : tm.Dispose()
                                action(d)
                            End Sub
        tm.Start()
    End Sub

    ' Dans la prochaine Dialog_Choix : coche les éléments contenant texte (bouton Cocher de la recherche) puis OK.
    Private Shared Sub Choisir(texte As String)
        ' Queued before the command that shows Dialog_Choix. Only items matching the text end up
        ' checked, so the command acts on those blocks alone.
        Quand_dialogue(Sub(d)
                           Dim c = CType(d, Dialog_Choix)
                           c.ToolStripTextBox_rechercher.Text = texte
                           c.ToolStripButton2.PerformClick()
                           c.OK_Button.PerformClick()
                       End Sub, GetType(Dialog_Choix))
    End Sub

    ''' <summary>
    ''' This is the ACI index: 0 means ByBlock, 256 means ByLayer, and 1 to 255 are fixed colours.
    ''' </summary>
    Private Shared Function Couleur(e As Entity) As Integer
        Return e.Color.ColorIndex
    End Function

    ' ------------------------------------------------------------------ tests

    <Fact>
    Public Sub Drawing_edited_through_grid_and_attribute_reads_back_after_save()
        ' The drawing is opened through DWG1, as the main window does, so the grid import sees the
        ' same database the commands edit.
        Dim chemin = Creer_dessin("plan")
        Dim db = Ouvrir(chemin)
        Dim grille As New DataGridView
        Using T As New Class_DRANERO_Teigha
            T.Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_ALL(grille, db, "plan.dwg")
            Dim rangees = Lignes(grille)
            ' Eight rows come from the eight model-space inserts: four of BLOC_A, two of BLOC_B,
            ' *U1 and *U2.
            Assert.Equal(8, rangees.Count)
            ' Les anonymes et les inserts dynamiques portent le nom vrai du bloc.
            Assert.Equal(2, rangees.Where(Function(r) CStr(r.Cells("DRANERO-NAME_BLOC").Value) = "DYN").Count())
            ' Rows are picked by attribute value. Single fails unless exactly one insert carries
            ' REF = A3.
            Dim a3 = rangees.Single(Function(r) CStr(r.Cells("REF").Value) = "A3")
            Assert.Equal("BLOC_A", a3.Cells("DRANERO-NAME_BLOC").Value)
            ' The attribute is changed through the insert handle taken from the grid. Saving over
            ' the same path and reopening proves the change reaches the file, not only the
            ' database in memory.
            T.Bloc_Modification_ATTRIBUTS(db, CStr(a3.Cells("DRANERO-HANDLE").Value), "REF", "NOUVEAU")
            db.SaveAs(chemin, DwgVersion.Current)
            Dim db2 = Ouvrir(chemin)
            Dim grille2 As New DataGridView
            T.Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_ALL(grille2, db2, "plan.dwg")
            ' The handle stays the same across save and reload, so it identifies the same insert
            ' in the freshly read grid.
            Dim relue = Lignes(grille2).Single(Function(r) CStr(r.Cells("DRANERO-HANDLE").Value) = CStr(a3.Cells("DRANERO-HANDLE").Value))
            Assert.Equal("NOUVEAU", relue.Cells("REF").Value)
        End Using
    End Sub

    ''' <summary>
    ''' Each command is created with New and run at once. VB needs Call for a statement that starts
    ''' with a New expression.
    ''' </summary>
    <Fact>
    Public Sub Cleaning_commands_remove_solids_points_and_wipeouts()
        Dim db = Ouvrir(Creer_dessin("plan"))
        Call New Class_Plugins_Divers.Supprimer_les_elements_solid_espace_objet().Executer()
        Dim ms = Contenu(db, BlockTableRecord.ModelSpace)
        Assert.DoesNotContain(ms, Function(e) TypeOf e Is Solid)
        Assert.Equal({"ANSI31"}, ms.OfType(Of Hatch).Select(Function(h) h.PatternName).ToArray())
        ' The solids command only affects model space, so BLOC_A keeps its solid at this point.
        Assert.Contains("Solid", Types(db, "BLOC_A"))
        Call New Class_Plugins_Divers.Supprimer_all_points().Executer()
        Assert.DoesNotContain("DBPoint", Types(db, BlockTableRecord.ModelSpace))
        Assert.DoesNotContain("DBPoint", Types(db, "BLOC_A"))
        Call New Class_Plugins_Divers.Supprimer_elements_NETTOYER_DANS_BLOCS().Executer()
        Assert.DoesNotContain("Wipeout", Types(db, "BLOC_A"))
        ' At this point only wipeouts inside blocks have been removed, so the model-space one must
        ' still be present.
        Assert.Contains("Wipeout", Types(db, BlockTableRecord.ModelSpace))
        Call New Class_Plugins_Divers.Supprimer_elements_NETTOYER_ESPACE_MODEL().Executer()
        Assert.DoesNotContain("Wipeout", Types(db, BlockTableRecord.ModelSpace))
        Using T As New Class_DRANERO_Teigha
            T.Bloc_supprimer_hachure_Dans_BLOCS(db)
        End Using
        ' The expected array also has no Solid, although BLOC_A still had one after the first
        ' command. One of the later cleaning steps therefore removes solids inside blocks as well.
        Assert.Equal({"Line", "AttributeDefinition"}, Types(db, "BLOC_A"))
        Assert.Contains("Traitement effectué", F().RichTextBox_info_commande.Text)
    End Sub

    <Fact>
    Public Sub Block_colour_layer_and_dimension_commands_change_chosen_blocks()
        Dim db = Ouvrir(Creer_dessin("plan"))
        ' Each command that shows Dialog_Choix needs its own Choisir queued just before it,
        ' because the handler is used up on its first match.
        Choisir("BLOC_A")
        Call New Class_Plugins_Divers.Mise_a_jour_couleur_elements_bloc_en_ByBlock().Executer()
        Assert.All(Contenu(db, "BLOC_A"), Sub(e) Assert.Equal(0, Couleur(e)))
        ' BLOC_B was not chosen, so its red line keeps index 1. This shows the command changes
        ' only the checked blocks.
        Assert.Equal(1, Couleur(Contenu(db, "BLOC_B")(0)))
        Choisir("BLOC_A")
        Call New Class_Plugins_Divers.Deplacer_elements_bloc_sur_calque_0().Executer()
        Assert.All(Contenu(db, "BLOC_A"), Sub(e) Assert.Equal("0", e.Layer))
        Call New Class_Plugins_Divers.Mise_a_jour_cotations_couleur_ByBlock().Executer()
        Dim cote = Contenu(db, BlockTableRecord.ModelSpace).OfType(Of RotatedDimension).Single()
        Assert.Equal({0, 0}, {CInt(cote.Dimclrd.ColorIndex), CInt(cote.Dimclre.ColorIndex)})
        ' No choice is queued here, and the assertion expects BLOC_B's line to become ByBlock too,
        ' so this variant works on blocks without a checked choice.
        Call New Class_Plugins_Divers.Mise_a_jour_couleur_elements_bloc_en_ByBlock_sauf_hachures().Executer()
        Assert.Equal(0, Couleur(Contenu(db, "BLOC_B")(0)))
        Call New Class_Plugins_Divers.Couleur_DuBloc_et_Hachure_Jaune().Executer()
        ' The block's hatch is expected to end up as the true colour RGB 255, 255, 200 rather than
        ' an ACI index.
        Dim jaune = Contenu(db, "BLOC_A").OfType(Of Hatch).Single().Color
        Assert.Equal({255, 255, 200}, {CInt(jaune.Red), CInt(jaune.Green), CInt(jaune.Blue)})
    End Sub

    <Fact>
    Public Sub Arial_styles_and_lineweight_by_layer()
        Dim db = Ouvrir(Creer_dessin("plan"))
        Call New Class_Plugins_Divers.Mise_a_jour_styles_textes_en_ARIAL().Executer()
        Using tr = db.TransactionManager.StartTransaction()
            Dim st As TextStyleTable = tr.GetObject(db.TextStyleTableId, OpenMode.ForRead)
            ' Every text style, ROMANS and the default one alike, must now point to arial.ttf.
            Assert.All(st.Cast(Of ObjectId), Sub(i) Assert.Equal("arial.ttf", CType(tr.GetObject(i, OpenMode.ForRead), TextStyleTableRecord).FileName))
        End Using
        Using T As New Class_DRANERO_Teigha
            T.Remplacer_Police_en_ARIAL(db)
        End Using
        Dim ms = Contenu(db, BlockTableRecord.ModelSpace)
        ' The inline "\fTimes New Roman|b1;" code is expected to become "\fArial;", leaving the
        ' text after it untouched.
        Assert.Equal("\fArial;Note A1", ms.OfType(Of MText).Single().Contents)
        Using tr = db.TransactionManager.StartTransaction()
            Dim st As TextStyleTable = tr.GetObject(db.TextStyleTableId, OpenMode.ForRead)
            ' st("Arial") throws if the font replacement did not create a style named Arial. The
            ' single-line text must now reference it.
            Assert.Equal(st("Arial"), ms.OfType(Of DBText).Single().TextStyleId)
        End Using
        Call New Class_Plugins_Divers.Modifier_epaisseur_elements_en_layer().Executer()
        ' The 0.50 mm lineweight of BLOC_A's first line is expected to be reset to ByLayer.
        Assert.Equal(LineWeight.ByLayer, Contenu(db, "BLOC_A")(0).LineWeight)
    End Sub

    <Fact>
    Public Sub Explode_chosen_blocks_and_anonymous_blocks()
        Dim db = Ouvrir(Creer_dessin("plan"))
        Choisir("BLOC_B")
        Call New Class_Plugins_Divers.Exploser_tous_les_blocs().Executer()
        Assert.DoesNotContain(Inserts(db), Function(b) b.Name = "BLOC_B")
        ' Les pièces de BLOC_B (échelle 2 en (80,80)) sont dans l'espace objet, placées par l'insertion.
        Assert.Contains(Contenu(db, BlockTableRecord.ModelSpace).OfType(Of Line), Function(l) l.EndPoint = P(88, 88))
        Call New Class_Plugins_Divers.Exploser_blocs_anonymes().Executer()
        ' L'anonyme *U1 est éclaté ; l'insert dynamique *U2 (bloc DYN) reste.
        Assert.Equal({"*U2", "BLOC_A", "BLOC_A", "BLOC_A", "BLOC_A", "BLOC_NICHE", "BLOC_NICHE"}, Inserts(db).Select(Function(b) b.Name).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray())
    End Sub

    <Fact>
    Public Sub Stacked_blocks_need_same_name_position_rotation_and_scale()
        Dim db = Ouvrir(Creer_dessin("plan"))
        ' Queued before the command, so the message box it shows after checking is closed with OK.
        Quand_dialogue(Sub(d) d.DialogResult = DialogResult.OK)
        Call New Class_Plugins_Divers.Verifier_blocs_superposes_espace_objet().Executer()
        ' BLOC_A empilé en (10,10) et l'anonyme *U1 sur l'insert dynamique *U2 (même nom vrai DYN) : 2 doublons, un repère
        ' par bloc de chaque paire ; rotation ou échelle différente : pas de doublon.
        Dim reperes = Contenu(db, BlockTableRecord.ModelSpace).OfType(Of Circle).ToList()
        ' Two duplicate pairs give four markers: the BLOC_A pair at (10,10) and *U1 with *U2 at
        ' (30,30). The rotated A4 and the scale-2 BLOC_B are not counted.
        Assert.Equal(4, reperes.Count)
        Assert.All(reperes, Sub(c) Assert.Equal("DRANERO-VERIFICATIONS", c.Layer))
        ' One line per marker sits on the verification layer, and its end X gives the position of
        ' the pair it marks.
        Assert.Equal({10.0, 10.0, 30.0, 30.0}, Contenu(db, BlockTableRecord.ModelSpace).OfType(Of Line).Where(Function(l) l.Layer = "DRANERO-VERIFICATIONS").Select(Function(l) l.EndPoint.X).OrderBy(Function(x) x).ToArray())
    End Sub

    <Fact>
    Public Sub Purge_keeps_what_is_in_use()
        Dim db = Ouvrir(Creer_dessin("plan"))
        Using T As New Class_DRANERO_Teigha
            ' Purge must remove only unused definitions: the never-inserted block and the empty
            ' layer.
            T.PurgerFichier(db)
        End Using
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim lt As LayerTable = tr.GetObject(db.LayerTableId, OpenMode.ForRead)
            Assert.False(bt.Has("BLOC_INUTILE"))
            Assert.False(lt.Has("CALQUE_VIDE"))
            ' BLOC_NICHE is used only inside BLOC_B, and DYN only through the anonymous blocks,
            ' yet both must survive.
            For Each n In {"BLOC_A", "BLOC_B", "BLOC_NICHE", "DYN", "*U1"} : Assert.True(bt.Has(n), n) : Next
            For Each n In {"0", "CALQUE_A", "CALQUE_OFF"} : Assert.True(lt.Has(n), n) : Next
        End Using
    End Sub

    <Fact>
    Public Sub Speed_up_removes_hidden_3D_and_points_after_confirmations()
        Dim db = Ouvrir(Creer_dessin("plan"))
        ' The first message box's handler queues the handler for the second box before setting
        ' DialogResult, which closes the first box. This way the second confirmation is already
        ' being watched for when it appears.
        Quand_dialogue(Sub(d)
                           Quand_dialogue(Sub(d2) d2.DialogResult = DialogResult.OK)
                           d.DialogResult = DialogResult.OK
                       End Sub)
        Call New Class_Plugins_Divers.Accelerer_DWG_COMPLET().Executer()
        Dim ms = Contenu(db, BlockTableRecord.ModelSpace)
        Assert.DoesNotContain(ms, Function(e) e.Layer = "CALQUE_OFF")
        ' Wipeouts, 3D faces and points are all gone from model space, along with everything on
        ' the switched-off layer.
        For Each t In {"Wipeout", "Face", "DBPoint"} : Assert.DoesNotContain(t, Types(db, BlockTableRecord.ModelSpace)) : Next
        Assert.DoesNotContain("Wipeout", Types(db, "BLOC_A"))
        ' Le maillage de BLOC_B est éclaté en faces, puis les faces 3D résiduelles sont supprimées.
        Assert.Equal({"Line", "BlockReference"}, Types(db, "BLOC_B"))
    End Sub

    <Fact>
    Public Sub Version_and_DXF_saves_read_back()
        Dim chemin = Creer_dessin("plan")
        ' Ouvert par la fenêtre principale : les versions sont écrites dans le dossier du dessin.
        F().Ouvrir_fichier_DWG(chemin)
        Call New Class_Plugins_Divers.Supprimer_all_points().Executer()
        ' AC1021 is the 2007 file format and AC1027 the 2013 one. Reading the file back shows the
        ' point removal was saved with the version change.
        Call New Class_Plugins_Divers.Modifier_version_DWG_en_2007().Executer()
        Using relu = Relire(chemin)
            Assert.Equal(DwgVersion.AC1021, relu.OriginalFileVersion)
            Assert.DoesNotContain("DBPoint", Types(relu, BlockTableRecord.ModelSpace))
        End Using
        Call New Class_Plugins_Divers.Modifier_version_DWG_en_2013().Executer()
        Assert.Equal(DwgVersion.AC1027, Relire(chemin).OriginalFileVersion)
        Call New Class_Plugins_Divers.Exporter_DWG_en_DXF().Executer()
        ' The DXF is written beside the drawing with the same base name, and it must contain the
        ' block name as text.
        Assert.Contains("BLOC_A", File.ReadAllText(Path.Combine(Dossier, "plan.dxf")))
    End Sub

    <Fact>
    Public Sub Insert_attribute_in_chosen_blocks_with_synchronisation()
        Dim db = Ouvrir(Creer_dessin("plan"))
        ' Both handlers are queued before the command, and each matches only its own dialog type.
        ' They therefore work whichever dialog opens first.
        Quand_dialogue(Sub(d)
                           CType(d, Dialog_Texte).TextBox_Texte_utilisateur.Text = "NOUVEL_ATT"
                           CType(d, Dialog_Texte).OK_Button.PerformClick()
                       End Sub, GetType(Dialog_Texte))
        Choisir("BLOC_A")
        Call New Class_Plugins_Divers.Insertion_attributs_dans_blocs_avec_synchronistation_des_attributs().Executer()
        Dim def = Contenu(db, "BLOC_A").OfType(Of AttributeDefinition).Single(Function(a) a.Tag = "NOUVEL_ATT")
        ' The new definition is invisible, and every BLOC_A insert receives a matching attribute
        ' through synchronisation.
        Assert.True(def.Invisible)
        Assert.All(Inserts(db).Where(Function(b) b.Name = "BLOC_A"), Sub(b) Assert.True(Attributs(db, b).ContainsKey("NOUVEL_ATT")))
        ' BLOC_B was not chosen, so it gets no attribute definition.
        Assert.DoesNotContain(Contenu(db, "BLOC_B"), Function(e) TypeOf e Is AttributeDefinition)
    End Sub

    <Fact>
    Public Sub Search_and_replace_in_attributes_and_texts()
        Dim db = Ouvrir(Creer_dessin("plan"))
        Quand_dialogue(Sub(d)
                           Dim r = CType(d, Dialog_rechercher_remplacer)
                           ' The lowercase "a1" still hits "A1" in the texts and the attribute, so
                           ' the expected results show matching ignores case.
                           r.TextBox_Texte_rechercher.Text = "a1"
                           r.TextBox_Texte_remplacer.Text = "Z9"
                           r.OK_Button.PerformClick()
                       End Sub, GetType(Dialog_rechercher_remplacer))
        Call New Class_Plugins_Divers.Rechercher_remplacer_valeurs_attributs_DWG_en_attente().Executer()
        Dim ms = Contenu(db, BlockTableRecord.ModelSpace)
        Assert.Equal("texte Z9", ms.OfType(Of DBText).Single().TextString)
        Assert.EndsWith("Note Z9", ms.OfType(Of MText).Single().Contents)
        ' Only the insert that held A1 changes. The other BLOC_A values are untouched.
        Assert.Equal({"A2", "A3", "A4", "Z9"}, Inserts(db).Where(Function(b) b.Name = "BLOC_A").Select(Function(b) Attributs(db, b)("REF")).OrderBy(Function(v) v).ToArray())
    End Sub

    <Fact>
    Public Sub Layouts_create_copy_from_other_drawing_and_delete()
        Dim source = Creer_dessin("source")
        Using src = Relire(source)
            ' LayoutManager.Current works on the working database, so it must point at the source
            ' drawing before FOLIO is created there.
            HostApplicationServices.WorkingDatabase = src
            LayoutManager.Current.CreateLayout("FOLIO")
            Using tr = src.TransactionManager.StartTransaction()
                Dim lay As Layout = tr.GetObject(LayoutManager.Current.GetLayoutId("FOLIO"), OpenMode.ForRead)
                Dim btr As BlockTableRecord = tr.GetObject(lay.BlockTableRecordId, OpenMode.ForWrite)
                Dim c As New Circle(P(5, 5), Vector3d.ZAxis, 2)
                btr.AppendEntity(c) : tr.AddNewlyCreatedDBObject(c, True)
                tr.Commit()
            End Using
            src.SaveAs(source, DwgVersion.Current)
        End Using
        Dim cible = Creer_dessin("cible")
        Dim combo As New ComboBox
        Using T As New Class_DRANERO_Teigha
            ' Layouts are copied file to file. The target is read back from disk to check that
            ' FOLIO arrived with its circle in paper space.
            T.ImportLayoutsFromFile(source, cible)
            Using dst = Relire(cible)
                T.Liste_Layout_dans_Combobox(combo, dst)
                Assert.Contains("FOLIO", combo.Items.Cast(Of String))
                Using tr = dst.TransactionManager.StartTransaction()
                    Dim d As DBDictionary = tr.GetObject(dst.LayoutDictionaryId, OpenMode.ForRead)
                    Dim lay As Layout = tr.GetObject(d.GetAt("FOLIO"), OpenMode.ForRead)
                    Assert.Equal({"Circle"}, Contenu_ouvert(tr, lay.BlockTableRecordId).Select(Function(e) e.GetType().Name).ToArray())
                End Using
            End Using
            Dim db = Ouvrir(cible)
            ' After erasing, only Model and one fixed layout are expected to remain, whatever
            ' layouts were there before.
            T.Effacer_All_presentation(db)
            Assert.Equal({"Model", "DRANERO BRASANIX"}, Presentations(db))
            LayoutManager.Current.CreateLayout("MODEL-LANDSCAPE")
            LayoutManager.Current.CreateLayout("MODEL-PORTRAIT")
            ' The two template layouts just created are expected to be removed, returning the list
            ' to the same two entries.
            T.Suppresion_modele_presentation(F().lm1)
            Assert.Equal({"Model", "DRANERO BRASANIX"}, Presentations(db))
            ' une zone plus large que haute prend le modèle paysage (celui qui porte le cercle)
            Using tr = db.TransactionManager.StartTransaction()
                ' CreateLayout returns the new layout's id, so it can be opened directly to put a
                ' circle in its paper space.
                Dim lay As Layout = tr.GetObject(LayoutManager.Current.CreateLayout("MODEL-LANDSCAPE"), OpenMode.ForRead)
                Dim btr As BlockTableRecord = tr.GetObject(lay.BlockTableRecordId, OpenMode.ForWrite)
                Dim c As New Circle(P(5, 5), Vector3d.ZAxis, 2)
                btr.AppendEntity(c) : tr.AddNewlyCreatedDBObject(c, True)
                tr.Commit()
            End Using
            LayoutManager.Current.CreateLayout("MODEL-PORTRAIT")
            ' The zone {0, 0, 400, 100} is 400 wide and 100 high. Being wider than tall, it makes
            ' the new layout copy the landscape template, which is why "Folio A" must contain the
            ' circle.
            T.ARCHIVE_Création_une_presentation(db, F().lm1, "Folio A", {0.0, 0, 400, 100}, 90)
            Using tr = db.TransactionManager.StartTransaction()
                Dim d As DBDictionary = tr.GetObject(db.LayoutDictionaryId, OpenMode.ForRead)
                Dim lay As Layout = tr.GetObject(d.GetAt("Folio A"), OpenMode.ForRead)
                Assert.Equal({"Circle"}, Contenu_ouvert(tr, lay.BlockTableRecordId).Select(Function(e) e.GetType().Name).ToArray())
            End Using
            ' un second effacement, la présentation DRANERO BRASANIX déjà là
            T.Effacer_All_presentation(db)
            Assert.Equal({"Model", "DRANERO BRASANIX"}, Presentations(db))
        End Using
    End Sub

    <Fact>
    Public Sub Zoom_extents_of_a_paper_layout_covers_its_viewports()
        Dim db = Ouvrir(Creer_dessin("vue"))
        ' Making Layout1 current turns CurrentSpaceId into its paper space, so both viewports are
        ' added there.
        F().lm1.CurrentLayout = "Layout1"
        Dim general As New Viewport With {.CenterPoint = P(200, 150), .Width = 420, .Height = 297}
        Using tr = db.TransactionManager.StartTransaction()
            Dim btr As BlockTableRecord = tr.GetObject(db.CurrentSpaceId, OpenMode.ForWrite)
            ' The second viewport is 100 × 50 centred on (100,100), so it spans (50,75) to
            ' (150,125). Its upper corner gives the far edge of the extents.
            For Each vp In {general, New Viewport With {.CenterPoint = P(100, 100), .Width = 100, .Height = 50}}
                btr.AppendEntity(vp) : tr.AddNewlyCreatedDBObject(vp, True)
            Next
            tr.Commit()
        End Using
        Using T As New Class_DRANERO_Teigha, device As New Teigha.GraphicsSystem.LayoutHelperDevice()
            T.Modification_View_Extents_et_save_localisation_view(db, device)
        End Using
        ' l'étendue part de l'origine et couvre la seconde fenêtre : (0,0)-(150,125)
        Assert.Equal(New Point2d(75, 62.5), general.ViewCenter)
    End Sub

    <Fact>
    Public Sub Colour_changes_of_layers_attributes_and_entities()
        Dim db = Ouvrir(Creer_dessin("plan"))
        Using T As New Class_DRANERO_Teigha
            ' The calls run in order, and SetAllToColor0 comes last. The insert's colour therefore
            ' ends at 0 rather than 2, while layer colour 7 and model-space attribute colour 8 are
            ' expected to survive it.
            T.SetAllLayersToBlack(db, 7)
            T.SetModelSpaceAttributesToBW(db, 8)
            T.Modifier_COULEUR_elements_de_Lespace_MODEL(db, 2)
            T.SetAllToColor0(db)
            Assert.All(Contenu(db, "BLOC_B"), Sub(e) Assert.Equal(0, Couleur(e)))
            Dim br = Inserts(db).First(Function(b) b.Name = "BLOC_A")
            Assert.Equal(0, Couleur(br))
            Using tr = db.TransactionManager.StartTransaction()
                Dim lt As LayerTable = tr.GetObject(db.LayerTableId, OpenMode.ForRead)
                Assert.All(lt.Cast(Of ObjectId), Sub(i) Assert.Equal(7, CType(tr.GetObject(i, OpenMode.ForRead), LayerTableRecord).Color.ColorIndex))
                Assert.Equal(8, CType(tr.GetObject(br.AttributeCollection(0), OpenMode.ForRead), AttributeReference).Color.ColorIndex)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Lists_of_blocks_layers_and_layouts()
        Dim db = Ouvrir(Creer_dessin("plan"))
        Using T As New Class_DRANERO_Teigha
            Dim blocs As New CheckedListBox
            T.Liste_Blocks_BD_dans_Checklistbox(blocs, db)
            ' Spaces and anonymous blocks are left out, and names follow table creation order. The
            ' ComboBox must list exactly the same names.
            Assert.Equal({"BLOC_NICHE", "BLOC_A", "BLOC_B", "BLOC_INUTILE", "DYN"}, blocs.Items.Cast(Of String).ToArray())
            Dim combo As New ComboBox
            T.Liste_Blocks_BD_dans_ComboBox(combo, db)
            Assert.Equal(blocs.Items.Cast(Of String).ToArray(), combo.Items.Cast(Of String).ToArray())
            Dim calques As New ListBox
            T.Liste_les_layer_LISTBOX(db, calques)
            Assert.Equal({"0", "CALQUE_A", "CALQUE_OFF", "CALQUE_VIDE"}, calques.Items.Cast(Of String).ToArray())
            Dim presentations As New CheckedListBox
            ' Despite its name, this call fills the list with layout names and leaves out Model,
            ' as the expected values show.
            T.Liste_Layer_BD_dans_Checklistbox(presentations, db)
            Assert.Equal({"Layout1", "Layout2"}, presentations.Items.Cast(Of String).ToArray())
            Dim grille As New DataGridView
            T.Liste_Layout_dans_DATAGRIDVIEW(grille, db, "plan.dwg")
            Assert.Equal({"Layout1", "Layout2"}, Lignes(grille).Select(Function(r) CStr(r.Cells("DRANERO-LAYOUT").Value)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ChatGPT_export_keeps_checked_entities_with_attributes()
        Dim db = Ouvrir(Creer_dessin("plan"))
        Using T As New Class_DRANERO_Teigha
            ' Filter names match either a block name or a layer. Five entities result: the four
            ' BLOC_A inserts plus the line on CALQUE_OFF.
            Dim json = T.Traiter_DWG_Pour_ChatGPT(db, "plan.dwg", New HashSet(Of String) From {"BLOC_A", "CALQUE_OFF"})
            Dim entites = CType(json("entities"), JArray)
            Assert.Equal(5, entites.Count)
            Assert.Equal("Line", entites.Single(Function(e) CStr(e("layer")) = "CALQUE_OFF")("type").ToString())
            Dim a1 = entites.Single(Function(e) e("attributes")?("REF")?.ToString() = "A1")
            Assert.Equal("BLOC_A", a1("blockName").ToString())
            Assert.Equal({10.0, 10.0, 0.0}, a1("position").Select(Function(v) v.Value(Of Double)()).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Batch_over_main_window_list_imports_and_saves_each_drawing()
        Dim chemins = {Creer_dessin("plan1"), Creer_dessin("plan2")}
        Dim liste = F().DataGridView_Liste_DWG_a_traiter
        ' L'instance par défaut de la fenêtre principale est propre au fil d'exécution : on part de grilles vides.
        liste.Rows.Clear() : F().DataGridView_DWG_BD1.Columns.Clear()
        ' Each path goes in the file column of a new row. The batch reads the files named in this
        ' list.
        For Each c In chemins : liste(F().Column_DWG_1.Index, liste.Rows.Add()).Value = c : Next
        Using T As New Class_DRANERO_Teigha
            T.BD_DATAGRIDVIEW_EXPORT_excel_All_DWG("BLOC_A")
            Dim grille = F().DataGridView_DWG_BD1
            ' Four BLOC_A inserts from each of the two drawings give eight rows.
            Assert.Equal(8, Lignes(grille).Count)
            Dim ligne = Lignes(grille).First(Function(r) CStr(r.Cells("DRANERO-DWG").Value) = "plan2.dwg")
            ' Modifications de la grille sans écriture immédiate dans le dessin (comme pendant une importation)
            F().Bool_en_cours_d_importation = True
            ligne.Cells("REF").Value = "LOT"
            ligne.Cells("DRANERO-COLOR").Value = "BLEU"
            T.Ajouter_colonne_datagridview(grille, "DRANERO-GPT-MODIF", False)
            ligne.Cells("DRANERO-GPT-MODIF").Value = "TRUE"
            F().Bool_en_cours_d_importation = False
            T.BD_DATAGRIDVIEW_SAVE_MODIFICATION_ALL_DWG(grille)
        End Using
        Using relu = Relire(chemins(1))
            Dim br = Inserts(relu).Where(Function(i) i.Name = "BLOC_A").Single(Function(i) Attributs(relu, i)("REF") = "LOT")
            ' The colour name BLEU is stored as ACI 5 on the edited insert in plan2.
            Assert.Equal(5, Couleur(br))
        End Using
    End Sub

    <Fact>
    Public Sub Whole_drawing_cleaning_routines()
        Dim db = Ouvrir(Creer_dessin("plan"))
        Using T As New Class_DRANERO_Teigha
            T.Supprimer_Masques_Wipeout_ModelEtBlocs(db)
            T.Supprimer_3D_ModelEtBlocs(db)
            T.SupprimerTousLesPoints_DansObjetEtBlocs(db)
            T.Bloc_forcer_TOUS_LES_BLOCS_couleur_ByBlock(db)
        End Using
        Dim ms = Types(db, BlockTableRecord.ModelSpace)
        Assert.DoesNotContain("Wipeout", ms) : Assert.DoesNotContain("Face", ms)
        ' Les points de l'espace objet restent : seuls ceux des blocs sont supprimés.
        Assert.Contains("DBPoint", ms)
        Assert.Equal({"Line", "Solid", "Hatch", "AttributeDefinition"}, Types(db, "BLOC_A"))
        Assert.All(Contenu(db, "BLOC_A"), Sub(e) Assert.Equal(0, Couleur(e)))
    End Sub

    <Fact>
    Public Sub Block_inserted_in_zone_gets_attributes_then_model_space_cleared()
        Dim db = Ouvrir(Creer_dessin("plan"))
        Using T As New Class_DRANERO_Teigha
            ' BLOC_B (4 x 4) dans une zone de 40 x 40 : échelle 10, et position en miroir du centre par le point d'insertion.
            T.Insertion_Bloc_Model_Space(db, "BLOC_B", 200, 200, P(100, 100), P(140, 140))
            Dim br = Inserts(db).Last()
            ' The zone is 40 × 40 against a 4 × 4 block, so the scale is 40 / 4 = 10.
            Assert.Equal(10.0, br.ScaleFactors.X, 6)
            Assert.Equal(P(180, 180), br.Position)
            T.Insertion_Bloc_Model_Space(db, "BLOC_A", 5, 5)
            Dim nouveau = Inserts(db).Last()
            ' Attributes are refreshed from the definition, so a bare BLOC_A insert gets exactly
            ' its REF attribute.
            T.Actualisation_attribut(nouveau.ObjectId)
            Assert.Equal({"REF"}, Attributs(db, nouveau).Keys.ToArray())
            T.Insertion_Bloc_Model_Space(db, "ABSENT", 0, 0)
            ' The unknown block adds nothing. Eight original inserts plus the two added here make
            ' ten.
            Assert.Equal(10, Inserts(db).Count)
            T.Effacer_all_espace_object_DB(db)
            Assert.Empty(Contenu(db, BlockTableRecord.ModelSpace))
        End Using
    End Sub

    <Fact>
    Public Sub Layer_creation_and_cabling_polyline()
        Dim db = Ouvrir(Creer_dessin("plan"))
        Using T As New Class_DRANERO_Teigha
            T.Creer_layer(db, "NOUVEAU", 3)
            Quand_dialogue(Sub(d) d.DialogResult = DialogResult.OK)
            ' The "|" makes the name invalid. The message box is closed with OK and no layer is
            ' created.
            T.Creer_layer(db, "MAUVAIS|NOM", 1)
            ' The layer used is the given name plus "_CABLAGE". The polyline runs horizontally
            ' first and then vertically, through (0,0), (10,0) and (10,5).
            T.CreerPolyligneCablage(db, P(0, 0), P(10, 5), "CALQUE_A")
        End Using
        Using tr = db.TransactionManager.StartTransaction()
            Dim lt As LayerTable = tr.GetObject(db.LayerTableId, OpenMode.ForRead)
            Assert.Equal(3, CType(tr.GetObject(lt("NOUVEAU"), OpenMode.ForRead), LayerTableRecord).Color.ColorIndex)
            Assert.False(lt.Has("MAUVAIS|NOM"))
            Assert.True(lt.Has("CALQUE_A_CABLAGE"))
        End Using
        Dim pl = Contenu(db, BlockTableRecord.ModelSpace).OfType(Of Polyline).Single()
        Assert.Equal("CALQUE_A_CABLAGE", pl.Layer)
        Assert.Equal({0.0, 0, 10, 0, 10, 5}, Enumerable.Range(0, 3).SelectMany(Function(i) {pl.GetPoint2dAt(i).X, pl.GetPoint2dAt(i).Y}).ToArray())
    End Sub

    <Fact>
    Public Sub Colour_names_and_indexes_convert_both_ways()
        Using T As New Class_DRANERO_Teigha
            ' French and English names are both accepted regardless of case. A name that is not
            ' recognised is returned as it was given.
            Assert.Equal({"5", "5", "256", "0", "xyz"}, {T.Color_Index("bleu"), T.Color_Index("BLUE"), T.Color_Index("DuCalque"), T.Color_Index("BYBLOCK"), T.Color_Index("xyz")})
            Dim ancienne = Thread.CurrentThread.CurrentUICulture
            Try
                ' Colour names depend on the UI culture, so each culture is tested in turn. The
                ' original culture is restored in Finally, so other tests on this thread are not
                ' affected.
                Thread.CurrentThread.CurrentUICulture = New CultureInfo("fr-FR")
                Assert.Equal({"ROUGE", "DUCALQUE", "7"}, {T.Couleur_en_texte("1"), T.Couleur_en_texte("256"), T.Couleur_en_texte("7")})
                Thread.CurrentThread.CurrentUICulture = New CultureInfo("en")
                Assert.Equal({"RED", "BYBLOCK", "CYAN"}, {T.Couleur_en_texte("1"), T.Couleur_en_texte("0"), T.Couleur_en_texte("4")})
            Finally
                Thread.CurrentThread.CurrentUICulture = ancienne
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub File_copied_to_clipboard_as_file_list()
        Dim chemin = Creer_dessin("plan")
        Using T As New Class_DRANERO_Teigha
            ' The method is not public, so it is reached through reflection with its three
            ' arguments.
            GetType(Class_DRANERO_Teigha).GetMethod("CopierFichierDansPressePapiers", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(T, {chemin, 6, 80})
        End Using
        Dim lu As String() = Nothing
        ' Clipboard access needs a single-threaded apartment, so the read runs on a dedicated STA
        ' thread, and Join waits for its result.
        Dim t2 As New Thread(Sub() lu = Clipboard.GetFileDropList().Cast(Of String).ToArray())
        t2.SetApartmentState(ApartmentState.STA) : t2.Start() : t2.Join()
        Assert.Equal({chemin}, lu)
    End Sub

End Class
