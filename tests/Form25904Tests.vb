Imports System.Drawing
Imports System.Reflection
Imports Plugins_CAD_V2
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

' Form_25904 (commande DRANERO.DEV.ZENTALOR) : chaque test ouvre la fenêtre comme la commande, sur un dessin de test
' fait par le stand-in Teigha dans un dossier temporaire, agit dans la boucle modale puis ferme la fenêtre.
Public Class Form25904Tests

    ''' <summary>
    ''' Each test class instance gets its own temporary folder, so drawings, configuration files and
    ''' traces from one test never reach another.
    ''' </summary>
    Private ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "f25904_" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' VB has no string escapes, so this is one line with a literal backslash-n between patterns.
    ''' It is the same form as the LISTE_BLOCS line in the configuration file. The patterns are
    ''' exact, prefix, suffix and contains: TGBT2, XCAM and LECTX fall outside them.
    ''' </summary>
    Private Const LISTE As String = "TGBT\nCAM*\n*LECT\n*BADGE*"

    ''' <summary>
    ''' The main form's default instance is shared by every test, so its drawing and its save option
    ''' persist between tests. A test that changes the save option must set it back.
    ''' </summary>
    Private Shared ReadOnly Property Principale As Form_Plugins_CAD_V2
        Get
            Return Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2
        End Get
    End Property

    ' Attributs d'un bloc : tenant, raccord, métier, type de matériel, référence, câble, longueur
    Private Shared Function A(t As String, r As String, Optional m As String = "VIDEO", Optional ty As String = "CAM", Optional rf As String = "R1", Optional c As String = "C1", Optional l As String = "10") As String
        ' Builds the "tag=value;..." text that Dessin splits into attribute references. The tag
        ' order does not matter, but a value must not contain ';' or '='.
        Return $"NOM_TENANT={t};NOM_ABOUTISSANT={r};METIER={m};TYPE_DE_MATERIEL={ty};REF_FOURNISSEUR={rf};TYPE_DE_CABLE={c};LONGUEUR_DU_CABLE={l}"
    End Function

    ' Le dessin principal : TGBT › TD1 › (CAM_2, PORTE_LECT), TD2 au parent inconnu XX, CAM_3 sans tenant,
    ' des blocs hors liste et le bloc échelle (1:100, hauteur 3 m).
    Private Shared ReadOnly PLAN As (String, Double, Double, String)() = {
        ("TGBT", 0, 0, A("TGBT", "/")),
        ("CAM_1", 2000, 500, A("TD1", "TGBT", l:="5")),
        ("CAM_2", 500, 1000, A("", "TD1", rf:="R2", l:="2.5")),
        ("PORTE_LECT", 0, 300, A("", "TD1", "CA", "LECT", "R3", "C2", "abc")),
        ("A_BADGE_B", 100, 100, A("TD2", "XX", "INTRUSION", "DET", "R4", "C3", "/")),
        ("CAM_3", 0, 0, A("", "")),
        ("TGBT2", 0, 0, A("", "")), ("XCAM", 0, 0, A("", "")), ("LECTX", 0, 0, A("", "")), ("XREF-CAM_9", 0, 0, A("", "")),
        ("DRANERO_ECHELLE", 0, 0, "HAUTEUR=3 m")}

    ''' <summary>
    ''' Writes a new drawing to test.dwg in the test folder and returns its path. Every call
    ''' overwrites the file, so the second window in a test sees only its own blocks.
    ''' </summary>
    Private Function Dessin(blocs As (Nom As String, X As Double, Y As Double, Att As String)()) As String
        Directory.CreateDirectory(Dossier)
        ' The two True arguments create a drawing with the default tables, so the block table and
        ' model space exist before anything is added.
        Dim db As New Database(True, True)
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForWrite)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
            For Each b In blocs
                ' A block definition is created only for the first reference of a name. Repeated
                ' names, such as the two CAM_1 in the propagation test, share one definition.
                If Not bt.Has(b.Nom) Then
                    Dim def As New BlockTableRecord With {.Name = b.Nom}
                    bt.Add(def) : tr.AddNewlyCreatedDBObject(def, True)
                End If
                Dim br As New BlockReference(New Point3d(b.X, b.Y, 0), bt(b.Nom))
                ' Only the scale block gets a scale factor of 100. The window reads the drawing
                ' scale from it, which gives the 1:100 used to divide distances.
                If b.Nom = "DRANERO_ECHELLE" Then br.ScaleFactors = New Scale3d(100)
                ms.AppendEntity(br) : tr.AddNewlyCreatedDBObject(br, True)
                ' "HAUTEUR=3 m" yields one attribute with tag HAUTEUR and text "3 m". p(1) is the
                ' text after the first '='.
                For Each kv In b.Att.Split(";"c)
                    Dim p = kv.Split("="c)
                    Dim ar As New AttributeReference With {.Tag = p(0), .TextString = p(1)}
                    br.AttributeCollection.AppendAttribute(ar) : tr.AddNewlyCreatedDBObject(ar, True)
                Next
            Next
            ' The commit must come before SaveAs, so the saved file holds the new block references
            ' and attributes.
            tr.Commit()
        End Using
        Dim chemin = Path.Combine(Dossier, "test.dwg")
        db.SaveAs(chemin, DwgVersion.Current)
        Return chemin
    End Function

    ' Form_25904 ouverte comme par la commande sur le dessin de test (Outils_tests.Ouvrir_Form_25904).
    Private Sub Fenetre(action As Action(Of Form_25904), Optional blocs As (String, Double, Double, String)() = Nothing, Optional liste As String = LISTE)
        ' Uses PLAN when no blocks are given. The drawing is built before the window opens, and
        ' action runs while the window is in its modal loop.
        Ouvrir_Form_25904(Dossier, Dessin(If(blocs, PLAN)), liste, action)
    End Sub

    ' Exécute action sur la prochaine fenêtre modale de ce type (MessageBoxForm, DialogForm des boîtes de fichier de Mono).
    Private Shared Sub Quand_dialogue(action As Action(Of Form), type As String)
        ' A Windows Forms timer ticks through the message loop. It therefore keeps firing while a
        ' modal box blocks the code that called PerformClick, which is why the handler must be
        ' armed before the click.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' The box is matched by its runtime type name only. The first
                                ' visible modal form of that type receives the action.
                                Dim d = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso x.GetType.Name = type)
                                If d Is Nothing Then Exit Sub
                                ' The timer is stopped before action runs, so the action fires
                                ' once even if the box stays open during a later tick.
                                tm.Stop() : tm.Dispose()
                                action(d)
                            End Sub
        tm.Start()
    End Sub

    ' Répond aux prochaines boîtes de message, dans l'ordre.
    Private Shared Sub Repondre(ParamArray reponses() As DialogResult)
        Dim i = 0
        Dim derniere As Form = Nothing
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' derniere skips the box just answered, which can still be listed
                                ' as open for a tick while it closes. Without it, the same box
                                ' could use up two answers.
                                Dim d = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso x.GetType.Name = "MessageBoxForm" AndAlso x IsNot derniere)
                                If d Is Nothing Then Exit Sub
                                ' Setting DialogResult on a modal form closes it. The answers are
                                ' used in order, one per new box.
                                derniere = d : d.DialogResult = reponses(i) : i += 1
                                ' The timer stops after the last answer. If fewer boxes appear
                                ' than answers were given, it keeps polling.
                                If i = reponses.Length Then tm.Stop() : tm.Dispose()
                            End Sub
        tm.Start()
    End Sub

    ' xdg-open (ouverture par l'application associée) remplacé, le temps de action, par un script qui note le fichier ouvert.
    Private Sub Avec_faux_xdg_open(action As Action(Of String))
        Dim bin = Path.Combine(Dossier, "bin")
        Directory.CreateDirectory(bin)
        Dim trace = Path.Combine(Dossier, "ouvert.txt")
        ' The script writes its first argument, the path being opened, into the trace file.
        ' Attendre reads that file.
        File.WriteAllText(Path.Combine(bin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" > " & trace & vbLf)
        ' Without the execute bit the shell would not run the script, and the real opener would be
        ' found further along PATH.
        Process.Start("chmod", "+x " & Path.Combine(bin, "xdg-open")).WaitForExit()
        Dim ancien = Environment.GetEnvironmentVariable("PATH")
        ' Putting bin first makes a process lookup of xdg-open find the script before the system
        ' one.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & ancien)
        Try
            action(trace)
        Finally
            ' PATH is restored in Finally, so a failing assertion inside action does not leave the
            ' script in place for later tests.
            Environment.SetEnvironmentVariable("PATH", ancien)
        End Try
    End Sub

    ''' <summary>
    ''' The opener runs as a separate process, so the trace appears some time after the click. The
    ''' wait polls every 100 ms for up to 10 s. If the file never appears, ReadAllText throws and
    ''' the test fails.
    ''' </summary>
    Private Shared Sub Attendre(trace As String, attendu As String)
        Dim fin = Date.Now.AddSeconds(10)
        While Not File.Exists(trace) AndAlso Date.Now < fin : Threading.Thread.Sleep(100) : End While
        Assert.Contains(attendu, File.ReadAllText(trace))
    End Sub

    ' Remplit le nom de fichier de la prochaine boîte Ouvrir / Enregistrer (Mono) et la valide.
    Private Shared Sub Choisir_fichier(chemin As String)
        Quand_dialogue(Sub(d)
                           ' The file dialog form does not expose its text box or button. Both are
                           ' reached through private fields: the form's owner dialog, then that
                           ' dialog's combo box and open/save button.
                           Dim f = BindingFlags.NonPublic Or BindingFlags.Instance
                           Dim fd = d.GetType.GetField("owner", f).GetValue(d)
                           CType(GetType(FileDialog).GetField("fileNameComboBox", f).GetValue(fd), ComboBox).Text = chemin
                           ' Clicking the button validates the typed path just as a user would,
                           ' which closes the box.
                           CType(GetType(FileDialog).GetField("openSaveButton", f).GetValue(fd), Button).PerformClick()
                       End Sub, "DialogForm")
    End Sub

    Private Shared Sub Appeler(o As Object, methode As String, ParamArray args() As Object)
        ' Calls a non-public instance method such as OnCellClick or OnKeyDown. This raises the
        ' control's event without real mouse or keyboard input.
        o.GetType.GetMethod(methode, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, args)
    End Sub

    Private Shared Function Ligne(f As Form_25904, nom As String) As DataGridViewRow
        ' Rows are found by block name. First throws when no row has that name, and with duplicate
        ' names it returns the earliest row.
        Return f.DataGridView_BD1.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("DRANERO-NAME_BLOC").Value) = nom)
    End Function

    ''' <summary>
    ''' Walks a path of node texts one level at a time. First throws if any level is missing, so a
    ''' lookup alone fails the test.
    ''' </summary>
    Private Shared Function Noeud(racine As TreeNodeCollection, ParamArray textes() As String) As TreeNode
        Dim n As TreeNode = Nothing
        For Each t In textes
            n = racine.Cast(Of TreeNode).First(Function(x) x.Text = t)
            racine = n.Nodes
        Next
        Return n
    End Function

    Private Shared Function Visibles(f As Form_25904) As String()
        ' Sorted names of the rows left visible by the current filter. This lets tests compare
        ' against a fixed array, whatever the grid order.
        Return f.DataGridView_BD1.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.Visible).Select(Function(r) CStr(r.Cells("DRANERO-NAME_BLOC").Value)).OrderBy(Function(s) s).ToArray()
    End Function

    Private Shared Function Rouge(c As DataGridViewCell) As Boolean
        ' The ARGB values are compared because Color equality also compares whether a color is
        ' named. Color.Red would not equal the same color built from its components.
        Return c.Style.BackColor.ToArgb = Color.Red.ToArgb
    End Function

    ' Attribut d'un bloc de l'espace objet, par handle
    Private Shared Function Attribut(db As Database, handle As String, tag As String) As String
        ' Opens its own read transaction each time, so it sees edits the window has already
        ' written to the drawing. It returns Nothing when no block has that handle or the tag is
        ' absent.
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            For Each id As ObjectId In ms
                Dim br = TryCast(tr.GetObject(id, OpenMode.ForRead), BlockReference)
                If br Is Nothing OrElse br.Handle.ToString <> handle Then Continue For
                For Each aid As ObjectId In br.AttributeCollection
                    Dim att As AttributeReference = tr.GetObject(aid, OpenMode.ForRead)
                    If att.Tag = tag Then Return att.TextString
                Next
            Next
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Lists every polyline in model space. Other entities, such as block references, are skipped
    ''' by TryCast.
    ''' </summary>
    Private Shared Function Polylignes(db As Database) As List(Of Polyline)
        Dim res As New List(Of Polyline)
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
            For Each id As ObjectId In ms
                Dim p = TryCast(tr.GetObject(id, OpenMode.ForRead), Polyline)
                If p IsNot Nothing Then res.Add(p)
            Next
        End Using
        Return res
    End Function

    '---------------------------------------------------------------- Jobs

    <Fact>
    Public Sub Ouverture_importe_les_blocs_de_la_liste_l_echelle_et_les_arbres()
        Fenetre(Sub(f)
                    ' Filtres exact, X*, *X, *X* ; XREF- et blocs hors liste écartés
                    Assert.Equal({"A_BADGE_B", "CAM_1", "CAM_2", "CAM_3", "PORTE_LECT", "TGBT"}, Visibles(f))
                    ' The height comes from the scale block's HAUTEUR text "3 m", shown without
                    ' its space.
                    Assert.Equal("3m", f.ToolStripTextBox_Hauteur_BAT.Text)
                    Assert.Equal({"METIER", "TENANT", "REFERENCE", "CABLES"}, f.TreeView_TENANT.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
                    Dim col = f.DataGridView_BD1.Columns("LONGUEUR_ESTIMATIVE")
                    Assert.True(col.Visible AndAlso col.ReadOnly)
                    ' The handle column stays hidden, yet tests read it to find a row's block in
                    ' the drawing.
                    Assert.False(f.DataGridView_BD1.Columns("DRANERO-HANDLE").Visible)
                    Assert.Equal("TD1", Ligne(f, "CAM_1").Cells("NOM_TENANT").Value)
                    ' Couleurs de la légende
                    Assert.Equal(Color.FromArgb(204, 229, 255).ToArgb, Ligne(f, "CAM_1").Cells("METIER").Style.BackColor.ToArgb)
                    ' The legend colors asserted here are pale blue for VIDEO, pale green for CA
                    ' and pale red for INTRUSION.
                    Assert.Equal(Color.FromArgb(204, 255, 204).ToArgb, Ligne(f, "PORTE_LECT").Cells("METIER").Style.BackColor.ToArgb)
                    Assert.Equal(Color.FromArgb(255, 204, 204).ToArgb, Ligne(f, "A_BADGE_B").Cells("METIER").Style.BackColor.ToArgb)
                    Assert.Contains("Importation DWG", f.RichTextBox_Info_Commande_2.Text)
                    Assert.Equal(4, f.ImageList_ICONE.Images.Count) ' icônes des quatre arbres (resx)
                End Sub)
    End Sub

    <Fact>
    Public Sub Filtres_de_l_arbre()
        Fenetre(Sub(f)
                    Dim tv = f.TreeView_TENANT
                    ' The number in brackets counts rows whose NOM_ABOUTISSANT names that tenant.
                    ' TD1 (2) counts CAM_2 and PORTE_LECT, yet selecting it also shows CAM_1, the
                    ' row that defines TD1.
                    tv.SelectedNode = Noeud(tv.Nodes, "TENANT", "TGBT (1)", "TD1 (2)")
                    Assert.Equal({"CAM_1", "CAM_2", "PORTE_LECT"}, Visibles(f))
                    tv.SelectedNode = Noeud(tv.Nodes, "TENANT", "SANS TENANT (1)")
                    Assert.Equal({"CAM_3"}, Visibles(f))
                    ' A_BADGE_B defines TD2 with parent XX, which no row defines, so it sits under
                    ' PARENT INCONNU.
                    tv.SelectedNode = Noeud(tv.Nodes, "TENANT", "PARENT INCONNU")
                    Assert.Equal({"A_BADGE_B"}, Visibles(f))
                    tv.SelectedNode = Noeud(tv.Nodes, "CABLES", "CA", "C2 (valeur non numérique)")
                    Assert.Equal({"PORTE_LECT"}, Visibles(f))
                    tv.SelectedNode = Noeud(tv.Nodes, "REFERENCE", "VIDEO", "CAM", "R2 (1u)")
                    Assert.Equal({"CAM_2"}, Visibles(f))
                    ' In PLAN, TGBT, CAM_1, CAM_2 and CAM_3 keep the default METIER VIDEO, which
                    ' gives 4u.
                    tv.SelectedNode = Noeud(tv.Nodes, "METIER", "VIDEO (4u)")
                    Assert.Equal({"CAM_1", "CAM_2", "CAM_3", "TGBT"}, Visibles(f))
                    ' Selecting a root node clears the filter: all six imported rows are shown.
                    tv.SelectedNode = Noeud(tv.Nodes, "METIER")
                    Assert.Equal(6, Visibles(f).Length)
                End Sub)
    End Sub

    <Fact>
    Public Sub Longueur_estimee_par_ligne()
        Fenetre(Sub(f)
                    ' (|dx| + |dy|) / échelle + hauteur : TD1 (2000,500) -> CAM_2 (500,1000) = 2000/100 + 3
                    Assert.Equal(23, Ligne(f, "CAM_2").Cells("LONGUEUR_ESTIMATIVE").Value)
                    ' CAM_1 measures from its tenant TD1 at (2000,500) to its parent TGBT at
                    ' (0,0): 2500/100 + 3 = 28. PORTE_LECT at (0,300) to TD1 gives (2000 +
                    ' 200)/100 + 3 = 25.
                    Assert.Equal(28, Ligne(f, "CAM_1").Cells("LONGUEUR_ESTIMATIVE").Value)
                    Assert.Equal(25, Ligne(f, "PORTE_LECT").Cells("LONGUEUR_ESTIMATIVE").Value)
                    ' CAM_3 has neither tenant nor parent, so a message replaces the length.
                    Assert.Equal("Aucun TENANT", Ligne(f, "CAM_3").Cells("LONGUEUR_ESTIMATIVE").Value)
                End Sub)
    End Sub

    <Fact>
    Public Sub Controles_cellules_rouges_et_message_au_clic()
        Fenetre(Sub(f)
                    ' XX is not defined by any row, so A_BADGE_B's parent cell is marked red. A
                    ' click on it writes the reason to the log.
                    Dim c = Ligne(f, "A_BADGE_B").Cells("NOM_ABOUTISSANT")
                    Assert.True(Rouge(c))
                    ' "abc" is not a number, so PORTE_LECT's cable length is red.
                    Assert.True(Rouge(Ligne(f, "PORTE_LECT").Cells("LONGUEUR_DU_CABLE")))
                    Assert.False(Rouge(Ligne(f, "A_BADGE_B").Cells("LONGUEUR_DU_CABLE"))) ' "/" accepté
                    Appeler(f.DataGridView_BD1, "OnCellClick", New DataGridViewCellEventArgs(c.ColumnIndex, c.RowIndex))
                    Assert.Contains("Parent inconnu 'XX' pour le tenant 'TD2'.", f.RichTextBox_Info_Commande_2.Text)
                    ' Chaque ligne ajoutée au journal prend sa couleur, ligne après ligne.
                    Dim rtb = f.RichTextBox_Info_Commande_2
                    For i = 1 To 3 : f.Maj_texte_information_logiciel("ligne " & i, Form_25904.Type_Couleur_texte.Rouge) : Next
                    ' Selecting the last added line checks that it alone kept its color, that is,
                    ' earlier coloring did not spill onto later text.
                    rtb.Select(rtb.Text.LastIndexOf("ligne 3"), 7)
                    Assert.Equal(Color.Red, rtb.SelectionColor)
                End Sub)
    End Sub

    <Fact>
    Public Sub En_sauvegarde_manuelle_la_question_n_est_posee_qu_une_fois()
        ' Lancée par la liste des commandes de la fenêtre principale : la fenêtre sauvegarde à sa fermeture,
        ' la fenêtre principale ne redemande pas. Chaque question reçoit Oui.
        Principale.ActualiserFonctionToolStripMenuItem.PerformClick()
        ' Index 1 selects the save option under test. The main form is shared, so index 0 is
        ' restored at the end.
        Principale.ToolStripComboBox_Save_DWG.SelectedIndex = 1
        Dim g = Principale.DataGridView_Plugins
        Dim i = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(Principale.Column_Plugins_Adresse.Index).Value) = "DRANERO.DEV.ZENTALOR").Index
        ' This timer answers Yes to every message box, with no count, until the Using block
        ' disposes it after the window has closed.
        Using tm As New Timer With {.Interval = 50}
            AddHandler tm.Tick, Sub()
                                    Dim d = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.GetType.Name = "MessageBoxForm")
                                    If d IsNot Nothing Then d.DialogResult = DialogResult.Yes
                                End Sub
            tm.Start()
            ' Here the window is opened by a double-click on the command's row in the main form's
            ' grid, the last argument. It is not opened directly, so both forms' save handling
            ' runs.
            Ouvrir_Form_25904(Dossier, Dessin(PLAN), LISTE, Sub(f) Ligne(f, "CAM_2").Cells("METIER").Value = "CA",
                              Sub() Appeler(g, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, i)))
        End Using
        Principale.ToolStripComboBox_Save_DWG.SelectedIndex = 0
        Dim journal = Principale.RichTextBox_info_commande.Text
        ' Only the log after the last mention of the command is kept, so earlier runs in the
        ' shared main form are not counted.
        journal = journal.Substring(journal.LastIndexOf("DRANERO.DEV.ZENTALOR"))
        ' Splitting on the phrase and subtracting one counts its occurrences. For example, "a S b"
        ' split on S gives two parts, which is one save.
        Assert.Equal(1, journal.Split({Lang.R("Sauvegarde du fichier DWG")}, StringSplitOptions.None).Length - 1)
    End Sub

    <Fact>
    Public Sub Edition_collage_coupe_et_propagation_ecrivent_l_attribut_dans_le_dessin()
        Fenetre(Sub(f)
                    Dim g = f.DataGridView_BD1
                    Dim db = Principale.DWG1
                    Dim cam2 = Ligne(f, "CAM_2"), cam3 = Ligne(f, "CAM_3")
                    ' Edition d'une cellule
                    g.CurrentCell = cam2.Cells("REF_FOURNISSEUR")
                    ' EndEdit commits the typed value, and the window writes it into the block's
                    ' attribute in the drawing.
                    g.BeginEdit(True) : g.EditingControl.Text = "R9" : g.EndEdit()
                    Assert.Equal("R9", Attribut(db, cam2.Cells("DRANERO-HANDLE").Value, "REF_FOURNISSEUR"))
                    ' The edited reference now appears as its own node "R9 (1u)", so the trees are
                    ' rebuilt after an edit.
                    Assert.NotNull(Noeud(f.TreeView_TENANT.Nodes, "REFERENCE", "VIDEO", "CAM", "R9 (1u)")) ' arbres mis à jour
                    ' Ctrl+C / Ctrl+V
                    g.ClearSelection() : cam2.Cells("REF_FOURNISSEUR").Selected = True
                    Appeler(g, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.C))
                    g.ClearSelection() : cam3.Cells("REF_FOURNISSEUR").Selected = True
                    ' The paste goes to the selected cell, CAM_3's reference, and is written to
                    ' the drawing.
                    Appeler(g, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
                    Assert.Equal("R9", Attribut(db, cam3.Cells("DRANERO-HANDLE").Value, "REF_FOURNISSEUR"))
                    ' Ctrl+X vide la cellule
                    Appeler(g, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.X))
                    Assert.Equal("", Attribut(db, cam3.Cells("DRANERO-HANDLE").Value, "REF_FOURNISSEUR"))
                End Sub)
        ' "Propager" : la valeur va aux autres blocs de même nom
        Fenetre(Sub(f)
                    Dim g = f.DataGridView_BD1
                    ' Rows 0 and 1 are the two CAM_1 blocks and row 2 is CAM_2, assuming the grid
                    ' keeps drawing order. Row 0's new value is selected before propagating.
                    g.ClearSelection() : g("TYPE_DE_CABLE", 0).Value = "C7" : g("TYPE_DE_CABLE", 0).Selected = True
                    f.PropagerValeurAuxMemesBlocsToolStripMenuItem.PerformClick()
                    Assert.Equal("C7", g("TYPE_DE_CABLE", 1).Value)
                    Assert.Equal("C7", Attribut(Principale.DWG1, g("DRANERO-HANDLE", 1).Value, "TYPE_DE_CABLE"))
                    ' CAM_2 has a different block name, so it keeps the default cable C1.
                    Assert.Equal("C1", g("TYPE_DE_CABLE", 2).Value)
                End Sub, {("CAM_1", 0, 0, A("", "")), ("CAM_1", 10, 0, A("", "")), ("CAM_2", 10, 0, A("", ""))})
    End Sub

    <Fact>
    Public Sub Enregistrer_et_enregistrement_a_la_fermeture()
        Dim handle As String = Nothing
        Fenetre(Sub(f)
                    Dim c = Ligne(f, "CAM_2").Cells("METIER")
                    handle = Ligne(f, "CAM_2").Cells("DRANERO-HANDLE").Value
                    c.Value = "CA"
                    f.EnregistrerToolStripButton.PerformClick()
                    Dim lu As New Database(False, True)
                    ' The file is read into a separate database with full sharing, so the reading
                    ' does not conflict with the drawing the window holds open.
                    lu.ReadDwgFile(Path.Combine(Dossier, "test.dwg"), FileOpenMode.OpenForReadAndAllShare, True, "")
                    Assert.Equal("CA", Attribut(lu, handle, "METIER"))
                    ' This change is made after the explicit save, so only the save done when the
                    ' window closes can put it into the file read below.
                    c.Value = "INTRUSION" ' enregistré par la fermeture
                End Sub)
        Dim relu As New Database(False, True)
        relu.ReadDwgFile(Path.Combine(Dossier, "test.dwg"), FileOpenMode.OpenForReadAndAllShare, True, "")
        Assert.Equal("INTRUSION", Attribut(relu, handle, "METIER"))
    End Sub

    <Fact>
    Public Sub Polylignes_de_cablage()
        Fenetre(Sub(f)
                    ' The answer is armed before the click because the confirmation box blocks
                    ' PerformClick until it closes.
                    Repondre(DialogResult.Yes)
                    f.CréerLesPolylignesEntreLeToolStripMenuItem.PerformClick()
                    Dim pl = Polylignes(Principale.DWG1)
                    ' A_BADGE_B's parent XX has no block, and CAM_3 has no tenant, so neither gets
                    ' a cable.
                    Assert.Equal(3, pl.Count) ' TGBT-CAM_1, TD1-CAM_2, TD1-PORTE_LECT
                    ' Only the TD1-CAM_2 path ends at y = 1000. It goes horizontally first, from
                    ' TD1 (2000,500) to x = 500, then vertically to CAM_2 (500,1000).
                    Dim p = pl.First(Function(x) x.GetPoint2dAt(2).Y = 1000)
                    Assert.Equal({New Point2d(2000, 500), New Point2d(500, 500), New Point2d(500, 1000)},
                                 Enumerable.Range(0, p.NumberOfVertices).Select(Function(i) p.GetPoint2dAt(i)).ToArray())
                    Assert.Equal("0_CABLAGE", p.Layer)
                End Sub)
    End Sub

    <Fact>
    Public Sub Recherche_et_remise_a_zero()
        Fenetre(Sub(f)
                    ' The lowercase text still finds PORTE_LECT. LECTX was never imported, so it
                    ' cannot match.
                    f.ToolStripTextBox_rechercher_Plugins.Text = "lect"
                    Assert.Equal({"PORTE_LECT"}, Visibles(f))
                    f.ToolStripButton1.PerformClick()
                    Assert.Equal("", f.ToolStripTextBox_rechercher_Plugins.Text)
                    Assert.Equal(6, Visibles(f).Length)
                End Sub)
    End Sub

    <Fact>
    Public Sub Retirer_des_lignes_du_tableau_seulement()
        Fenetre(Sub(f)
                    Dim g = f.DataGridView_BD1
                    Dim handle = Ligne(f, "CAM_1").Cells("DRANERO-HANDLE").Value
                    g.ClearSelection() : Ligne(f, "CAM_1").Cells("METIER").Selected = True
                    ' CAM_1's METIER is VIDEO, so this removes TGBT and CAM_1 to CAM_3, which
                    ' leaves the CA and INTRUSION rows.
                    f.SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem.PerformClick()
                    Assert.Equal({"A_BADGE_B", "PORTE_LECT"}, Visibles(f))
                    g.ClearSelection() : Ligne(f, "PORTE_LECT").Cells("METIER").Selected = True
                    ' Keeping only rows equal to PORTE_LECT's CA removes A_BADGE_B.
                    f.SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem.PerformClick()
                    Assert.Equal({"PORTE_LECT"}, Visibles(f))
                    Assert.Equal("TD1", Attribut(Principale.DWG1, handle, "NOM_TENANT")) ' le dessin garde le bloc
                End Sub)
    End Sub

    <Fact>
    Public Sub Taille_des_colonnes()
        Fenetre(Sub(f)
                    Dim col = f.DataGridView_BD1.Columns("NOM_ABOUTISSANT")
                    col.Width = 5
                    ' The column was shrunk to 5 pixels, so any automatic fit to content gives a
                    ' larger width.
                    f.ToolStripButton_Tailes_colonne.PerformClick()
                    Assert.True(col.Width > 5)
                End Sub)
    End Sub

    <Fact>
    Public Sub Mise_a_jour_d_un_classeur_Excel()
        Avec_faux_xdg_open(Sub(trace) Fenetre(Sub(f)
                                                  Dim xlsx = Path.Combine(Dossier, "maj.xlsx")
                                                  Dim handle = CStr(Ligne(f, "CAM_2").Cells("DRANERO-HANDLE").Value)
                                                  Using wb As New ClosedXML.Excel.XLWorkbook()
                                                      Dim ws = wb.Worksheets.Add("X")
                                                      ws.Cell(1, 1).SetValue("DRANERO-HANDLE") : ws.Cell(1, 2).SetValue("METIER") : ws.Cell(1, 3).SetValue("AUTRE")
                                                      ' The row is matched by handle. METIER gets a
                                                      ' placeholder that the update must replace. The
                                                      ' extra column AUTRE must survive untouched.
                                                      ws.Cell(2, 1).SetValue(handle) : ws.Cell(2, 2).SetValue("?") : ws.Cell(2, 3).SetValue("garde")
                                                      wb.SaveAs(xlsx)
                                                  End Using
                                                  ' Classeur ouvert ailleurs : message, rien n'est écrit
                                                  Using verrou As New FileStream(xlsx, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                                                      Choisir_fichier(xlsx) : Repondre(DialogResult.Yes, DialogResult.OK)
                                                      f.ToolStripButton_mise_a_jour_excel.PerformClick()
                                                  End Using
                                                  Assert.Contains("Fichier en cours d'utilisation", f.RichTextBox_Info_Commande_2.Text)
                                                  ' With the lock released, the same handlers are
                                                  ' armed again, because each one fires once.
                                                  Choisir_fichier(xlsx) : Repondre(DialogResult.Yes)
                                                  f.ToolStripButton_mise_a_jour_excel.PerformClick()
                                                  Using wb As New ClosedXML.Excel.XLWorkbook(xlsx)
                                                      ' The METIER cell now holds CAM_2's VIDEO from the
                                                      ' grid, while the column the grid does not have
                                                      ' keeps its "garde" value.
                                                      Assert.Equal({"VIDEO", "garde"}, {wb.Worksheet(1).Cell(2, 2).GetString(), wb.Worksheet(1).Cell(2, 3).GetString()})
                                                  End Using
                                                  ' After updating, the window opens the workbook with
                                                  ' the associated application, which the trace
                                                  ' records.
                                                  Attendre(trace, "maj.xlsx")
                                              End Sub))
    End Sub

    <Fact>
    Public Sub Liste_des_blocs_enregistree_exportee_et_importee()
        Fenetre(Sub(f)
                    Dim cfg = Path.Combine(Dossier, "ZENTALOR-DOSSIER.INIPLS")
                    ' vbLf is a real line break in the text box. The file below stores it as the
                    ' literal backslash-n form.
                    f.RichTextBox_les_blocs.Text = "TGBT" & vbLf & "CAM*"
                    Repondre(DialogResult.OK)
                    f.ToolStripButton_SAve.PerformClick()
                    Assert.Equal({"ZENTALOR-PARAMETRE-V0.1", "LISTE_BLOCS=TGBT\nCAM*"}, File.ReadAllLines(cfg))
                    ' Saving also leaves a .bak copy next to the configuration file.
                    Assert.True(File.Exists(cfg & ".bak"))
                    Dim export = Path.Combine(Dossier, "EXPORT-ZENTALOR.INIPLS")
                    Choisir_fichier(export) : Repondre(DialogResult.OK)
                    f.ToolStripButton_exporter.PerformClick()
                    Assert.Equal(File.ReadAllLines(cfg), File.ReadAllLines(export))
                    File.WriteAllLines(export, {"ZENTALOR-PARAMETRE-V0.1", "LISTE_BLOCS=*LECT"})
                    Choisir_fichier(export) : Repondre(DialogResult.OK)
                    ' Importing replaces the list in the text box and writes it to the folder's
                    ' configuration file.
                    f.ToolStripButton_importer.PerformClick()
                    Assert.Equal("*LECT", f.RichTextBox_les_blocs.Text)
                    Assert.Equal("LISTE_BLOCS=*LECT", File.ReadAllLines(cfg)(1))
                End Sub)
    End Sub

    <Fact>
    Public Sub Ouvrir_le_modele_du_bloc_echelle()
        ' Le modèle copié à côté du programme porte le bloc DRANERO_ECHELLE (1:100, hauteur 3 m)
        Dim sortie = Path.GetDirectoryName(New Uri(GetType(Form_25904).Assembly.CodeBase).LocalPath)
        ' The template is read from the test assembly's output folder, through CodeBase, to check
        ' its scale block before the window uses it.
        Dim modele = Path.Combine(sortie, "Resources", "BLOCS_ECHELLE.dwg")
        Using t As New Class_DRANERO_Teigha
            Dim db As Database = Nothing, lm As LayoutManager = Nothing, trouve As Boolean, ech As Double, h As Double
            Assert.True(t.Open_DWG(db, modele, lm))
            t.Importer_DWG_ECHELLE(db, trouve, ech, h)
            ' The template's scale block is expected to give scale 100 and height 3.
            Assert.Equal((True, 100.0, 3.0), (trouve, ech, h))
        End Using
        ' Sous xunit le dossier de démarrage est celui du lanceur : le modèle y est copié le temps du test.
        ' L'ouverture passe par l'application associée (xdg-open), remplacée ici par un script qui note le fichier.
        Dim cible = Path.Combine(Application.StartupPath, "Resources", "BLOCS_ECHELLE.dwg")
        ' The file is copied only when absent, and deleted in Finally only if this test copied it,
        ' so an existing file is left in place.
        Dim copie = Not File.Exists(cible)
        If copie Then Directory.CreateDirectory(Path.GetDirectoryName(cible)) : File.Copy(modele, cible)
        Try
            Avec_faux_xdg_open(Sub(trace)
                                   Fenetre(Sub(f) f.ToolStripButton_bloc_echelle_DWG.PerformClick())
                                   Attendre(trace, "BLOCS_ECHELLE.dwg")
                               End Sub)
        Finally
            If copie Then File.Delete(cible)
        End Try
    End Sub

    '---------------------------------------------------------------- Règles

    <Fact>
    Public Sub Arbre_TENANT_racine_enfants_parent_inconnu_sans_tenant_et_compteurs()
        Fenetre(Sub(f)
                    Dim tenant = Noeud(f.TreeView_TENANT.Nodes, "TENANT")
                    ' The roots with a parent "/" come first, then the unknown-parent group, then
                    ' blocks without a tenant.
                    Assert.Equal({"TGBT (1)", "PARENT INCONNU", "SANS TENANT (1)"}, tenant.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
                    Assert.Equal("TD1 (2)", Noeud(tenant.Nodes, "TGBT (1)").Nodes.Cast(Of TreeNode).Single().Text)
                    Assert.Equal("TD2 (0)", Noeud(tenant.Nodes, "PARENT INCONNU").Nodes.Cast(Of TreeNode).Single().Text)
                    ' CABLES : somme des longueurs (10 + 5 + 2.5 + 10), "/" et texte -> valeur non numérique
                    Assert.Equal($"C1 ({27.5}m)", Noeud(f.TreeView_TENANT.Nodes, "CABLES", "VIDEO").Nodes(0).Text)
                    ' A_BADGE_B's length "/" is not a number, so its cable node shows no total.
                    Assert.Equal("C3 (valeur non numérique)", Noeud(f.TreeView_TENANT.Nodes, "CABLES", "INTRUSION").Nodes(0).Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub Controles_doublon_auto_raccord_et_parents_multiples()
        Fenetre(Sub(f)
                    Assert.True(Rouge(Ligne(f, "CAM_1").Cells("NOM_TENANT")))
                    ' "TD3" and "td 3" count as the same tenant, so the name is reported as
                    ' appearing twice. The message text is kept in the cell's Tag.
                    Assert.Contains("apparaît 2 fois", CStr(Ligne(f, "CAM_2").Cells("NOM_TENANT").Tag))
                    ' TD3 gets parent TGBT from CAM_1 and "/" from CAM_2, so it has two parent
                    ' links.
                    Assert.Contains("Lien parent multiple pour le tenant 'TD3'", CStr(Ligne(f, "CAM_2").Cells("NOM_ABOUTISSANT").Tag))
                    Assert.False(Rouge(Ligne(f, "CAM_1").Cells("NOM_ABOUTISSANT")))
                    ' CAM_3 names TD4 as both tenant and parent.
                    Assert.Contains("propre parent", CStr(Ligne(f, "CAM_3").Cells("NOM_ABOUTISSANT").Tag))
                    Assert.False(Rouge(Ligne(f, "TGBT").Cells("NOM_TENANT")))
                End Sub, {("TGBT", 0, 0, A("TGBT", "/")), ("CAM_1", 0, 0, A("TD3", "TGBT")), ("CAM_2", 0, 0, A("td 3", "/")), ("CAM_3", 0, 0, A("TD4", "TD4"))})
    End Sub

    <Fact>
    Public Sub Longueur_sans_bloc_echelle()
        Fenetre(Sub(f)
                    Assert.Equal("Bloc Echelle introuvable", Ligne(f, "CAM_1").Cells("LONGUEUR_ESTIMATIVE").Value)
                    ' Without a scale block, lengths cannot be estimated and the height falls back
                    ' to 0m. The first two PLAN entries are TGBT and CAM_1.
                    Assert.Equal("0m", f.ToolStripTextBox_Hauteur_BAT.Text)
                End Sub, PLAN.Take(2).ToArray())
    End Sub

    <Fact>
    Public Sub Liste_de_blocs_vide_n_importe_rien()
        ' An empty block list matches no block, so the grid stays empty.
        Fenetre(Sub(f) Assert.Equal(0, f.DataGridView_BD1.Rows.Count), liste:="")
    End Sub

    <Fact>
    Public Sub Fichier_INIPLS_en_tete_verifie()
        Directory.CreateDirectory(Dossier)
        ' Setting the main form's plugins folder makes the parameter class read
        ' ZENTALOR-DOSSIER.INIPLS from the test folder.
        Principale.Str_mon_dossier_plugins = Dossier
        Dim fichier = Path.Combine(Dossier, "ZENTALOR-DOSSIER.INIPLS")
        File.WriteAllLines(fichier, {"AUTRE-V0.1", "LISTE_BLOCS=TGBT"})
        Dim rtb As New RichTextBox With {.Text = "CAM*"}
        Dim p As New Class_Parametre_outils_Dossier
        ' A first line other than the expected header makes loading fail, import throw, and the
        ' text box keep its content.
        Assert.False(p.Charger_Parametres_25904(rtb))
        Assert.Throws(Of InvalidDataException)(Sub() p.Importer_Tenants_Blocs(fichier, rtb))
        Assert.Equal("CAM*", rtb.Text)
        File.WriteAllLines(fichier, {"ZENTALOR-PARAMETRE-V0.1", "LISTE_BLOCS=TGBT\nCAM*"})
        Assert.True(p.Charger_Parametres_25904(rtb))
        ' The literal backslash-n in the file becomes separate lines in the text box. They are
        ' trimmed before comparing.
        Assert.Equal({"TGBT", "CAM*"}, rtb.Lines.Select(Function(l) l.Trim()).ToArray())
    End Sub

End Class
