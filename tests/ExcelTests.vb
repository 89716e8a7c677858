Imports ClosedXML.Excel
Imports Plugins_CAD_V2
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

' Class_DRANERO_Excel par les boutons de Form_25904 (commande DRANERO.DEV.ZENTALOR) : la fenêtre est ouverte comme la
' commande sur un dessin de test ; les boîtes de fichier et de message sont remplies par un minuteur.
Public Class ExcelTests

    ''' <summary>
    ''' xUnit builds a new instance of the test class for each test, so every test gets its own
    ''' folder, named with a GUID.
    ''' </summary>
    Private ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "excel_" & Guid.NewGuid.ToString("N"))

    Private Shared ReadOnly Property Principale As Form_Plugins_CAD_V2
        Get
            ' The main form's default instance is bound to its thread and shared by all tests,
            ' which is why tests run one after another.
            Return Plugins_CAD_V2.My.MyProject.Forms.Form_Plugins_CAD_V2
        End Get
    End Property

    ' Dessin de test : trois blocs CAM_* avec leurs attributs
    Private Function Dessin(nom_fichier As String) As String
        ' CreateDirectory does nothing when the folder exists, so Dessin can be called several
        ' times in one test.
        Directory.CreateDirectory(Dossier)
        ' The database is built with a default drawing and without a document, so no open editor
        ' is needed.
        Dim db As New Database(True, True)
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForWrite)
            Dim ms As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)
            ' Each block definition is empty; one reference per block is placed at the origin in
            ' model space and carries five attributes.
            For Each nom In {"CAM_1", "CAM_2", "CAM_3"}
                Dim def As New BlockTableRecord With {.Name = nom}
                bt.Add(def) : tr.AddNewlyCreatedDBObject(def, True)
                Dim br As New BlockReference(New Point3d(0, 0, 0), bt(nom))
                ms.AppendEntity(br) : tr.AddNewlyCreatedDBObject(br, True)
                For Each tag In {"NOM_TENANT", "NOM_ABOUTISSANT", "METIER", "REF_FOURNISSEUR", "LONGUEUR_DU_CABLE"}
                    ' Only REF_FOURNISSEUR gets a value, "R_" plus the block name, for example
                    ' "R_CAM_2"; the tests check and change this value.
                    Dim ar As New AttributeReference With {.Tag = tag, .TextString = If(tag = "REF_FOURNISSEUR", "R_" & nom, "")}
                    br.AttributeCollection.AppendAttribute(ar) : tr.AddNewlyCreatedDBObject(ar, True)
                Next
            Next
            tr.Commit()
        End Using
        Dim chemin = Path.Combine(Dossier, nom_fichier)
        ' Saved to disk so that it can be opened the same way as a real drawing.
        db.SaveAs(chemin, DwgVersion.Current)
        Return chemin
    End Function

    ' Le dessin de test ouvert comme DWG1, puis la fenêtre Form_25904 ouverte comme par la commande
    Private Sub Fenetre(action As Action(Of Form_25904))
        ' A new test.dwg is passed with the pattern "CAM*", which all three block names fit.
        Ouvrir_Form_25904(Dossier, Dessin("test.dwg"), "CAM*", action)
    End Sub

    ' Répond dans l'ordre aux prochaines fenêtres modales ouvertes au-dessus de Form_25904 (boîtes de fichier ou de message)
    Private Shared Sub Piloter(ParamArray reponses() As Action(Of Form))
        ' Answers are taken from the queue one per new dialog, in the order given.
        Dim suite As New Queue(Of Action(Of Form))(reponses)
        Dim derniere As Form = Nothing
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                ' The last visible modal form is taken, leaving out Form_25904, so
                                ' the window under test is never answered.
                                Dim d = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso Not TypeOf x Is Form_25904)
                                ' derniere keeps a box that is still closing from taking a second
                                ' answer on a later tick.
                                If d Is Nothing OrElse d Is derniere Then Exit Sub
                                derniere = d
                                Dim reponse = suite.Dequeue()
                                ' The timer stops once the queue is empty, so the number of
                                ' answers must match the number of dialogs that will open.
                                If suite.Count = 0 Then tm.Stop() : tm.Dispose()
                                ' BeginInvoke runs the answer from the dialog's own message loop
                                ' after the tick handler has returned.
                                d.BeginInvoke(New Action(Sub() reponse(d)))
                            End Sub
        tm.Start()
    End Sub

    ' Boîte Ouvrir / Enregistrer de Mono : nom du fichier puis bouton de validation
    Private Shared Function Fichier(chemin As String) As Action(Of Form)
        Return Sub(d)
                   ' The file name box is taken to be the first ComboBox in DropDown style, and
                   ' the dialog's AcceptButton validates it.
                   d.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = chemin
                   CType(d.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    Private Shared ReadOnly Oui As Action(Of Form) = Sub(d) d.DialogResult = DialogResult.Yes

    ' "Mise à jour EXCEL" : choix du classeur, confirmation, mise à jour. Le bouton ouvre ensuite le classeur par
    ' Process.Start(chemin), que Mono 6.8 ne sait pas faire pour un fichier non exécutable (Win32Exception après la mise à jour).
    Private Shared Sub Mise_a_jour(f As Form_25904, xlsx As String)
        ' Two answers, in this order: the workbook path, then Yes to the confirmation.
        Piloter(Fichier(xlsx), Oui)
        Try
            f.ToolStripButton_mise_a_jour_excel.PerformClick()
        Catch ex As ComponentModel.Win32Exception
        End Try
    End Sub

    Private Shared Function Handle(f As Form_25904, nom As String) As String
        ' The row is found through the block name column, and its hidden handle column is
        ' returned; First throws if the block is not in the grid.
        Return f.DataGridView_BD1.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("DRANERO-NAME_BLOC").Value) = nom).Cells("DRANERO-HANDLE").Value
    End Function

    Private Shared Function Attribut(handle As String, tag As String) As String
        Dim db = Principale.DWG1
        Using tr = db.TransactionManager.StartTransaction()
            ' The handle text is hexadecimal, for example "1F" gives 31, and it is turned into an
            ' ObjectId of DWG1, the drawing open in the main form.
            Dim br As BlockReference = tr.GetObject(db.GetObjectId(False, New Handle(Convert.ToInt64(handle, 16)), 0), OpenMode.ForRead)
            For Each aid As ObjectId In br.AttributeCollection
                Dim att As AttributeReference = tr.GetObject(aid, OpenMode.ForRead)
                If att.Tag = tag Then Return att.TextString
            Next
        End Using
        ' Nothing is returned when no attribute has this tag; the transaction is never committed
        ' because it only reads.
        Return Nothing
    End Function

    Private Shared Function Ligne_du_handle(ws As IXLWorksheet, col As Integer, handle As String) As Integer
        ' col is 1-based; the number of the first used row whose cell there equals the handle is
        ' returned.
        Return ws.RowsUsed().First(Function(r) r.Cell(col).GetString() = handle).RowNumber()
    End Function

    <Fact>
    Public Sub Export_puis_import_Excel_une_valeur_modifiee_dans_le_classeur_arrive_dans_le_dessin()
        Fenetre(Sub(f)
                    Dim xlsx = Path.Combine(Dossier, "export.xlsx")
                    Dim h = Handle(f, "CAM_2")
                    ' Exporting opens only the save dialog, so one answer is enough.
                    Piloter(Fichier(xlsx))
                    f.ToolStripButton_BD2_Exporter.PerformClick()
                    Using wb As New XLWorkbook(xlsx)
                        Dim ws = wb.Worksheet(1)
                        Dim entetes = ws.Row(1).CellsUsed().Select(Function(x) x.GetString()).ToList()
                        ' Colonnes visibles + DRANERO-HANDLE (cachée) ; les autres colonnes cachées restent dehors
                        Assert.Contains("DRANERO-HANDLE", entetes)
                        Assert.Contains("REF_FOURNISSEUR", entetes)
                        Assert.DoesNotContain("DRANERO-DWG", entetes)
                        ' One header row plus three block rows gives 4 as the last used row.
                        Assert.Equal(4, ws.LastRowUsed().RowNumber())
                        ' IndexOf is 0-based and worksheet columns are 1-based, hence the +1.
                        Dim c = ws.Cell(Ligne_du_handle(ws, entetes.IndexOf("DRANERO-HANDLE") + 1, h), entetes.IndexOf("REF_FOURNISSEUR") + 1)
                        Assert.Equal("R_CAM_2", c.GetString())
                        ' Stored as a string so that the value comes back as text on import.
                        c.SetValue(Of String)("R9")
                        wb.Save()
                    End Using

                    Piloter(Fichier(xlsx))
                    f.ToolStripButton_BD2_Importer_Excel.PerformClick()
                    ' The edited value reaches CAM_2, while CAM_1, a row that was not edited,
                    ' keeps its value.
                    Assert.Equal("R9", Attribut(h, "REF_FOURNISSEUR"))
                    Assert.Equal("R_CAM_1", Attribut(Handle(f, "CAM_1"), "REF_FOURNISSEUR"))
                End Sub)
    End Sub

    <Fact>
    Public Sub Mise_a_jour_d_un_classeur_existant_seules_les_cellules_des_attributs_des_lignes_trouvees()
        Fenetre(Sub(f)
                    Dim xlsx = Path.Combine(Dossier, "liste.xlsx")
                    Dim h = Handle(f, "CAM_1")
                    Using wb As New XLWorkbook()
                        Dim ws = wb.Worksheets.Add("Liste")
                        ' The REPERE column is unknown to the drawing; the test checks that the
                        ' update leaves it alone.
                        ws.Cell(1, 1).Value = "REPERE" : ws.Cell(1, 2).Value = "DRANERO-HANDLE" : ws.Cell(1, 3).Value = "REF_FOURNISSEUR"
                        ' Stored as a string so that a hexadecimal handle made only of digits does
                        ' not become a number.
                        ws.Cell(2, 1).Value = "P1" : ws.Cell(2, 2).SetValue(Of String)(h) : ws.Cell(2, 3).Value = "ancienne"
                        ' P2 carries FFFF as its handle; its REF_FOURNISSEUR cell must keep
                        ' "garder".
                        ws.Cell(3, 1).Value = "P2" : ws.Cell(3, 2).Value = "FFFF" : ws.Cell(3, 3).Value = "garder"
                        ' The fill shows that the update writes the value without resetting the
                        ' cell's style.
                        ws.Cell(2, 3).Style.Fill.BackgroundColor = XLColor.Yellow
                        ' A second sheet shows that the other sheets of the workbook survive the
                        ' update.
                        wb.Worksheets.Add("Notes").Cell(1, 1).Value = "note"
                        wb.SaveAs(xlsx)
                    End Using
                    Mise_a_jour(f, xlsx)
                    Using wb As New XLWorkbook(xlsx)
                        Dim ws = wb.Worksheet("Liste")
                        Assert.Equal("R_CAM_1", ws.Cell(2, 3).GetString())
                        Assert.Equal(XLColor.Yellow, ws.Cell(2, 3).Style.Fill.BackgroundColor)
                        Assert.Equal({"P1", "P2", "garder"}, {ws.Cell(2, 1).GetString(), ws.Cell(3, 1).GetString(), ws.Cell(3, 3).GetString()})
                        Assert.Equal("note", wb.Worksheet("Notes").Cell(1, 1).GetString())
                    End Using
                End Sub)
    End Sub

    <Fact>
    Public Sub Classeur_sans_colonne_DRANERO_HANDLE_signale_et_laisse_inchange()
        Fenetre(Sub(f)
                    Dim xlsx = Path.Combine(Dossier, "sans_handle.xlsx")
                    Using wb As New XLWorkbook()
                        Dim ws = wb.Worksheets.Add("Liste")
                        ws.Cell(1, 1).Value = "REF_FOURNISSEUR" : ws.Cell(2, 1).Value = "X"
                        wb.SaveAs(xlsx)
                    End Using
                    ' The bytes are kept to show that the update does not rewrite the file.
                    Dim avant = File.ReadAllBytes(xlsx)
                    Dim h = Handle(f, "CAM_1")
                    Piloter(Fichier(xlsx))
                    f.ToolStripButton_BD2_Importer_Excel.PerformClick()
                    ' The import changed nothing in the drawing.
                    Assert.Equal("R_CAM_1", Attribut(h, "REF_FOURNISSEUR"))
                    Mise_a_jour(f, xlsx)
                    Assert.Equal(avant, File.ReadAllBytes(xlsx))
                    Dim message = Lang.R("Colonne DRANERO-HANDLE introuvable dans le fichier Excel : ").Trim()
                    ' Two lines are expected, one from the import and one from the update; Trim
                    ' makes the match independent of the message's trailing space.
                    Assert.Equal(2, f.RichTextBox_Info_Commande_2.Lines.Count(Function(l) l.Contains(message)))
                End Sub)
    End Sub

    <Fact>
    Public Sub Grille_de_tous_les_DWG_de_la_liste_le_handle_est_cherche_avec_le_nom_du_DWG()
        Dim chemins = {Dessin("plan1.dwg"), Dessin("plan2.dwg")}
        ' The main form's lists are emptied so that only this test's two drawings are read.
        Principale.DataGridView_Liste_DWG_a_traiter.Rows.Clear()
        Principale.DataGridView_DWG_BD1.Rows.Clear()
        Principale.DataGridView_DWG_BD1.Columns.Clear()
        For Each c In chemins : Principale.Ouvrir_fichier_DWG(c) : Next
        Dim grille = Principale.DataGridView_DWG_BD1
        Using t As New Class_DRANERO_Teigha
            ' The grid is filled with the CAM_1 rows of every drawing in the list.
            t.BD_DATAGRIDVIEW_EXPORT_excel_All_DWG("CAM_1")
        End Using
        Dim lignes = grille.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList()
        ' Both drawings were built the same way, so only the DRANERO-DWG column can tell the rows
        ' apart.
        Assert.Equal(lignes(0).Cells("DRANERO-HANDLE").Value, lignes(1).Cells("DRANERO-HANDLE").Value) ' même handle dans les deux DWG

        Dim xlsx = Path.Combine(Dossier, "tous.xlsx")
        Piloter(Fichier(xlsx))
        Using x As New Class_DRANERO_Excel
            x.BD_DATAGRIDVIEW_EXPORT_excel(grille, False)
        End Using
        Using wb As New XLWorkbook(xlsx)
            Dim ws = wb.Worksheet(1)
            Dim entetes = ws.Row(1).CellsUsed().Select(Function(c) c.GetString()).ToList()
            ' The row is chosen by drawing name, not by handle.
            Dim ligne = ws.RowsUsed().First(Function(r) r.Cell(entetes.IndexOf("DRANERO-DWG") + 1).GetString() = "plan2.dwg")
            ligne.Cell(entetes.IndexOf("REF_FOURNISSEUR") + 1).SetValue(Of String)("LOT")
            wb.Save()
        End Using
        Principale.Bool_en_cours_d_importation = True ' la grille seule, sans écriture dans un dessin
        Try
            Piloter(Fichier(xlsx))
            Using x As New Class_DRANERO_Excel
                x.BD_DATAGRIDVIEW_IMPORT_excel(grille, False)
            End Using
        Finally
            ' Reset in Finally because later tests share the same main form instance.
            Principale.Bool_en_cours_d_importation = False
        End Try
        ' plan1 keeps its value and plan2 gets LOT, so the import matched each row on both handle
        ' and drawing name.
        Assert.Equal({"plan1.dwg:R_CAM_1", "plan2.dwg:LOT"}, lignes.Select(Function(r) r.Cells("DRANERO-DWG").Value & ":" & r.Cells("REF_FOURNISSEUR").Value).ToArray())
    End Sub

End Class
