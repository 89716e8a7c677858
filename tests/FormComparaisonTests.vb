Imports System.Drawing
Imports System.Reflection
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Plugins_CAD_V2

''' <summary>
''' Form_Comparaison, ouverte comme la commande DRANERO.DEV.PLSETUDE l'ouvre (New, Load_save, Play) sur des
''' dessins de test : bloc CABLE (attributs REPERE, SECTION) ; d1 = C1 2.5, C2 4, C3 1.5 ; d2 = C1 2.5, C2 6.
''' </summary>
Public Class FormComparaisonTests
    Implements IDisposable

    ''' <summary>
    ''' Saved configuration text in the layout Load_save reads: a version line, the comment, the
    ''' number of correspondence rows, the block chosen in each drawing, then per row one "#DATA-1#"
    ''' unique-key flag, one "#DATA-2#" drawing 1 attribute and one "#DATA-3#" drawing 2 attribute.
    ''' Here REPERE is the only key and SECTION is compared. The save test expects the window to
    ''' write back exactly this text, so order and separators must stay as they are.
    ''' </summary>
    Private Shared ReadOnly SETUP As String = String.Join(vbCrLf, "V0.1", "Comparaison câbles", "2", "#DWG1#CABLE", "#DWG2#CABLE",
        "#DATA-1#True", "#DATA-1#False", "#DATA-2#REPERE", "#DATA-2#SECTION", "#DATA-3#REPERE", "#DATA-3#SECTION")
    ''' <summary>
    ''' A fresh temporary folder per test instance, so drawings and saved files written by one test
    ''' never reach another; Dispose deletes it.
    ''' </summary>
    Private ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "cmp_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Filled by Repondre each time it accepts a message box; some tests compare the whole list, so
    ''' any extra message shown by the window changes their expected sequence.
    ''' </summary>
    Private ReadOnly Messages As New List(Of String)   ' textes des boîtes de message, dans l'ordre
    ''' <summary>
    ''' Repondre dequeues one path per Open or Save dialog it meets, so a path must be queued before
    ''' the click that opens the dialog; an empty queue makes Dequeue throw inside the timer tick.
    ''' </summary>
    Private ReadOnly Fichiers As New Queue(Of String)  ' réponses des boîtes Ouvrir / Enregistrer
    ''' <summary>
    ''' Default instance of the main form, shared with the code under test: its DWG1 is the drawing
    ''' the comparison window reads, and its log receives the command's output.
    ''' </summary>
    Private ReadOnly Principal As Form_Plugins_CAD_V2 = Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2

    ''' <summary>
    ''' Each test starts with d1 opened as DWG1 and d2 ready on disk for the DWG 2 toolbar, and with
    ''' no stored study text, so the command opens on its parameters tab unless a test sets one.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dossier)
        Dessin("d1.dwg", "C1|2.5", "C2|4", "C3|1.5")
        Dessin("d2.dwg", "C1|2.5", "C2|6")
        Ouvrir_DWG1("d1.dwg")
        ' Str_save_etude is shared and survives between tests; the command reuses whatever a
        ' previous test stored, which would change the tab and grids the first test expects.
        Class_Plugins_FORM.FORM_PLUGINS_DRANERO_ETUDE.Str_save_etude = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' DWG1 is cleared so the next constructor opens its own copy of d1; a failure to delete
        ' the folder is ignored so it cannot fail a test whose assertions passed.
        Principal.DWG1 = Nothing
        Try : Directory.Delete(Dossier, True) : Catch : End Try
    End Sub

