Imports System.Text
Imports Plugins_CAD_V2
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

' Tests de Form_Dossier, ouverte comme le programme l'ouvre : la commande DRANERO.Dossier.OpenFolderDWG
' (Class_Plugins_Dossier.FORM_DOSSIER_DWG.Executer) sur DWG1. Le dessin de test est fait par l'API du remplaçant Teigha :
' trois cartouches dans l'espace objet (insérés dans le désordre), un dans chacune des présentations "Plan RDC" (onglet 1)
' et "Plan R+1" (onglet 2), et un bloc DRANERO_SOMMAIRE.
Public Class FormDossierTests
    Implements IDisposable

    ''' <summary>
    ''' Fresh temporary folder per test instance for the parameter file, the drawing and any
    ''' outputs; Dispose deletes it.
    ''' </summary>
    Private ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "FormDossierTests_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Set once in the constructor; Relire_fichier and the PDF test read this path.
    ''' </summary>
    Private ReadOnly Fichier_DWG As String

    ' N_PLAN de chaque cartouche -> (position dans l'espace objet ou présentation, dates renseignées)
    Private Shared ReadOnly Tags_indice As String() = {"IND", "DATE", "DESC", "DESSINE", "VERIFIE", "APPROUVE"}

    ''' <summary>
    ''' The parameter file is written first because the window reads it from
    ''' Str_mon_dossier_plugins; the drawing is then opened into the main form's DWG1, which is what
    ''' the command works on.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dossier)
        Fichier_DWG = Path.Combine(Dossier, "dossier.dwg")
        Ecrire_parametres(Dossier, 90)
        Creer_dessin(Fichier_DWG)
        Dim f = Principale
        f.Str_mon_dossier_plugins = Dossier
        Using t As New Class_DRANERO_Teigha
            t.Open_DWG(f.DWG1, Fichier_DWG, f.lm1)
        End Using
    End Sub

    ''' <summary>
    ''' Disposing DWG1 and clearing the default main form instance makes the next access to
    ''' Principale build a new form, so no grid or drawing carries over; failures while disposing or
    ''' deleting are ignored.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Principale.DWG1?.Dispose()
        Catch
        End Try
        Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2 = Nothing
        Try
            Directory.Delete(Dossier, True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Read on each access rather than kept in a field, because Dispose replaces the default
    ''' instance.
    ''' </summary>
    Private Shared ReadOnly Property Principale As Form_Plugins_CAD_V2
        Get
            Return Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2
        End Get
    End Property

#Region "Dessin et paramétres de test"

    ''' <summary>
    ''' Writes the parameter file: a header, the percentage, the block list, one "variable=attribute
    ''' tag" line per field, then the extra lines, appended after the defaults so a repeated key
    ''' appears last.
    ''' </summary>
    Private Shared Sub Ecrire_parametres(dossier As String, pourcent As Integer, ParamArray lignes_en_plus As String())
        Dim l As New List(Of String) From {"DOSSIER-PARAMETRE-V0.1", "PERCENT=" & pourcent, "LISTE_BLOC=CARTOUCHE",
            "Str_NOM_SOCIETE=SOCIETE", "Str_ADRESSE=ADRESSE", "Str_N_PLAN=N_PLAN", "Str_DESIGNATION_PLAN_1=DESIGNATION_1",
            "Str_Nom_du_folio=NOM_FOLIO", "Str_Repere_folio=REPERE", "Str_Nombre_folio=NB_FOLIO",
            "Str_Folio_suivant_nombre=FOLIO_SUIVANT", "Str_Date=DATE", "Str_ID_INDICE=INDICE"}
        ' The six prefixes pair by index with Tags_indice, so for letter B, k = 1 gives
        ' "Str_DATE_B=DATE_B" and k = 2 gives "Str_MODIF_B=DESC_B"; letters A to C give 18 lines.
        Dim vars As String() = {"Str_IND_", "Str_DATE_", "Str_MODIF_", "Str_DESSINE_", "Str_VERIFIE_", "Str_APPROUVER_"}
        For Each lettre In {"A", "B", "C"}
            For k = 0 To 5
                l.Add(vars(k) & lettre & "=" & Tags_indice(k) & "_" & lettre)
            Next
        Next
        l.AddRange(lignes_en_plus)
        ' Encoding.UTF8 makes WriteAllLines start the file with a byte order mark.
        File.WriteAllLines(Path.Combine(dossier, "PARAMETRE-DOSSIER.INIPLS"), l, Encoding.UTF8)
    End Sub

    ' Cartouche i : N_PLAN = "P" & i, NOM_FOLIO = "F" & i, REPERE = "R" & i ; nb_dates = nombre d'indices datés (A, B...)
    Private Shared Function Valeurs_cartouche(i As Integer, nb_dates As Integer, Optional societe As String = "DRANERO") As Dictionary(Of String, String)
        ' Every tag of the CARTOUCHE definition comes from these keys and Inserer indexes the
        ' dictionary by tag, so an added tag needs a value here. For i = 2, nb_dates = 1: N_PLAN
        ' P2, NOM_FOLIO F2, REPERE R2, IND_A "A" and IND_B "B" set, but only the A date and
        ' description filled; IND_C stays empty.
        Dim v As New Dictionary(Of String, String) From {{"SOCIETE", societe}, {"N_PLAN", "P" & i}, {"DESIGNATION_1", "D" & i},
            {"NOM_FOLIO", "F" & i}, {"REPERE", "R" & i}, {"NB_FOLIO", ""}, {"FOLIO_SUIVANT", ""}, {"DATE", ""}, {"INDICE", ""}}
        For j = 0 To 2
            Dim lettre = "ABC".Substring(j, 1)
            ' Only the first nb_dates letters get a date and description, from which the tests
            ' work out the last and next revision letters.
            Dim date_ok = j < nb_dates
            v("IND_" & lettre) = If(j < 2, lettre, "")
            v("DATE_" & lettre) = If(date_ok, "0" & (j + 1) & "/01/2024", "")
            v("DESC_" & lettre) = If(date_ok, "Modif " & lettre, "")
            v("DESSINE_" & lettre) = "" : v("VERIFIE_" & lettre) = "" : v("APPROUVE_" & lettre) = ""
        Next
        Return v
    End Function

    ''' <summary>
    ''' Builds the drawing the tests use; the import test also calls it with another company value.
    ''' The new database is made the working database while the layout manager renames and creates
    ''' layouts, and the previous one is restored after saving.
    ''' </summary>
    Friend Shared Sub Creer_dessin(chemin As String, Optional societe As String = "DRANERO")
        Using db As New Database(True, True)
            Dim ancien = HostApplicationServices.WorkingDatabase
            HostApplicationServices.WorkingDatabase = db
            Using tr = db.TransactionManager.StartTransaction()
                Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForWrite)
                Dim cart = Definir_bloc(tr, bt, "CARTOUCHE", Valeurs_cartouche(1, 2).Keys, 420, 297)
                Dim som_tags As New List(Of String)
                ' Five summary entries of three tags each; "D3" pads the index, giving FOLIO_000
                ' to REPERE_004, 15 tags in all.
                For k = 0 To 4
                    som_tags.AddRange({"FOLIO_" & k.ToString("D3"), "INDICE_" & k.ToString("D3"), "REPERE_" & k.ToString("D3")})
                Next
                Dim som = Definir_bloc(tr, bt, "DRANERO_SOMMAIRE", som_tags, 100, 100)
                Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
                ' espace objet, dans le désordre : (500,0) puis (0,-400) puis (0,0)
                Inserer(tr, ms, cart, New Point3d(500, 0, 0), Valeurs_cartouche(2, 1, societe))
                Inserer(tr, ms, cart, New Point3d(0, -400, 0), Valeurs_cartouche(3, 0, societe))
                Inserer(tr, ms, cart, New Point3d(0, 0, 0), Valeurs_cartouche(1, 2, societe))
                ' The summary starts with every tag empty; the batch test expects it filled.
                Inserer(tr, ms, som, New Point3d(2000, 0, 0), som_tags.ToDictionary(Function(t) t, Function(t) ""))
                ' présentations "Plan RDC" (l'ancienne Layout1) puis "Plan R+1" ; onglets dans l'autre ordre (R+1 = 1, RDC = 2)
                Dim lm = LayoutManager.Current
                ' A new database already has Layout1, so it is renamed and then reused through the
                ' LayoutExists check, while "Plan R+1" is created.
                lm.RenameLayout("Layout1", "Plan RDC")
                ' Each tuple is (layout name, cartouche number, tab order): Plan RDC holds P4 at
                ' tab 2 and Plan R+1 holds P5 at tab 1, both with two dated revisions.
                For Each nom_i In {("Plan RDC", 4, 2), ("Plan R+1", 5, 1)}
                    Dim lay As Layout = tr.GetObject(If(lm.LayoutExists(nom_i.Item1), lm.GetLayoutId(nom_i.Item1), lm.CreateLayout(nom_i.Item1)), OpenMode.ForWrite)
                    lay.TabOrder = nom_i.Item3
                    Dim ps As BlockTableRecord = tr.GetObject(lay.BlockTableRecordId, OpenMode.ForWrite)
                    Inserer(tr, ps, cart, New Point3d(0, 0, 0), Valeurs_cartouche(nom_i.Item2, 2, societe))
                Next
                tr.Commit()
            End Using
            ' Saved while this database is still the working one; the previous working database is
            ' restored just after.
            db.SaveAs(chemin, DwgVersion.Current)
            HostApplicationServices.WorkingDatabase = ancien
        End Using
    End Sub

    ''' <summary>
    ''' Creates a block whose outline is an l by h rectangle of four lines, with attribute
    ''' definitions stacked 3 units apart from y = 5 at text height 2.5, in the order of tags.
    ''' </summary>
    Private Shared Function Definir_bloc(tr As Transaction, bt As BlockTable, nom As String, tags As IEnumerable(Of String), l As Double, h As Double) As ObjectId
        Dim btr As New BlockTableRecord With {.Name = nom}
        Dim id = bt.Add(btr)
        For Each seg In {(0.0, 0.0, l, 0.0), (l, 0.0, l, h), (l, h, 0.0, h), (0.0, h, 0.0, 0.0)}
            btr.AppendEntity(New Line(New Point3d(seg.Item1, seg.Item2, 0), New Point3d(seg.Item3, seg.Item4, 0)))
        Next
        Dim y = 5.0
        For Each tag In tags
            btr.AppendEntity(New AttributeDefinition() With {.Tag = tag, .TextString = "", .Position = New Point3d(5, y, 0), .Height = 2.5})
            y += 3
        Next
        Return id
    End Function

    ''' <summary>
    ''' Each attribute definition of the block becomes an attribute reference built with the
    ''' insert's transform, then given its text from valeurs; the TryCast skips the outline lines.
    ''' </summary>
    Private Shared Sub Inserer(tr As Transaction, espace As BlockTableRecord, bloc As ObjectId, pt As Point3d, valeurs As Dictionary(Of String, String))
        Dim br As New BlockReference(pt, bloc)
        espace.AppendEntity(br)
        Dim def As BlockTableRecord = tr.GetObject(bloc, OpenMode.ForRead)
        For Each id As ObjectId In def
            Dim ad = TryCast(tr.GetObject(id, OpenMode.ForRead), AttributeDefinition)
            If ad Is Nothing Then Continue For
            Dim ar As New AttributeReference()
            ar.SetAttributeFromBlock(ad, br.BlockTransform)
            ar.TextString = valeurs(ad.Tag)
            br.AttributeCollection.AppendAttribute(ar)
        Next
    End Sub

    ' Attributs de chaque bloc du dessin (espace objet et présentations), par N_PLAN (ou par nom de bloc sans N_PLAN).
    Private Shared Function Lire_attributs(db As Database) As Dictionary(Of String, Dictionary(Of String, String))
        ' Walks every layout, model included, and every insert in its space; each insert's
        ' attributes are stored under its N_PLAN, or under the block name when it has none, which
        ' is how the summary block is reached. A later insert with the same key replaces an
        ' earlier one.
        Dim r As New Dictionary(Of String, Dictionary(Of String, String))
        Using tr = db.TransactionManager.StartTransaction()
            Dim dict As DBDictionary = tr.GetObject(db.LayoutDictionaryId, OpenMode.ForRead)
            For Each e As DBDictionaryEntry In dict
                Dim lay As Layout = tr.GetObject(e.Value, OpenMode.ForRead)
                Dim esp As BlockTableRecord = tr.GetObject(lay.BlockTableRecordId, OpenMode.ForRead)
                For Each id As ObjectId In esp
                    Dim br = TryCast(tr.GetObject(id, OpenMode.ForRead), BlockReference)
                    If br Is Nothing Then Continue For
                    Dim v As New Dictionary(Of String, String)
                    For Each aid As ObjectId In br.AttributeCollection
                        Dim ar As AttributeReference = tr.GetObject(aid, OpenMode.ForRead)
                        v(ar.Tag) = ar.TextString
                    Next
                    r(If(v.ContainsKey("N_PLAN"), v("N_PLAN"), br.Name)) = v
                Next
            Next
            ' Commit only ends the read-only transaction; nothing is modified.
            tr.Commit()
        End Using
        Return r
    End Function

    ''' <summary>
    ''' Opens a separate copy from disk, so tests using it see only what the window saved, unlike
    ''' Lire_attributs on Principale.DWG1.
    ''' </summary>
    Private Function Relire_fichier() As Dictionary(Of String, Dictionary(Of String, String))
        Using db As New Database(False, True)
            db.ReadDwgFile(Fichier_DWG, FileOpenMode.OpenForReadAndAllShare, False, "")
            Return Lire_attributs(db)
        End Using
    End Function

#End Region

#Region "Ouverture par la commande"

    ' Lance la commande ; quand la fenêtre (modale) est affichée, action s'exécute puis la fenêtre se ferme.
    ' Les MsgBox d'information ouvertes pendant ce temps sont fermées.
    Private Shared Sub Ouvrir_dossier(action As Action(Of Form_Dossier))
        ' Two timers run while Executer blocks: one closes any message box every 100 ms, the other
        ' waits every 50 ms for a visible Form_Dossier, runs the action once thanks to fait, then
        ' closes the window so Executer returns. A failure inside the action is kept and rethrown
        ' after the command ends.
        Dim erreur As Exception = Nothing
        Dim fait As Boolean = False
        Using t As New Timer With {.Interval = 50}, t_messages As New Timer With {.Interval = 100}
            AddHandler t_messages.Tick, Sub() Fermer_messages()
            t_messages.Start()
            AddHandler t.Tick, Sub()
                                   If fait Then Return
                                   Dim f = Application.OpenForms.OfType(Of Form_Dossier).FirstOrDefault()
                                   If f Is Nothing OrElse Not f.Visible Then Return
                                   fait = True
                                   Try
                                       action(f)
                                   Catch ex As Exception
                                       erreur = ex
                                   End Try
                                   f.Close()
                               End Sub
            t.Start()
            Call New Class_Plugins_Dossier.FORM_DOSSIER_DWG().Executer()
        End Using
        Assert.True(fait, "la fenêtre Dossier ne s'est pas ouverte")
        ' The original exception is kept as the inner exception, so its message and stack stay
        ' available.
        If erreur IsNot Nothing Then Throw New Exception("Dans la fenêtre Dossier : " & erreur.Message, erreur)
    End Sub

    ''' <summary>
    ''' Closes rather than clicks, matching forms whose type name contains "MessageBox"; the list is
    ''' copied first because closing changes OpenForms.
    ''' </summary>
    Private Shared Sub Fermer_messages()
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name.Contains("MessageBox") Then f.Close()
        Next
    End Sub

    ' Les lignes de la liste, par N_PLAN du cartouche (lu dans BD1 par la poignée en fin de libellé)
    Private Shared Function N_plan_de(f As Form_Dossier, i As Integer) As String
        ' A list label ends with the cartouche's handle after its last space; that handle is
        ' looked up in the main form's BD1 grid to return the row's N_PLAN, or Nothing when no row
        ' matches.
        Dim lib_ = f.CheckedListBox_Cartouches.Items(i).ToString
        Dim poignee = lib_.Substring(lib_.LastIndexOf(" "c) + 1)
        Dim bd1 = Principale.DataGridView_DWG_BD1
        For Each r As DataGridViewRow In bd1.Rows
            If CStr(r.Cells("DRANERO-HANDLE").Value) = poignee Then Return CStr(r.Cells("N_PLAN").Value)
        Next
        Return Nothing
    End Function

    Private Shared Sub Cocher_seul(f As Form_Dossier, i As Integer)
        ' Unchecks all first, then checks and selects the one item, so the fields show that single
        ' sheet.
        f.ToolStripButton_décocher_cartouche.PerformClick()
        f.CheckedListBox_Cartouches.SetItemChecked(i, True)
        f.CheckedListBox_Cartouches.SelectedIndex = i
    End Sub

    Private Shared Sub Valider(c As Control)
        ' Raises Validated through the protected OnValidated, as leaving the control would; the
        ' tests expect the drawing to hold the field's value right after.
        GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

#End Region

    <Fact>
    Public Sub open_lists_sheets_in_reading_order_and_fills_fields()
        ' With all five sheets checked: the company is equal on all and shown as is, N_PLAN
        ' differs and shows "*", ADRESSE maps to a tag the cartouche lacks and is empty and
        ' disabled. The revision grid has 12 rows A to L, rows from D on read-only but still
        ' lettered.
        Ouvrir_dossier(Sub(f)
                           Assert.Equal("Outils Cartouche - " & Fichier_DWG, f.Text)
                           ' espace objet en ordre de lecture, puis les présentations
                           Dim ordre = Enumerable.Range(0, f.CheckedListBox_Cartouches.Items.Count).Select(Function(i) N_plan_de(f, i)).ToList()
                           Assert.Equal({"P1", "P2", "P3", "P4", "P5"}, ordre)
                           Assert.StartsWith("MODEL - FOLIO : F1 - ", f.CheckedListBox_Cartouches.Items(0).ToString)
                           Assert.StartsWith("PAPIER - Plan RDC - ", f.CheckedListBox_Cartouches.Items(3).ToString)
                           Assert.Equal(5, f.CheckedListBox_Cartouches.CheckedItems.Count)
                           ' valeur commune, * si les folios diffèrent, vide et grisé si l'attribut manque
                           Assert.Equal("DRANERO", f.TextBox_Nom_societe.Text)
                           Assert.Equal("*", f.TextBox_N_PLAN.Text)
                           Assert.False(f.TextBox_ADRESSE.Enabled)
                           Assert.Equal("", f.TextBox_ADRESSE.Text)
                           ' tableau des indices : 12 lignes, D à L grisées avec leur lettre
                           Assert.Equal(12, f.DataGridView_Indice.RowCount)
                           Assert.Equal("A", f.DataGridView_Indice.Item(f.Column_Indice.Index, 0).Value)
                           Assert.True(f.DataGridView_Indice.Item(f.Column_Date.Index, 3).ReadOnly)
                           Assert.Equal("D", f.DataGridView_Indice.Item(f.Column_Indice.Index, 3).Value)
                           ' paramétres lus dans PARAMETRE-DOSSIER.INIPLS
                           Assert.Equal(110, f.DataGridView_mes_cartouches.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
                           Assert.Equal(90D, f.NumericUpDown_Option_pourcentage.Value)
                           Assert.Equal("SOCIETE", f.Str_NOM_SOCIETE)
                           Assert.Equal("CARTOUCHE", f.RichTextBox_Liste_bloc.Text)
                       End Sub)
    End Sub

    <Fact>
    Public Sub choosing_one_sheet_shows_its_values()
        Ouvrir_dossier(Sub(f)
                           ' Item 1 is P2, which has only revision A dated, so the first date cell
                           ' is filled and the second empty; the If covers a Nothing cell value.
                           ' Unchecking everything then empties and disables the fields.
                           Cocher_seul(f, 1)
                           Assert.Equal("P2", f.TextBox_N_PLAN.Text)
                           Assert.Equal("01/01/2024", f.DataGridView_Indice.Item(f.Column_Date.Index, 0).Value)
                           Assert.Equal("", If(f.DataGridView_Indice.Item(f.Column_Date.Index, 1).Value, ""))
                           f.ToolStripButton_décocher_cartouche.PerformClick()
                           Assert.Equal("", f.TextBox_N_PLAN.Text)
                           Assert.False(f.TextBox_N_PLAN.Enabled)
                       End Sub)
    End Sub

    <Fact>
    Public Sub field_edit_reaches_the_checked_sheets_in_the_drawing()
        Ouvrir_dossier(Sub(f)
                           ' Only item 3, P4 in "Plan RDC", is checked, so the validated company
                           ' reaches P4 while P1 keeps its value; the check reads the in-memory
                           ' DWG1.
                           Cocher_seul(f, 3) ' présentation "Plan RDC"
                           f.TextBox_Nom_societe.Text = "NOUVELLE"
                           Valider(f.TextBox_Nom_societe)
                           Dim a = Lire_attributs(Principale.DWG1)
                           Assert.Equal("NOUVELLE", a("P4")("SOCIETE"))
                           Assert.Equal("DRANERO", a("P1")("SOCIETE"))
                       End Sub)
    End Sub

    <Fact>
    Public Sub revision_table_edit_reaches_the_drawing()
        Ouvrir_dossier(Sub(f)
                           ' tous les folios cochés : la description de l'indice C va dans chacun
                           f.DataGridView_Indice.Item(f.Column_Description_Indice.Index, 2).Value = "Reprise"
                           Dim a = Lire_attributs(Principale.DWG1)
                           For Each p In {"P1", "P2", "P3", "P4", "P5"}
                               Assert.Equal("Reprise", a(p)("DESC_C"))
                           Next
                       End Sub)
    End Sub

    <Fact>
    Public Sub batch_numbers_sheets_and_fills_the_summary()
        ' Execute with the default steps minus layout creation, then read from disk. For list
        ' position k, REPERE becomes k + 1 and FOLIO_SUIVANT (k + 1) Mod 5 + 1, so the fifth sheet
        ' points back to 1. The summary keeps each sheet's REPERE from before numbering, e.g. "R3"
        ' for P3. INDICE is the letter above the first empty date: B for P1, A for P2, empty for
        ' P3.
        Ouvrir_dossier(Sub(f)
                           ' étapes par défaut sauf la création des présentations
                           f.CheckBox_maj_presentation.Checked = False
                           f.Button_Executer.PerformClick()
                       End Sub)
        Dim a = Relire_fichier()
        Dim aujourdhui = Date.Now.ToString("dd/MM/yyyy")
        ' ordre de la liste : P1 P2 P3 (espace objet) puis P4 P5 (présentations)
        Dim ordre = {"P1", "P2", "P3", "P4", "P5"}
        For k = 0 To 4
            Dim c = a(ordre(k))
            Assert.Equal((k + 1).ToString, c("REPERE"))
            Assert.Equal(((k + 1) Mod 5 + 1).ToString, c("FOLIO_SUIVANT"))
            Assert.Equal("5", c("NB_FOLIO"))
            Assert.Equal(aujourdhui, c("DATE"))
            ' sommaire : nom, indice et repère (avant numérotation) du k-ième folio
            Dim s = a("DRANERO_SOMMAIRE")
            Assert.Equal(c("NOM_FOLIO"), s("FOLIO_" & k.ToString("D3")))
            Assert.Equal(c("INDICE"), s("INDICE_" & k.ToString("D3")))
            Assert.Equal("R" & ordre(k).Substring(1), s("REPERE_" & k.ToString("D3")))
        Next
        ' dernier indice : ligne au-dessus de la première date vide
        Assert.Equal("B", a("P1")("INDICE"))
        Assert.Equal("A", a("P2")("INDICE"))
        Assert.Equal("", a("P3")("INDICE"))
    End Sub

    <Fact>
    Public Sub layouts_created_from_the_template_for_model_sheets()
        ' le modèle est lu à côté du programme (Application.StartupPath\Resources) : sous xunit, c'est le dossier de xunit
        Dim modele = Path.Combine(Path.GetDirectoryName(New Uri(GetType(FormDossierTests).Assembly.CodeBase).LocalPath), "Resources", "BLOCS_PLUGINS_CAD.dwg")
        ' The command reads its template beside the running program, which under the test runner
        ' is the runner's folder, so the template shipped with the tests is copied there when
        ' absent. With only layout creation selected, the saved drawing holds one "Folio" layout
        ' per model sheet and no longer the two original layouts.
        Dim a_cote = Path.Combine(Application.StartupPath, "Resources", "BLOCS_PLUGINS_CAD.dwg")
        If Not File.Exists(a_cote) Then
            Directory.CreateDirectory(Path.GetDirectoryName(a_cote))
            File.Copy(modele, a_cote)
        End If
        Ouvrir_dossier(Sub(f)
                           f.ToolStripButton_décocher_all_traitement.PerformClick()
                           f.CheckBox_maj_presentation.Checked = True
                           f.Button_Executer.PerformClick()
                       End Sub)
        Using db As New Database(False, True)
            db.ReadDwgFile(Fichier_DWG, FileOpenMode.OpenForReadAndAllShare, False, "")
            Dim noms As New List(Of String)
            Using tr = db.TransactionManager.StartTransaction()
                Dim dict As DBDictionary = tr.GetObject(db.LayoutDictionaryId, OpenMode.ForRead)
                For Each e As DBDictionaryEntry In dict
                    noms.Add(e.Key)
                Next
            End Using
            noms.Sort()
            Assert.Equal({"Folio 1", "Folio 2", "Folio 3", "Model"}, noms)
        End Using
    End Sub

    <Fact>
    Public Sub pdf_of_the_layouts_in_tab_order()
        Dim journal As String = ""
        ' With only printing selected, a PDF beside the drawing gets one page per layout, each
        ' with an image resource, and the log lists R+1 (tab 1) before RDC (tab 2). The log is
        ' copied inside the action, before the window closes.
        Ouvrir_dossier(Sub(f)
                           f.ToolStripButton_décocher_all_traitement.PerformClick()
                           f.CheckBox_imprimer.Checked = True
                           f.Button_Executer.PerformClick()
                           journal = f.RichTextBox_Info_Commande_2.Text
                       End Sub)
        Dim pdf = Path.ChangeExtension(Fichier_DWG, ".pdf")
        Using d = PdfSharp.Pdf.IO.PdfReader.Open(pdf, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            Assert.Equal(2, d.PageCount)
            ' chaque page porte l'image de sa présentation (rendu simple du remplaçant)
            Assert.All(d.Pages.Cast(Of PdfSharp.Pdf.PdfPage), Sub(p) Assert.True(p.Resources.Elements.ContainsKey("/XObject")))
        End Using
        Assert.True(journal.IndexOf("Impression : Plan R+1") < journal.IndexOf("Impression : Plan RDC"))
    End Sub

    <Fact>
    Public Sub designation_from_layout_name()
        ' Called directly: each layout sheet takes its layout name as designation, while the model
        ' sheet P1 gets "FOLIO : F1".
        Ouvrir_dossier(Sub(f) f.Repérer_désignation_egal_présentation())
        Dim a = Lire_attributs(Principale.DWG1)
        Assert.Equal("Plan RDC", a("P4")("DESIGNATION_1"))
        Assert.Equal("Plan R+1", a("P5")("DESIGNATION_1"))
        Assert.Equal("FOLIO : F1", a("P1")("DESIGNATION_1"))
    End Sub

    <Fact>
    Public Sub next_revision_index_through_the_dialog()
        Ouvrir_dossier(Sub(f)
                           ' A nested timer waits for the index dialog opened by ToolStripButton1,
                           ' stops itself before acting so it acts once, clicks Button1, fills
                           ' description and drawn-by, then confirms. Each sheet gets the letter
                           ' after its last dated one: P1 has A and B dated, so C with today's
                           ' date, the text and initials; P2 gets B; P3, with none dated, gets A.
                           Using t As New Timer With {.Interval = 50}
                               AddHandler t.Tick, Sub()
                                                      Dim d = Application.OpenForms.OfType(Of Dialog_Changer_Indice).FirstOrDefault()
                                                      If d Is Nothing OrElse Not d.Visible Then Return
                                                      t.Stop()
                                                      d.Button1.PerformClick()
                                                      d.TextBox_Description.Text = "Indice suivant"
                                                      d.TextBox_Dessine.Text = "JD"
                                                      d.OK_Button.PerformClick()
                                                  End Sub
                               t.Start()
                               f.ToolStripButton1.PerformClick()
                           End Using
                       End Sub)
        Dim a = Lire_attributs(Principale.DWG1)
        ' P1 : A, B datés -> C ; P2 : A daté -> B ; P3 : rien -> A
        Assert.Equal(Date.Now.ToString("dd/MM/yyyy"), a("P1")("DATE_C"))
        Assert.Equal("Indice suivant", a("P1")("DESC_C"))
        Assert.Equal("JD", a("P1")("DESSINE_C"))
        Assert.Equal("C", a("P1")("IND_C"))
        Assert.Equal("C", a("P1")("INDICE"))
        Assert.Equal("B", a("P2")("INDICE"))
        Assert.Equal("A", a("P3")("INDICE"))
    End Sub

    ' Dans la fenêtre "Ouvrir" de Mono (CommonDialog+DialogForm) : tape le chemin et clique sur Ouvrir.
    Private Shared Sub Choisir_fichier(chemin As String)
        ' Handles visible DialogForm windows only: the non-public owner field gives the
        ' FileDialog, whose non-public combo box receives the path before its open handler is
        ' invoked, all through reflection.
        Dim bf = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        For Each fo In Application.OpenForms.Cast(Of Form).ToList()
            If fo.GetType().Name <> "DialogForm" OrElse Not fo.Visible Then Continue For
            Dim dlg = fo.GetType().GetField("owner", bf).GetValue(fo)
            CType(GetType(FileDialog).GetField("fileNameComboBox", bf).GetValue(dlg), ComboBox).Text = chemin
            GetType(FileDialog).GetMethod("OnClickOpenSaveButton", bf).Invoke(dlg, {Nothing, EventArgs.Empty})
        Next
    End Sub

    <Fact>
    Public Sub import_values_of_another_drawing()
        ' The other drawing differs only in SOCIETE, "AUTRE". Importing it writes values common to
        ' all its sheets into every sheet here, while N_PLAN, which varies across sheets there,
        ' leaves each sheet's own N_PLAN unchanged.
        Dim autre = Path.Combine(Dossier, "autre.dwg")
        Creer_dessin(autre, "AUTRE")
        Ouvrir_dossier(Sub(f)
                           Using t As New Timer With {.Interval = 100}
                               AddHandler t.Tick, Sub() Choisir_fichier(autre)
                               t.Start()
                               f.ToolStripLabel5.PerformClick()
                           End Using
                       End Sub)
        Dim a = Lire_attributs(Principale.DWG1)
        ' valeur commune de l'autre dessin écrite partout ; valeurs différentes (*) laissées
        For Each p In {"P1", "P2", "P3", "P4", "P5"}
            Assert.Equal("AUTRE", a(p)("SOCIETE"))
            Assert.Equal(p, a(p)("N_PLAN"))
        Next
    End Sub

    <Fact>
    Public Sub mapping_settings_drag_drop_search_percent_saved_and_read_back()
        Ouvrir_dossier(Sub(f)
                           Dim g = f.DataGridView_mes_cartouches
                           ' The parameters tab is selected through the parent's SelectedTab
                           ' property by reflection, and DoEvents lets the grid lay out so cell
                           ' rectangles are real. The drop is simulated by calling the protected
                           ' OnDragDrop at the screen centre of the target cell, with text in the
                           ' "[block] - [attribute]" form: the attribute is appended on a new line
                           ' and the block joins the block list.
                           f.TabPageParametre.Parent.GetType().GetProperty("SelectedTab").SetValue(f.TabPageParametre.Parent, f.TabPageParametre)
                           Application.DoEvents()
                           ' glisser l'attribut ADRESSE2 du bloc CARTOUCHE_B sur la ligne "Société - Adresse"
                           Dim ligne = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(f.Column_Correspondance_Variables.Index).Value) = "Str_ADRESSE").Index
                           g.FirstDisplayedScrollingRowIndex = ligne
                           Dim rect = g.GetCellDisplayRectangle(f.Column_Vos_attributs.Index, ligne, False)
                           Dim pt = g.PointToScreen(New System.Drawing.Point(rect.X + rect.Width \ 2, rect.Y + rect.Height \ 2))
                           Dim donnees As New DataObject(DataFormats.Text, "[CARTOUCHE_B] - [ADRESSE2]")
                           GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                               Invoke(g, {New DragEventArgs(donnees, 0, pt.X, pt.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
                           Assert.Equal("ADRESSE" & vbCrLf & "ADRESSE2", g.Item(f.Column_Vos_attributs.Index, ligne).Value)
                           Assert.Equal({"CARTOUCHE", "CARTOUCHE_B"}, f.RichTextBox_Liste_bloc.Lines)
                           ' recherche sans casse ni espaces, puis annulation
                           f.ToolStripTextBox_rechercher_Paramétre.Text = "société - adr"
                           Assert.Equal(1, g.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Visible))
                           f.ToolStripButton_Annuler_recherche.PerformClick()
                           Assert.Equal(110, g.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Visible))
                           ' pourcentage des présentations, puis enregistrement
                           f.NumericUpDown_Option_pourcentage.Value = 75
                           Assert.Equal(75, f.Int_pourcentage_presentation)
                           f.ToolStripButton_save_fichier_IA.PerformClick()
                       End Sub)
        ' In the saved file multi-line values are written with a literal "\n"; on the next opening
        ' Str_ADRESSE comes back as "ADRESSE\ADRESSE2", as asserted below.
        Dim lignes = File.ReadAllLines(Path.Combine(Dossier, "PARAMETRE-DOSSIER.INIPLS"))
        Assert.Contains("PERCENT=75", lignes)
        Assert.Contains("LISTE_BLOC=CARTOUCHE\nCARTOUCHE_B", lignes)
        Assert.Contains("Str_ADRESSE=ADRESSE\nADRESSE2", lignes)
        ' relu à la prochaine ouverture
        Ouvrir_dossier(Sub(f)
                           Assert.Equal(75D, f.NumericUpDown_Option_pourcentage.Value)
                           Assert.Equal("ADRESSE\ADRESSE2", f.Str_ADRESSE)
                           Assert.Equal("N_PLAN", f.Str_N_PLAN)
                       End Sub)
    End Sub

    <Fact>
    Public Sub save_on_close_after_an_edit()
        ' indices D à L rattachés à un attribut présent : aucune cellule grise ne reçoit de lettre au rafraîchissement
        Ecrire_parametres(Dossier, 90, "DEFGHIJKL".Select(Function(c) "Str_IND_" & c & "=IND_C").ToArray())
        Ouvrir_dossier(Sub(f)
                           f.TextBox_Nom_societe.Text = "SAUVEE"
                           Valider(f.TextBox_Nom_societe)
                           ' cliquer un folio (le focus va à la liste) rafraîchit la fenêtre : la modification reste à sauvegarder
                           f.ActiveControl = f.CheckedListBox_Cartouches
                           Cocher_seul(f, 0)
                       End Sub)
        Assert.Equal("SAUVEE", Relire_fichier()("P5")("SOCIETE"))
    End Sub

    <Fact>
    Public Sub Model_sheet_without_folio_column_is_labelled_by_its_designation()
        ' Str_Nom_du_folio is remapped to a tag the cartouche lacks, so the model sheet's label
        ' falls back to its designation, D1.
        Ecrire_parametres(Dossier, 90, "Str_Nom_du_folio=SANS_FOLIO")
        Ouvrir_dossier(Sub(f) Assert.StartsWith("MODEL - D1 - ", f.CheckedListBox_Cartouches.Items(0).ToString))
    End Sub

    <Fact>
    Public Sub Without_functions_folder_the_opening_stops_and_the_program_goes_on()
        ' With an empty functions folder the command shows Dialog_Paramétre; the timer cancels it
        ' and closes messages, and Executer must return without leaving a Form_Dossier open. The
        ' ?. keeps ticks harmless while no dialog is visible.
        Principale.Str_mon_dossier_plugins = ""
        ' Dialog_Paramétre est fermé par Annuler, le dossier reste vide.
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   Application.OpenForms.OfType(Of Dialog_Paramétre).FirstOrDefault(Function(d) d.Visible)?.Cancel_Button.PerformClick()
                                   Fermer_messages()
                               End Sub
            t.Start()
            Call New Class_Plugins_Dossier.FORM_DOSSIER_DWG().Executer()
        End Using
        Assert.Empty(Application.OpenForms.OfType(Of Form_Dossier))
    End Sub

    <Fact>
    Public Sub Reading_order_bands_top_to_bottom_then_left_to_right()
        ' Rows carry bounding boxes. haut-droite spans Y 20 to 317 and haut-gauche 0 to 297; they
        ' overlap in Y and are expected in one top band, ordered by X (0 before 500). The two rows
        ' spanning -400 to -103 form the second band, and the row without a box goes last.
        Using g As New DataGridView
            For Each c In {"N", "DRANERO-BOUNDINGBOX-XMIN", "DRANERO-BOUNDINGBOX-XMAX", "DRANERO-BOUNDINGBOX-YMIN", "DRANERO-BOUNDINGBOX-YMAX"}
                g.Columns.Add(c, c)
            Next
            g.AllowUserToAddRows = False
            ' bande du haut un peu décalée en Y ; une ligne sans boîte reste à la fin
            g.Rows.Add("bas-gauche", 0, 420, -400, -103)
            g.Rows.Add("sans boite", Nothing, Nothing, Nothing, Nothing)
            g.Rows.Add("haut-droite", 500, 920, 20, 317)
            g.Rows.Add("haut-gauche", 0, 420, 0, 297)
            g.Rows.Add("bas-droite", 500, 920, -400, -103)
            Call New Class_Trie_Datagridview().Trie_par_bande_Datagridview(g)
            Assert.Equal({"haut-gauche", "haut-droite", "bas-gauche", "bas-droite", "sans boite"},
                         g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
        End Using
    End Sub

End Class