#Region "Outils"
    Private Function Chemin(nom As String) As String
        Return Path.Combine(Dossier, nom)
    End Function

    ''' <summary>Dessin de test : un insert de CABLE par "REPERE|SECTION" dans l'espace objet.</summary>
    Private Sub Dessin(nom As String, ParamArray cables() As String)
        ' Builds a drawing with one CABLE definition holding no attribute definitions. Each
        ' "REPERE|SECTION" string becomes an insert 10 units further along X, with two attribute
        ' references attached directly, e.g. "C2|4" at (10,0,0) with REPERE C2 and SECTION 4. A
        ' string without "|" leaves no second value and the indexing fails.
        Using db As New Database(True, True)
            Using tr = db.TransactionManager.StartTransaction()
                Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForWrite)
                Dim def As New BlockTableRecord With {.Name = "CABLE"}
                Dim idDef = bt.Add(def)
                ' Registers the new record with the transaction, as is done for every created
                ' object, so Commit writes it into the database.
                tr.AddNewlyCreatedDBObject(def, True)
                Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                For i = 0 To cables.Length - 1
                    Dim br As New BlockReference(New Point3d(i * 10, 0, 0), idDef)
                    ms.AppendEntity(br)
                    tr.AddNewlyCreatedDBObject(br, True)
                    Dim valeurs = cables(i).Split("|"c)
                    For j = 0 To 1
                        ' The inline array picks the tag by position: j = 0 gives REPERE with the
                        ' first part of the split, j = 1 gives SECTION with the second.
                        Dim ar As New AttributeReference With {.Tag = {"REPERE", "SECTION"}(j), .TextString = valeurs(j)}
                        br.AttributeCollection.AppendAttribute(ar)
                        tr.AddNewlyCreatedDBObject(ar, True)
                    Next
                Next
                tr.Commit()
            End Using
            ' Saved after the transaction has committed, in the current DWG format, so later
            ' readers find the attributes.
            db.SaveAs(Chemin(nom), DwgVersion.Current)
        End Using
    End Sub

    Private Sub Ouvrir_DWG1(nom As String)
        ' Loads the file into the main form's DWG1 through the program's own opening routine, and
        ' fails the test at once if that routine reports failure.
        Using t As New Class_DRANERO_Teigha
            Assert.True(t.Open_DWG(Principal.DWG1, Chemin(nom), Principal.lm1, False))
        End Using
    End Sub

    ''' <summary>Valeur de l'attribut tag du CABLE de repère donné, dans le fichier enregistré.</summary>
    Private Function Valeur(nom As String, repere As String, tag As String) As String
        ' Reads the file back from disk rather than the in-memory drawing, so callers check what
        ' the window actually saved.
        Using db As New Database(False, True)
            db.ReadDwgFile(Chemin(nom), FileOpenMode.OpenForReadAndAllShare, False, "")
            Return Valeur(db, repere, tag)
        End Using
    End Function

    ''' <summary>
    ''' Scans model space in stored order and returns the tag value of the first insert whose REPERE
    ''' matches. If none matches it returns Nothing; if the matched insert lacks the tag, First
    ''' throws. Called directly on Principal.DWG1 to check edits before any save.
    ''' </summary>
    Private Shared Function Valeur(db As Database, repere As String, tag As String) As String
            Using tr = db.TransactionManager.StartTransaction()
                Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
                Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                For Each id As ObjectId In ms
                    Dim br = TryCast(tr.GetObject(id, OpenMode.ForRead), BlockReference)
                    If br Is Nothing Then Continue For
                    Dim atts = br.AttributeCollection.Cast(Of ObjectId).Select(Function(a) CType(tr.GetObject(a, OpenMode.ForRead), AttributeReference)).ToList()
                    If atts.Any(Function(a) a.Tag = "REPERE" AndAlso a.TextString = repere) Then Return atts.First(Function(a) a.Tag = tag).TextString
                Next
            End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' Ouvre la fenêtre comme la commande (New, Load_save(texte), Play()) ; action s'exécute dans la fenêtre affichée,
    ''' puis la fenêtre est fermée. Les boîtes de message sont acceptées (OK / Oui) et leur texte noté dans Messages ;
    ''' les boîtes Ouvrir / Enregistrer reçoivent le texte suivant de Fichiers.
    ''' </summary>
    Private Function Ouvrir(texte As String, action As Action(Of Form_Comparaison)) As Form_Comparaison
        ' Runs the window as the command does: the action executes from the Shown event while Play
        ' is running, and the window is closed afterwards even when the action throws, so Play
        ' returns without waiting for a user.
        Dim f As New Form_Comparaison
        Dim erreur As Exception = Nothing
        AddHandler f.Shown, Sub()
                                Try
                                    action(f)
                                Catch ex As Exception
                                    ' The exception is only kept here: throwing from an event
                                    ' handler would surface in the message loop instead of in the
                                    ' test.
                                    erreur = ex
                                End Try
                                f.Close()
                            End Sub
        ' A Windows Forms timer ticks on the UI thread, so Repondre can answer boxes and file
        ' dialogs opened during Load_save or Play; it starts before Load_save so boxes raised
        ' while loading the text are answered too.
        Using t As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler t.Tick, AddressOf Repondre
            t.Start()
            f.Load_save(texte)
            Assert.True(f.Play())
        End Using
        ' Rethrown after the window has closed, with ExceptionDispatchInfo keeping the original
        ' stack trace of the failed assertion.
        If erreur IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(erreur).Throw()
        ' The closed form is returned so tests can still assert on its grids and log.
        Return f
    End Function

    ''' <summary>
    ''' Lance la commande DRANERO.DEV.PLSETUDE (Executer) ; action s'exécute dans la fenêtre qu'elle affiche, puis
    ''' la fenêtre est fermée.
    ''' </summary>
    Private Sub Commande(action As Action(Of Form_Comparaison))
        ' Same pattern as Ouvrir, but the window is created inside Executer, so it is looked up in
        ' Application.OpenForms on a timer tick and the action is attached to its Shown event from
        ' there.
        Dim erreur As Exception = Nothing
        Dim vue As Form_Comparaison = Nothing
        Using t As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler t.Tick, AddressOf Repondre
            AddHandler t.Tick, Sub()
                                   ' Once vue is set, later ticks do nothing here and only
                                   ' Repondre keeps answering boxes, so the Shown handler is added
                                   ' once.
                                   If vue IsNot Nothing Then Return
                                   vue = Application.OpenForms.OfType(Of Form_Comparaison)().FirstOrDefault()
                                   If vue Is Nothing Then Return
                                   AddHandler vue.Shown, Sub()
                                                             Try
                                                                 action(vue)
                                                             Catch ex As Exception
                                                                 erreur = ex
                                                             End Try
                                                             vue.Close()
                                                         End Sub
                               End Sub
            t.Start()
            ' Executer returns only after the window has closed, so the Using keeps the timer
            ' alive for the whole command.
            Call New Class_Plugins_FORM.FORM_PLUGINS_DRANERO_ETUDE().Executer()
        End Using
        ' Fails the test when the command never opened a comparison window.
        Assert.NotNull(vue)
        If erreur IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(erreur).Throw()
    End Sub

    ''' <summary>
    ''' Answers every pending message box and file dialog on each tick. The open forms are copied to
    ''' an array first because clicking a button closes a form and changes the collection. Both
    ''' kinds are recognised by runtime type name and the message text comes from a non-public
    ''' field, so this depends on the Windows Forms implementation the tests run on.
    ''' </summary>
    Private Sub Repondre(sender As Object, e As EventArgs)
        For Each fo As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If fo.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(fo.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(fo)))
            ElseIf fo.GetType().Name = "DialogForm" Then
                ' A file dialog takes the next queued path in its first combo box whose style
                ' accepts typed text; the accept button below then confirms it.
                Controles(fo).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = Fichiers.Dequeue()
            Else
                ' Any other form, including the windows under test, is left alone and never gets
                ' its AcceptButton clicked.
                Continue For
            End If
            CType(fo.AcceptButton, Button).PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' Flattens the control tree depth first, each control followed by all its descendants, so
    ''' controls nested in panels of a dialog are found.
    ''' </summary>
    Private Shared Function Controles(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(Controles(k)))
    End Function

    ''' <summary>Ouvre le DWG 2 par le bouton "Ouvrir" de la barre du DWG 2.</summary>
    Private Sub Ouvrir_DWG2(f As Form_Comparaison, nom As String)
        ' The path is queued before the click because the click opens the Open dialog and Repondre
        ' answers it during that same call.
        Fichiers.Enqueue(Chemin(nom))
        f.OuvrirToolStripButton_ouvrir_verification.PerformClick()
    End Sub

    Private Shared Function Ligne(g As DataGridView, repere As String) As DataGridViewRow
        ' First throws when no row has that REPERE, which turns a missing row into a test failure.
        Return g.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells("REPERE").Value) = repere)
    End Function

    Private Shared Function Etat(g As DataGridView, repere As String) As String
        ' Status the comparison wrote for that row, such as "Ok", "Erreur" or "Introuvable".
        Return CStr(Ligne(g, repere).Cells("DRANERO-VERIFICATIONS").Value)
    End Function

    Private Shared Function Cles(g As DataGridView, colonne As String) As String()
        ' Values in current row order, so after a sort it gives the displayed order; naming a
        ' column the grid lacks throws.
        Return g.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(colonne).Value)).ToArray()
    End Function

    ''' <summary>Saisie de l'utilisateur dans une cellule (édition, validation).</summary>
    Private Shared Sub Saisir(g As DataGridView, repere As String, colonne As String, texte As String)
        ' Goes through CurrentCell, BeginEdit and EndEdit so the grid raises its edit events as
        ' for typing; setting Value directly, as other tests do, skips the editing control.
        ' EditingControl exists only while an edit is in progress, hence BeginEdit first.
        g.CurrentCell = Ligne(g, repere).Cells(colonne)
        g.BeginEdit(True)
        g.EditingControl.Text = texte
        g.EndEdit()
    End Sub

    Private Shared Function Journal(f As Form_Comparaison) As String
        ' Log box of the comparison window; tests search it for file names and status lines.
        Return f.RichTextBox_info_commande_2.Text
    End Function
#End Region

#Region "Travaux"
    ''' <summary>
    ''' Two command runs share the static study text. The first has none, so the window opens on the
    ''' parameters tab with an empty grid and the two messages in this order; saving there stores
    ''' the configuration. The second run starts from it and lands on the cable list with the three
    ''' d1 cables imported.
    ''' </summary>
    <Fact>
    Public Sub la_commande_ouvre_la_fenetre_sur_le_DWG1_et_garde_la_configuration()
        Commande(Sub(f)
                     Assert.Same(f.TabPage_Parametre, f.TabControl_etude_electrique.SelectedTab)
                     Assert.Contains("CABLE", f.CheckedListBox_liste_bloc_DWG1.Items.Cast(Of String))
                     Assert.Equal(0, f.DataGridView_DWG1.Rows.Count)
                     Assert.Equal({"Merci de sélectionner des blocs pour importer des attributs", "En cours de développement, vérifier vos plans"}, Messages)
                     ' La configuration choisie est enregistrée comme plugin.
                     f.RichTextBox_commentaire.Text = "Comparaison câbles"
                     f.CheckedListBox_liste_bloc_DWG1.SetItemChecked(f.CheckedListBox_liste_bloc_DWG1.Items.IndexOf("CABLE"), True)
                     Ouvrir_DWG2(f, "d2.dwg")
                     ' Save path queued before the button that opens the Save dialog.
                     Fichiers.Enqueue(Chemin("plugin.dranero"))
                     f.Button_save_as_plugin.PerformClick()
                 End Sub)
        ' L'ouverture suivante de la commande reprend cette configuration et importe le DWG 1.
        Commande(Sub(f)
                     Assert.Same(f.TabPage_carnet_cables, f.TabControl_etude_electrique.SelectedTab)
                     Assert.Equal("Comparaison câbles", f.RichTextBox_commentaire.Text)
                     Assert.Equal({"CABLE"}, f.CheckedListBox_liste_bloc_DWG1.CheckedItems.Cast(Of String))
                     Assert.Equal(3, f.DataGridView_DWG1.Rows.Count)
                 End Sub)
        ' The main form's log is read after both runs have finished.
        Assert.Contains("CABLE", Principal.RichTextBox_info_commande.Text)
    End Sub

    <Fact>
    Public Sub choisir_les_blocs_et_la_correspondance_puis_verifier_un_lot()
        ' f_ok repeats d1 and f_err differs only on C2 (6 instead of 4), so a batch of the two
        ' verifies the first and stops on the second.
        Dessin("f_ok.dwg", "C1|2.5", "C2|4", "C3|1.5")
        Dessin("f_err.dwg", "C1|2.5", "C2|6", "C3|1.5")
        Commande(Sub(f)
                       f.CheckedListBox_liste_bloc_DWG1.SetItemChecked(f.CheckedListBox_liste_bloc_DWG1.Items.IndexOf("CABLE"), True)
                       f.Button_actualiser_fichier_1.PerformClick()
                       Fichiers.Enqueue(Chemin("d2.dwg"))
                       f.Button_open_file_2.PerformClick()
                       f.CheckedListBox_liste_bloc_DWG2.SetItemChecked(f.CheckedListBox_liste_bloc_DWG2.Items.IndexOf("CABLE"), True)
                       f.Button_importer_att_fichier_2.PerformClick()
                       ' Correspondance remplie d'office (REPERE, SECTION), sans repère unique : erreur signalée.
                       Dim m = f.DataGridView_correspondance
                       ' After both imports the correspondence grid is pre-filled from the
                       ' attributes, column 1 holding the drawing 1 names; no row is marked unique
                       ' yet, which the salmon first cell reports.
                       Assert.Equal({"REPERE", "SECTION"}, m.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
                       Assert.Equal(Color.LightSalmon, m(0, 0).Style.BackColor)
                       ' Cocher "Rep. Unique" sur REPERE : les repères des deux tableaux suivent.
                       m(0, 0).Value = True
                       ' Setting Value raises no click, so the protected OnCellClick is invoked
                       ' through reflection to run the window's click handler on cell (0,0), which
                       ' rebuilds the keys of both grids.
                       GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m, {New DataGridViewCellEventArgs(0, 0)})
                       ' In Visual Basic "<>" treats Nothing as an empty string, so the filter
                       ' drops both empty keys and the blank rows added for alignment.
                       Assert.Equal({"C1", "C2", "C3"}, Cles(f.DataGridView_DWG1, "DRANERO-REPERE_UNIQUE_DWG1").Where(Function(k) k <> ""))
                       Assert.Equal({"C1", "C2"}, Cles(f.DataGridView_DWG2, "DRANERO-REPERE_UNIQUE_DWG2").Where(Function(k) k <> ""))
                       ' Lot de DWG 2 avec les blocs cochés : le fichier qui diffère arrête la vérification.
                       Fichiers.Enqueue(String.Join(" ", {"f_ok.dwg", "f_err.dwg"}.Select(Function(n) """" & Chemin(n) & """")))
                       f.OuvrirPlusieursFichiersToolStripMenuItem.PerformClick()
                       ' Worked case: f_ok matches on C1, C2 and C3 and is logged with " - OK";
                       ' f_err has C2 = 6 against 4, so it is not, and the C2 row stays listed.
                       Assert.Contains(Chemin("f_ok.dwg") & " - OK", Journal(f))
                       Assert.DoesNotContain(Chemin("f_err.dwg") & " - OK", Journal(f))
                       Assert.Contains("C2", Cles(f.DataGridView_DWG2, "REPERE"))
                       ' Ligne ajoutée, nom de colonne choisi dans la liste du DWG 1.
                       f.Button_Ajouter_ligne.PerformClick()
                       m.CurrentCell = m(1, 2)
                       f.ListBox_carnet_cables.SelectedItem = "SECTION"
                       Assert.Equal("SECTION", m(1, 2).Value)
                   End Sub)
    End Sub

    <Fact>
    Public Sub valider_et_analyser_les_parametres()
        ' Column 2 of the correspondence holds the drawing 2 names and row 1 is SECTION. A name d2
        ' lacks turns that cell red and the analyse button tomato; restoring it turns the button
        ' green, and C2 then reads Erreur because its sections are 4 and 6.
        Dim f1 = Ouvrir(SETUP, Sub(f)
                                   Ouvrir_DWG2(f, "d2.dwg")
                                   f.TabControl_etude_electrique.SelectedTab = f.TabPage_Parametre
                                   f.DataGridView_correspondance(2, 1).Value = "SECTIONX"
                                   f.Button_analyser_parametre.PerformClick()
                                   Assert.Equal(Color.Red, f.DataGridView_correspondance(2, 1).Style.BackColor)
                                   Assert.Equal(Color.Tomato, f.Button_analyser_parametre.BackColor)
                                   f.DataGridView_correspondance(2, 1).Value = "SECTION"
                                   f.Button_analyser_parametre.PerformClick()
                                   Assert.Equal(Color.Green, f.Button_analyser_parametre.BackColor)
                                   Assert.Equal("Erreur", Etat(f.DataGridView_DWG1, "C2"))
                                   ' Aucun bloc coché dans le DWG 1 : message et bouton en rouge.
                                   f.CheckedListBox_liste_bloc_DWG1.SetItemChecked(f.CheckedListBox_liste_bloc_DWG1.Items.IndexOf("CABLE"), False)
                                   f.Button_actualiser_fichier_1.PerformClick()
                                   Assert.Equal(Color.Tomato, f.Button_actualiser_fichier_1.BackColor)
                               End Sub)
        ' The expected text has two spaces before "est", matching the log exactly.
        Assert.Contains("Le REPERE SECTIONX  est introuvable", Journal(f1))
        Assert.Contains("Merci de sélectionner des blocs dans le fichier DWG 1, actuellement aucun bloc de sélectionné", Messages)
    End Sub

    <Fact>
    Public Sub ouvrir_le_DWG2()
        ' Opening d2 checks the configured CABLE block in the drawing 2 list. Rows are aligned by
        ' key: C3 exists only in d1, so drawing 2 gets an empty, read-only, light gray row at the
        ' same index.
        Dim f1 = Ouvrir(SETUP, Sub(f) Ouvrir_DWG2(f, "d2.dwg"))
        Assert.Equal({"CABLE"}, f1.CheckedListBox_liste_bloc_DWG2.CheckedItems.Cast(Of String))
        ' Lignes alignées : C3 absent du DWG 2 y a une ligne grise non modifiable.
        Assert.Equal({"C1", "C2", "C3"}, Cles(f1.DataGridView_DWG1, "DRANERO-REPERE_UNIQUE_DWG1"))
        Assert.Equal({"C1", "C2", Nothing}, Cles(f1.DataGridView_DWG2, "DRANERO-REPERE_UNIQUE_DWG2"))
        Assert.True(f1.DataGridView_DWG2.Rows(2).ReadOnly)
        Assert.Equal(Color.LightGray, f1.DataGridView_DWG2("REPERE", 2).Style.BackColor)
    End Sub

    <Fact>
    Public Sub comparer_et_colorer()
        ' Worked comparison of d1 with d2: C1 has 2.5 on both sides, so Ok and light green; C2 has
        ' 4 against 6, so Erreur and light salmon on both sides, with 6 in the drawing 1 tooltip;
        ' C3 has no partner, so Introuvable and light yellow. Only two drawing 2 rows are checked
        ' since the third is the blank alignment row.
        Dim f1 = Ouvrir(SETUP, Sub(f)
                                   Ouvrir_DWG2(f, "d2.dwg")
                                   f.ToolStripButton4.PerformClick()
                               End Sub)
        Dim g1 = f1.DataGridView_DWG1, g2 = f1.DataGridView_DWG2
        Assert.Equal({"Ok", "Erreur", "Introuvable"}, Cles(g1, "DRANERO-VERIFICATIONS"))
        Assert.Equal({"Ok", "Erreur"}, Cles(g2, "DRANERO-VERIFICATIONS").Take(2))
        Assert.Equal(Color.LightGreen, Ligne(g1, "C1").Cells("SECTION").Style.BackColor)
        Assert.Equal(Color.LightSalmon, Ligne(g1, "C2").Cells("SECTION").Style.BackColor)
        Assert.Equal(Color.LightSalmon, Ligne(g2, "C2").Cells("SECTION").Style.BackColor)
        Assert.Contains("6", Ligne(g1, "C2").Cells("SECTION").ToolTipText)
        Assert.Equal(Color.LightYellow, Ligne(g1, "C3").Cells("SECTION").Style.BackColor)
        Assert.Contains("Vérification C2", Journal(f1))
    End Sub

    <Fact>
    Public Sub les_tableaux_restent_alignes_au_tri()
        ' Sorting drawing 1 by REPERE descending must move the drawing 2 rows with it, the blank
        ' row for C3 going first; that order must still hold after the two toolbar buttons clicked
        ' next.
        Ouvrir(SETUP, Sub(f)
                          Ouvrir_DWG2(f, "d2.dwg")
                          f.DataGridView_DWG1.Sort(f.DataGridView_DWG1.Columns("REPERE"), ComponentModel.ListSortDirection.Descending)
                          Assert.Equal({"C3", "C2", "C1"}, Cles(f.DataGridView_DWG1, "DRANERO-REPERE_UNIQUE_DWG1"))
                          Assert.Equal({Nothing, "C2", "C1"}, Cles(f.DataGridView_DWG2, "DRANERO-REPERE_UNIQUE_DWG2"))
                          f.ToolStripButton_actualiser_tableau_verif.PerformClick()
                          f.ToolStripButton1.PerformClick()
                          Assert.Equal({Nothing, "C2", "C1"}, Cles(f.DataGridView_DWG2, "REPERE"))
                      End Sub)
    End Sub

    <Fact>
    Public Sub une_saisie_est_ecrite_dans_le_bloc_de_son_dessin()
        ' Typing 6 into C2 of drawing 1 makes it equal to d2, so it turns Ok; typing 3 into C1 of
        ' drawing 2 makes it differ from 2.5, so it turns Erreur. Valeur reads the files on disk,
        ' so the checks after the window closes show that closing saved both drawings.
        Dim f1 = Ouvrir(SETUP, Sub(f)
                                   Ouvrir_DWG2(f, "d2.dwg")
                                   Saisir(f.DataGridView_DWG1, "C2", "SECTION", "6")
                                   Assert.Equal("Ok", Etat(f.DataGridView_DWG1, "C2"))
                                   Saisir(f.DataGridView_DWG2, "C1", "SECTION", "3")
                                   Assert.Equal("Erreur", Etat(f.DataGridView_DWG2, "C1"))
                               End Sub)
        ' La fermeture enregistre les deux dessins.
        Assert.Equal("6", Valeur("d1.dwg", "C2", "SECTION"))
        Assert.Equal("3", Valeur("d2.dwg", "C1", "SECTION"))
        Assert.Contains("..MAJ...", Journal(f1))
    End Sub

    <Fact>
    Public Sub prendre_la_valeur_de_l_autre_fichier()
        ' The context menu is shown for one selected cell, C2 SECTION, and its item imports the
        ' value from the other drawing: 6 from d2 replaces 4, the row turns Ok, and the in-memory
        ' DWG1 already holds 6 without any save.
        Ouvrir(SETUP, Sub(f)
                          Ouvrir_DWG2(f, "d2.dwg")
                          Dim g1 = f.DataGridView_DWG1
                          g1.ClearSelection()
                          Ligne(g1, "C2").Cells("SECTION").Selected = True
                          f.ContextMenuStrip_clique_droit__DWG1.Show(g1, New Point(5, 5))
                          Assert.Contains("Importer la valeur", f.ToolStripMenuItem_DWG1.Text)
                          f.ToolStripMenuItem_DWG1.PerformClick()
                          f.ContextMenuStrip_clique_droit__DWG1.Close()
                          Assert.Equal("6", Ligne(g1, "C2").Cells("SECTION").Value)
                          Assert.Equal("Ok", Etat(g1, "C2"))
                          Assert.Equal("6", Valeur(Principal.DWG1, "C2", "SECTION"))
                      End Sub)
    End Sub

    <Fact>
    Public Sub effacer_les_lignes_introuvables()
        ' After ToolStripButton2 only keys found in both drawings remain: C3, present only in d1,
        ' is removed from both grids, blank row included.
        Dim f1 = Ouvrir(SETUP, Sub(f)
                                   Ouvrir_DWG2(f, "d2.dwg")
                                   f.ToolStripButton2.PerformClick()
                               End Sub)
        Assert.Equal({"C1", "C2"}, Cles(f1.DataGridView_DWG1, "REPERE"))
        Assert.Equal({"C1", "C2"}, Cles(f1.DataGridView_DWG2, "REPERE"))
    End Sub

    <Fact>
    Public Sub doublons_et_cables_identiques_dans_le_DWG1()
        ' dup.dwg holds C1 twice, with sections 2.5 and 4, and C2 once. Both C1 rows are marked as
        ' duplicates and exactly two rows are flagged ERREUR by the identical-cable check; values
        ' are sorted before comparing because row order is not what is tested.
        Dessin("dup.dwg", "C1|2.5", "C1|4", "C2|4")
        Ouvrir_DWG1("dup.dwg")
        Dim f1 = Ouvrir(SETUP, Sub(f)
                                   Ouvrir_DWG2(f, "d2.dwg")
                                   f.ToolStripMenuItem_Verife_doublon.PerformClick()
                                   f.ToolStripMenuItem_verifier_cable_identique.PerformClick()
                               End Sub)
        Dim g1 = f1.DataGridView_DWG1
        Assert.Equal({"Doublon", "Doublon", ""}, Cles(g1, "DRANERO-DOUBLONS").OrderByDescending(Function(s) s))
        Assert.Equal(Color.LightCoral, Ligne(g1, "C1").Cells("DRANERO-DOUBLONS").Style.BackColor)
        Assert.Equal({"ERREUR", "ERREUR", ""}, Cles(g1, "DRANERO-IDENTIQUE").OrderByDescending(Function(s) s))
        Assert.Contains("Doublon trouvé indiqué en rouge dans le tableau", Messages)
        Assert.Contains("Différences indiquées en rouge sur le carnet de câbles", Messages)
    End Sub

    <Fact>
    Public Sub verifier_plusieurs_fichiers_DWG2()
        ' Batch of three files where only f_err differs (C2 = 6). Before any batch the continue
        ' button logs nothing. The batch stops on f_err, leaving only its C2 row in the drawing 2
        ' grid; after ToolStripButton3 and continuing, all three are logged OK and f_err on disk
        ' holds drawing 1's value 4.
        Dessin("f_ok.dwg", "C1|2.5", "C2|4")
        Dessin("f_err.dwg", "C1|2.5", "C2|6")
        Dessin("f_ok2.dwg", "C1|2.5", "C2|4")
        Dim f1 = Ouvrir(SETUP, Sub(f)
                                   f.ActualiserLeDWG1ÀChaqueOuvertureDeFichierToolStripMenuItem.Checked = True
                                   f.SupprimerLesCâblesIntrouvableDWG1ToolStripMenuItem.Checked = True
                                   ' Sans lot en cours, "Continuer vérification" ne fait rien.
                                   f.ToolStripButton_verifier.PerformClick()
                                   Assert.DoesNotContain(" - OK", Journal(f))
                                   Fichiers.Enqueue(String.Join(" ", {"f_ok.dwg", "f_err.dwg", "f_ok2.dwg"}.Select(Function(n) """" & Chemin(n) & """")))
                                   f.OuvrirPlusieursFichiersToolStripMenuItem.PerformClick()
                                   ' Arrêt sur f_err : la ligne C2 en erreur reste ; correction vers le DWG 2 puis reprise.
                                   Assert.Equal({"C2"}, Cles(f.DataGridView_DWG2, "REPERE"))
                                   f.ToolStripButton3.PerformClick()
                                   f.ContinuerVérificationToolStripMenuItem.PerformClick()
                               End Sub)
        Dim log = Journal(f1)
        Assert.Contains(Chemin("f_ok.dwg") & " - OK", log)
        Assert.Contains(Chemin("f_err.dwg") & " - OK", log)
        Assert.Contains(Chemin("f_ok2.dwg") & " - OK", log)
        Assert.Equal("4", Valeur("f_err.dwg", "C2", "SECTION"))
    End Sub

    <Fact>
    Public Sub un_fichier_illisible_du_lot_est_signale_et_pas_dit_OK()
        ' A text file named .dwg cannot be read as a drawing; the batch logs it as unopenable and
        ' never as OK.
        Dessin("f_ok.dwg", "C1|2.5", "C2|4", "C3|1.5")
        File.WriteAllText(Chemin("illisible.dwg"), "pas un dessin")
        Dim f1 = Ouvrir(SETUP, Sub(f)
                                   Fichiers.Enqueue(String.Join(" ", {"f_ok.dwg", "illisible.dwg"}.Select(Function(n) """" & Chemin(n) & """")))
                                   f.OuvrirPlusieursFichiersToolStripMenuItem.PerformClick()
                               End Sub)
        Assert.Contains("Impossible d'ouvrir le fichier " & Chemin("illisible.dwg"), Journal(f1))
        Assert.DoesNotContain(Chemin("illisible.dwg") & " - OK", Journal(f1))
    End Sub

    <Fact>
    Public Sub sans_DWG_2_une_saisie_du_DWG_1_est_ecrite_dans_le_dessin()
        ' With no drawing 2 open, an edit in the drawing 1 grid still reaches the in-memory DWG1.
        Commande(Sub(f)
                     f.CheckedListBox_liste_bloc_DWG1.SetItemChecked(f.CheckedListBox_liste_bloc_DWG1.Items.IndexOf("CABLE"), True)
                     f.Button_actualiser_fichier_1.PerformClick()
                     Saisir(f.DataGridView_DWG1, "C2", "SECTION", "9")
                     Assert.Equal("9", Valeur(Principal.DWG1, "C2", "SECTION"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub enregistrer_les_dessins()
        ' Values are set directly, then the two save buttons are clicked; Valeur reads them back
        ' from d1 and d2 on disk.
        Ouvrir(SETUP, Sub(f)
                          Ouvrir_DWG2(f, "d2.dwg")
                          Ligne(f.DataGridView_DWG1, "C2").Cells("SECTION").Value = "5"
                          Ligne(f.DataGridView_DWG2, "C1").Cells("SECTION").Value = "7"
                          f.ToolStripButton_save.PerformClick()
                          f.ToolStripButton5.PerformClick()
                          Assert.Equal("5", Valeur("d1.dwg", "C2", "SECTION"))
                          Assert.Equal("7", Valeur("d2.dwg", "C1", "SECTION"))
                          ' Le tableau du DWG 2 défilé vers la droite (colonnes élargies) puis effacé.
                          Dim g2 = f.DataGridView_DWG2
                          ' Widening every column and moving to the last visible one forces a
                          ' horizontal scroll; DoEvents lets the grid lay out, so the clearing is
                          ' checked while the grid is scrolled and must leave no columns.
                          For Each c As DataGridViewColumn In g2.Columns : c.Width = 600 : Next
                          g2.CurrentCell = g2(g2.Columns.Cast(Of DataGridViewColumn).Last(Function(c) c.Visible).Index, 0)
                          Application.DoEvents()
                          Assert.True(g2.HorizontalScrollingOffset > 0)
                          f.ToolStripButton_effacer_tableau_verif.PerformClick()
                          Application.DoEvents()
                          Assert.Equal(0, f.DataGridView_DWG2.ColumnCount)
                      End Sub)
    End Sub

    <Fact>
    Public Sub le_texte_de_sauvegarde_est_cree_et_relu()
        ' With the study text preset, the command loads it at once: the correspondence shows
        ' REPERE and SECTION for drawing 2 and the drawing 1 keys are built. Saving as plugin must
        ' reproduce SETUP exactly, in the file and in the shared text.
        Dim fichier = Chemin("plugin.dranero")
        Class_Plugins_FORM.FORM_PLUGINS_DRANERO_ETUDE.Str_save_etude = SETUP
        Commande(Sub(f)
                     Assert.Equal({"REPERE", "SECTION"}, f.DataGridView_correspondance.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)))
                     Assert.Equal({"C1", "C2", "C3"}, Cles(f.DataGridView_DWG1, "DRANERO-REPERE_UNIQUE_DWG1"))
                     Ouvrir_DWG2(f, "d2.dwg")
                     Fichiers.Enqueue(fichier)
                     f.TabControl_etude_electrique.SelectedTab = f.TabPage_Parametre
                     f.Button_save_as_plugin.PerformClick()
                     Assert.Contains("Création Save Temp OK", Journal(f))
                 End Sub)
        Assert.Equal(SETUP, File.ReadAllText(fichier))
        Assert.Equal(SETUP, Class_Plugins_FORM.FORM_PLUGINS_DRANERO_ETUDE.Str_save_etude)
    End Sub
#End Region

#Region "Règles"
    <Fact>
    Public Sub Le_repere_unique_joint_les_attributs_coches_et_une_seule_ligne_suffit()
        ' With both rows marked unique the key joins the values with "-", so C2-4 in d1 meets C2-6
        ' in d2, C2 has no partner and reads Introuvable instead of Erreur.
        Dim deux = SETUP.Replace("#DATA-1#False", "#DATA-1#True")
        Dim f1 = Ouvrir(deux, Sub(f) Ouvrir_DWG2(f, "d2.dwg"))
        Assert.Equal({"C1-2.5", "C2-4", "C3-1.5"}, Cles(f1.DataGridView_DWG1, "DRANERO-REPERE_UNIQUE_DWG1").Take(3))
        Assert.Equal("Introuvable", Etat(f1.DataGridView_DWG1, "C2"))
        ' un second attribut coché que le DWG 2 n'a pas : sa coche est ôtée et la clé garde le premier
        Dim absent = Ouvrir(deux.Replace("#DATA-3#SECTION", "#DATA-3#TYPE"), Sub(f) Ouvrir_DWG2(f, "d2.dwg"))
        Assert.Equal(False, absent.DataGridView_correspondance("Column_Unique", 1).Value)
        Assert.Equal("C2", Ligne(absent.DataGridView_DWG2, "C2").Cells("DRANERO-REPERE_UNIQUE_DWG2").Value)

        ' A single row comparing only REPERE: C1 and C2 both match whatever their sections, and C3
        ' still has no partner.
        Dim une = String.Join(vbCrLf, "V0.1", "", "1", "#DWG1#CABLE", "#DWG2#CABLE", "#DATA-1#True", "#DATA-2#REPERE", "#DATA-3#REPERE")
        Dim f2 = Ouvrir(une, Sub(f) Ouvrir_DWG2(f, "d2.dwg"))
        Assert.Equal(1, f2.DataGridView_correspondance.Rows.Count)
        Assert.Equal({"Ok", "Ok", "Introuvable"}, Cles(f2.DataGridView_DWG1, "DRANERO-VERIFICATIONS"))
    End Sub

    <Fact>
    Public Sub La_comparaison_ignore_espaces_majuscules_points_et_virgules()
        ' opt.dwg writes C1 as "c 1" with section "2,5"; matching d1's C1 and 2.5 shows that case,
        ' spaces and comma against dot are ignored, while the row keeps the text as written. C4
        ' exists only in opt.dwg, so it is Introuvable and light yellow on the drawing 2 side.
        Dessin("opt.dwg", "c 1|2,5", "C2|4", "C4|1")
        Dim f1 = Ouvrir(SETUP, Sub(f) Ouvrir_DWG2(f, "opt.dwg"))
        Assert.Equal({"Ok", "Ok", "Introuvable"}, Cles(f1.DataGridView_DWG1, "DRANERO-VERIFICATIONS").Take(3))
        Assert.Equal(Color.LightGreen, Ligne(f1.DataGridView_DWG2, "c 1").Cells("SECTION").Style.BackColor)
        Assert.Equal("Introuvable", Etat(f1.DataGridView_DWG2, "C4"))
        Assert.Equal(Color.LightYellow, Ligne(f1.DataGridView_DWG2, "C4").Cells("SECTION").Style.BackColor)
    End Sub

    <Fact>
    Public Sub Le_doublon_compte_chaque_paire_et_ignore_les_reperes_vides()
        ' Direct call on a bare grid with keys A, A, "", B, A. The expected 6 equals the ordered
        ' pairs among the three A rows (3 × 2); those rows are marked, the single B row gets a
        ' gray duplicate cell, and the empty key is left unstyled.
        Using f As New Form_Comparaison, g As New DataGridView With {.AllowUserToAddRows = False}
            g.Columns.Add("K", "K")
            For Each k In {"A", "A", "", "B", "A"}
                g.Rows.Add(k)
            Next
            Assert.Equal(6, f.Verifier_Doublon(g, "K", True))
            Assert.Equal({"Doublon", "Doublon", "", "", "Doublon"}, Cles(g, "DRANERO-DOUBLONS"))
            Assert.Equal(Color.LightGray, g("DRANERO-DOUBLONS", 3).Style.BackColor)
            Assert.Equal(Color.Empty, g("DRANERO-DOUBLONS", 2).Style.BackColor)
        End Using
    End Sub
#End Region

End Class
