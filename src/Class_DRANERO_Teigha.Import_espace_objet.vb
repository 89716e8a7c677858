' Reads block and drawing data from a Teigha database into WinForms grids and combo boxes. The
' main path opens model space inside a transaction and walks its entities. It keeps only objects
' whose runtime type is exactly BlockReference and resolves each block's real name, using helper
' lookups on a short-lived instance for anonymous and dynamic blocks. It then filters by that name
' and writes one grid row per block, with attributes expanded into extra columns. The grid imports
' raise the form's shared Bool_en_cours_d_importation flag before the scan and lower it
' afterwards. Other members turn the scale block's data into a scale and height, build a
' text-style combo column from the drawing's styles, list paper-space layouts, and delete two
' layouts by name.
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Teigha.BoundaryRepresentation
Imports Teigha.Geometry

Partial Public Class Class_DRANERO_Teigha
    Implements System.IDisposable

    ''' <summary>
    ''' Copies every attribute of a block reference into row Int_row of the grid, with one column
    ''' per tag. Missing columns are created on the fly, so rows from different blocks share a
    ''' column whenever their tags are equal. Int_row must already exist. The optional filter keeps
    ''' only tags that contain it.
    ''' </summary>
    Private Sub Importer_Attribut_dans_datagridview(ByRef BRef_Description As BlockReference,
                                                ByRef DataGridView_Attributs As DataGridView,
                                                ByVal Int_row As Integer, ByRef Read_only As Boolean, Optional Str_only_texte_att As String = "")
        Dim Int As Integer
        Dim AttrRef As AttributeReference
        For Int = 0 To BRef_Description.AttributeCollection.Count - 1
            ' The arguments refuse erased attributes but force attributes on locked layers open,
            ' so attributes on locked layers are still imported.
            AttrRef = BRef_Description.AttributeCollection(Int).GetObject(OpenMode.ForRead, False, True)
            With AttrRef
                Try
                    Dim Bool_estvalide As Boolean = True
                    Dim Str_col As String = .Tag
                    Dim Str_texte As String = AttrRef.TextString
                    Dim Bool_colonne_trouver As Boolean = False

                    ' The tag is upper-cased before the Contains test and the filter is not. A
                    ' filter written in upper case therefore matches tags whatever their case. For
                    ' example, "NUM" keeps the tags "Num_porte" and "NUMERO".
                    If Not Str_only_texte_att = "" Then
                        Bool_estvalide = False
                        If Str_col.ToString.ToUpper.Contains(Str_only_texte_att) Then Bool_estvalide = True
                    End If

                    If Bool_estvalide Then
                        ' Columns are matched on their Name with exact, case-sensitive equality,
                        ' so "Hauteur" and "HAUTEUR" produce two separate columns.
                        For j = 0 To DataGridView_Attributs.ColumnCount - 1
                            If DataGridView_Attributs.Columns(j).Name = Str_col Then
                                Bool_colonne_trouver = True
                                Exit For
                            End If
                        Next
                        If Bool_colonne_trouver = False Then
                            ' A new column gets the tag as both name and header, and a grey
                            ' default background. Read-only imports also lock the whole column.
                            Dim idx As Integer = DataGridView_Attributs.Columns.Add(Str_col, Str_col)
                            DataGridView_Attributs.Columns(idx).AutoSizeMode = DataGridViewAutoSizeColumnMode.None

                            DataGridView_Attributs.Columns(idx).DefaultCellStyle.BackColor = SystemColors.ControlLight
                            If Read_only Then
                                DataGridView_Attributs.Columns(idx).ReadOnly = True
                            End If
                        End If
                        ' For editable imports, only the cells actually filled turn white. Rows
                        ' whose block lacks this tag keep the grey column default, which shows
                        ' they have no attribute to edit.
                        If Read_only = False Then
                            DataGridView_Attributs(Str_col, Int_row).Style.BackColor = Color.White
                        End If
                        ' When two attributes of the same block share a tag, the later one in the
                        ' collection overwrites the earlier value in this cell.
                        DataGridView_Attributs(Str_col, Int_row).Value = Str_texte
                    End If

                Finally
                    If AttrRef IsNot Nothing Then
                        ' Disposal sits in Finally so each attribute is released even when a grid
                        ' access throws. The exception itself still propagates to the caller.
                        DirectCast(AttrRef, IDisposable).Dispose()
                    End If
                End Try
            End With
        Next
    End Sub

    ''' <summary>
    ''' Scans model space for the DRANERO_ECHELLE block. When none is found, the flag and both out
    ''' values are left as the caller passed them. Per-entity errors are swallowed.
    ''' </summary>
    Public Sub Importer_DWG_ECHELLE(ByRef Database As Database, ByRef bool_echelle_trouver As Boolean, ByRef Double_echelle As Double, ByRef Double_hauteur As Double)
        Using Mytransaction As Transaction = Database.TransactionManager.StartTransaction()
            ' The block table is disposed in the Finally below, while model space and each entity
            ' are released by their own Using blocks.
            Dim BlockTable As BlockTable = Database.BlockTableId.GetObject(OpenMode.ForRead)
            Try
                Using btr As BlockTableRecord = Mytransaction.GetObject(BlockTable(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                    Dim Id_Objet As ObjectId
                    For Each Id_Objet In btr
                        Try

                            Using DBObject As DBObject = Mytransaction.GetObject(Id_Objet, OpenMode.ForRead)
                                ' The test compares the exact runtime class name, so objects of
                                ' classes derived from BlockReference are not treated as block
                                ' references here.
                                If DBObject.GetType().Name = "BlockReference" Then
                                    Using BRef_Description As BlockReference = DBObject
                                        Dim name As String = ""
                                        ' Non-dynamic references whose name contains "*" are
                                        ' anonymous, and their real name comes from
                                        ' Str_True_Name_Bloc_ANONYME. Dynamic blocks go through
                                        ' Str_True_Name_Bloc_Dynamique. All other references use
                                        ' their own Name.
                                        If BRef_Description.IsDynamicBlock = False Then
                                            If BRef_Description.Name.Contains("*") Then
                                                ' A separate instance is created only to call the
                                                ' name helper and is disposed right after, so
                                                ' nothing is shared with the current instance.
                                                Using Classe_Plugins As New Class_DRANERO_Teigha
                                                    name = Classe_Plugins.Str_True_Name_Bloc_ANONYME(Database, Mytransaction, BRef_Description)
                                                End Using
                                            Else
                                                name = BRef_Description.Name
                                            End If
                                        Else
                                            Using Classe_Plugins As New Class_DRANERO_Teigha
                                                name = Classe_Plugins.Str_True_Name_Bloc_Dynamique(Mytransaction, BRef_Description)
                                            End Using
                                        End If
                                        ' === Import ECHELLE PLAN ===
                                        If "DRANERO_ECHELLE" = name Then
                                            ' The flag is set before the height is read, so the
                                            ' caller learns the block exists even when it has no
                                            ' usable HAUTEUR. If several DRANERO_ECHELLE blocks
                                            ' exist, the last one visited overwrites the scale
                                            ' and height.
                                            bool_echelle_trouver = True
                                            Importer_Scalle_echelle_plan(BRef_Description, Double_echelle, Double_hauteur)
                                        End If
                                    End Using
                                End If
                            End Using
                        Catch

                        End Try
                    Next
                End Using
            Finally
                If BlockTable IsNot Nothing Then
                    DirectCast(BlockTable, IDisposable).Dispose()
                End If
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Reads the plan scale from the block's X scale factor and the height from its HAUTEUR
    ''' attribute. Double_echelle is always overwritten. Double_hauteur changes only when a numeric
    ''' HAUTEUR value is found.
    ''' </summary>
    Private Sub Importer_Scalle_echelle_plan(ByRef BRef_Description As BlockReference, ByRef Double_echelle As Double, ByRef Double_hauteur As Double)
        ' Only the X factor is read. The Y and Z scale factors play no part in the scale.
        Double_echelle = BRef_Description.ScaleFactors.X
        Dim Int As Integer, Bool_estvalide As Boolean
        Dim AttrRef As AttributeReference
        For Int = 0 To BRef_Description.AttributeCollection.Count - 1
            AttrRef = BRef_Description.AttributeCollection(Int).GetObject(OpenMode.ForRead, False, True)
            With AttrRef
                Try
                    Bool_estvalide = True
                    ' The tag must equal "HAUTEUR" exactly, including case.
                    If .Tag = "HAUTEUR" Then
                        Dim La_valeur As String = AttrRef.TextString
                        ' In Visual Basic, comparing a string to Nothing is also true for an empty
                        ' string. An empty or missing value therefore becomes "0", and the height
                        ' is set to 0.
                        If La_valeur = Nothing Then La_valeur = 0
                        ' Blanks and every letter M are stripped after upper-casing. For example "
                        ' 2.5 m" becomes " 2.5 M", then "2.5M", then "2.5". Likewise "1500mm"
                        ' becomes "1500".
                        La_valeur = La_valeur.ToUpper.Replace(" ", "").Replace("M", "")
                        ' IsNumeric and CDbl both follow the current culture. Under a culture with
                        ' a comma decimal separator, "2,5" reads as 2.5.
                        If IsNumeric(La_valeur) Then
                            Double_hauteur = CDbl(La_valeur)
                            ' The first numeric HAUTEUR value wins. A non-numeric one is skipped
                            ' and the loop carries on to any later HAUTEUR attribute. The Finally
                            ' still disposes the attribute when Exit For leaves the Try.
                            Exit For
                        End If
                    End If
                Finally
                    If AttrRef IsNot Nothing Then
                        DirectCast(AttrRef, IDisposable).Dispose()
                    End If
                End Try
            End With
        Next
    End Sub

    ''' <summary>
    ''' Adds one grid row for each model-space block reference whose handle text equals Str_handle
    ''' and whose resolved name does not contain "XREF-". It fills the fixed DRANERO columns and
    ''' then the block's attributes as editable cells.
    ''' </summary>
    Public Sub Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_SUIVANT_HANDLE(ByRef DataGridView_Blocs As DataGridView,
                                                        database As Database,
                                                    Str_Name_DWG As String, Str_handle As String)
        ' The shared form flag stays raised from here until the scan ends. Per-entity errors are
        ' caught inside the loop, so they do not skip the reset at the end.
        Form_Plugins_CAD_V2.Bool_en_cours_d_importation = True
        Using Classe_Plugins As New Class_DRANERO_Teigha
            ' The fixed columns are set up before any row is written, because the cell writes
            ' below address them by name. The six identity columns and the COLOR and LAYER columns
            ' differ only in the first Boolean passed.
            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-DWG", True, True)
            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-TYPE", True, True)
            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-HANDLE", True, True)

            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-POSITION_X", True, True)
            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-POSITION_Y", True, True)
            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-NAME_BLOC", True, True)

            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-COLOR", False, True)
            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-LAYER", False, True)
        End Using
        Using Mytransaction As Transaction = database.TransactionManager.StartTransaction()
            Dim BlockTable As BlockTable = database.BlockTableId.GetObject(OpenMode.ForRead)
            Try
                Using btr As BlockTableRecord = Mytransaction.GetObject(BlockTable(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                    Dim Id_Objet As ObjectId
                    For Each Id_Objet In btr
                        Try
                            Using DBObject As DBObject = Mytransaction.GetObject(Id_Objet, OpenMode.ForRead)
                                ' Entities that are not exactly of type BlockReference are skipped
                                ' without any further work.
                                If DBObject.GetType().Name = "BlockReference" Then
                                    Using BRef_Description As BlockReference = DBObject
                                        Dim name As String = ""
                                        If BRef_Description.IsDynamicBlock = False Then
                                            If BRef_Description.Name.Contains("*") Then
                                                Using Classe_Plugins As New Class_DRANERO_Teigha
                                                    name = Classe_Plugins.Str_True_Name_Bloc_ANONYME(database, Mytransaction, BRef_Description)
                                                End Using
                                            Else
                                                name = BRef_Description.Name
                                            End If
                                        Else
                                            Using Classe_Plugins As New Class_DRANERO_Teigha
                                                name = Classe_Plugins.Str_True_Name_Bloc_Dynamique(Mytransaction, BRef_Description)
                                            End Using
                                        End If

                                        ' === Filtre NOM BLOCK CONTIENT ===
                                        If Not name.Contains("XREF-") Then
                                            ' === Recuperation HANDLE DU BLOC ===
                                            Dim str_handle_valeur_trouver As String = Id_Objet.Handle.ToString

                                            ' Str_handle must be in the same text form that
                                            ' Handle.ToString produces, because the match is a
                                            ' plain string equality.
                                            If Str_handle = str_handle_valeur_trouver Then

                                                ' The scan does not stop at a match and continues
                                                ' over the rest of model space. Each matching
                                                ' reference gets its own row.
                                                Dim Int_Index_row As Integer = DataGridView_Blocs.Rows.Add()
                                                DataGridView_Blocs("DRANERO-DWG", Int_Index_row).Value = Str_Name_DWG
                                                DataGridView_Blocs("DRANERO-TYPE", Int_Index_row).Value = Form_Plugins_CAD_V2.Type_Importation.ATTRIBUTS_MODEL.ToString
                                                DataGridView_Blocs("DRANERO-NAME_BLOC", Int_Index_row).Value = name


                                                ' The colour index is turned into a string and then
                                                ' into display text by Couleur_en_texte. The white
                                                ' background marks this cell as one the user can
                                                ' edit.
                                                DataGridView_Blocs("DRANERO-COLOR", Int_Index_row).Value = Couleur_en_texte(BRef_Description.Color.ColorIndex.ToString)

                                                DataGridView_Blocs("DRANERO-COLOR", Int_Index_row).Style.BackColor = Color.White


                                                DataGridView_Blocs("DRANERO-LAYER", Int_Index_row).Value = BRef_Description.Layer.ToString

                                                DataGridView_Blocs("DRANERO-LAYER", Int_Index_row).Style.BackColor = Color.White

                                                DataGridView_Blocs("DRANERO-HANDLE", Int_Index_row).Value = Id_Objet.Handle.ToString

                                                DataGridView_Blocs("DRANERO-POSITION_X", Int_Index_row).Value = BRef_Description.Position.X
                                                DataGridView_Blocs("DRANERO-POSITION_Y", Int_Index_row).Value = BRef_Description.Position.Y
                                                ' The call passes no tag filter and a false
                                                ' Read_only. Every attribute therefore becomes a
                                                ' column, and its cell is white and editable.
                                                Importer_Attribut_dans_datagridview(BRef_Description, DataGridView_Blocs, Int_Index_row, False)
                                            End If
                                        End If
                                    End Using
                                End If
                            End Using
                        Catch

                        End Try
                    Next
                End Using
            Finally
                If BlockTable IsNot Nothing Then
                    DirectCast(BlockTable, IDisposable).Dispose()
                End If
            End Try
        End Using

        ' The flag is lowered only after the transaction and the block table have been released.
        Form_Plugins_CAD_V2.Bool_en_cours_d_importation = False
    End Sub

    ''' <summary>
    ''' Works like the handle-based import, but keeps blocks that BlocEstValide accepts for the
    ''' given filter text. It can also skip blocks already listed for the same drawing, which lets
    ''' repeated imports into one grid avoid duplicate rows.
    ''' </summary>
    Public Sub Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_avec_filtre(ByRef DataGridView_Blocs As DataGridView,
                                                        database As Database,
                                                    Str_texte_nom_bloc_contient As String,
                                                    Str_Name_DWG As String, ByVal Bool_verifier_doublon_handle As Boolean)
        Form_Plugins_CAD_V2.Bool_en_cours_d_importation = True
        Using Classe_Plugins As New Class_DRANERO_Teigha
            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-DWG", True, True)
            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-TYPE", True, True)
            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-HANDLE", True, True)

            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-POSITION_X", True, True)
            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-POSITION_Y", True, True)
            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-NAME_BLOC", True, True)

            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-COLOR", False, True)
            Classe_Plugins.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-LAYER", False, True)
        End Using
        Dim filtres() As String = Str_texte_nom_bloc_contient.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)

        Using Mytransaction As Transaction = database.TransactionManager.StartTransaction()
            Dim BlockTable As BlockTable = database.BlockTableId.GetObject(OpenMode.ForRead)
            Try
                Using btr As BlockTableRecord = Mytransaction.GetObject(BlockTable(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                    Dim Id_Objet As ObjectId
                    For Each Id_Objet In btr
                        Try
                            Using DBObject As DBObject = Mytransaction.GetObject(Id_Objet, OpenMode.ForRead)
                                If DBObject.GetType().Name = "BlockReference" Then
                                    Using BRef_Description As BlockReference = DBObject
                                        Dim name As String = ""
                                        If BRef_Description.IsDynamicBlock = False Then
                                            If BRef_Description.Name.Contains("*") Then
                                                Using Classe_Plugins As New Class_DRANERO_Teigha
                                                    name = Classe_Plugins.Str_True_Name_Bloc_ANONYME(database, Mytransaction, BRef_Description)
                                                End Using
                                            Else
                                                name = BRef_Description.Name
                                            End If
                                        Else
                                            Using Classe_Plugins As New Class_DRANERO_Teigha
                                                name = Classe_Plugins.Str_True_Name_Bloc_Dynamique(Mytransaction, BRef_Description)
                                            End Using
                                        End If

                                        ' === Filtre NOM BLOCK CONTIENT ===
                                        If Not name.Contains("XREF-") Then

                                            ' BlocEstValide receives the whole filter text
                                            ' unchanged. Names containing "XREF-" have already
                                            ' been dropped before this test.
                                            If BlocEstValide(name, Str_texte_nom_bloc_contient) Then
                                                ' Test si existe DEJA
                                                Dim bool_bloc_pret_creation As Boolean = True
                                                ' Duplicates are detected by handle and drawing name
                                                ' together. A block from another drawing whose
                                                ' handle equals one already in the grid is still
                                                ' added. Each check scans every existing row.
                                                If Bool_verifier_doublon_handle Then
                                                    Dim Int2 As Integer
                                                    For Int2 = 0 To DataGridView_Blocs.RowCount - 1
                                                        If DataGridView_Blocs("DRANERO-HANDLE", Int2).Value = Id_Objet.Handle.ToString AndAlso DataGridView_Blocs("DRANERO-DWG", Int2).Value = Str_Name_DWG Then
                                                            bool_bloc_pret_creation = False
                                                            Exit For
                                                        End If
                                                    Next
                                                End If

                                                ' With the duplicate check off, the same block is
                                                ' added again on every call. With the check on, a
                                                ' row is added only when no existing row matches.
                                                If bool_bloc_pret_creation Then
                                                    Dim Int_Index_row As Integer = DataGridView_Blocs.Rows.Add()
                                                    DataGridView_Blocs("DRANERO-DWG", Int_Index_row).Value = Str_Name_DWG
                                                    DataGridView_Blocs("DRANERO-TYPE", Int_Index_row).Value = Form_Plugins_CAD_V2.Type_Importation.ATTRIBUTS_MODEL.ToString
                                                    DataGridView_Blocs("DRANERO-NAME_BLOC", Int_Index_row).Value = name


                                                    DataGridView_Blocs("DRANERO-COLOR", Int_Index_row).Value = Couleur_en_texte(BRef_Description.Color.ColorIndex.ToString)

                                                    DataGridView_Blocs("DRANERO-COLOR", Int_Index_row).Style.BackColor = Color.White


                                                    DataGridView_Blocs("DRANERO-LAYER", Int_Index_row).Value = BRef_Description.Layer.ToString

                                                    DataGridView_Blocs("DRANERO-LAYER", Int_Index_row).Style.BackColor = Color.White

                                                    DataGridView_Blocs("DRANERO-HANDLE", Int_Index_row).Value = Id_Objet.Handle.ToString

                                                    DataGridView_Blocs("DRANERO-POSITION_X", Int_Index_row).Value = BRef_Description.Position.X
                                                    DataGridView_Blocs("DRANERO-POSITION_Y", Int_Index_row).Value = BRef_Description.Position.Y
                                                    ' The attribute columns are created here, after the
                                                    ' fixed columns. Their order follows the first block
                                                    ' in which each tag appears.
                                                    Importer_Attribut_dans_datagridview(BRef_Description, DataGridView_Blocs, Int_Index_row, False)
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
            Finally
                If BlockTable IsNot Nothing Then
                    DirectCast(BlockTable, IDisposable).Dispose()
                End If
            End Try
        End Using
        Form_Plugins_CAD_V2.Bool_en_cours_d_importation = False
    End Sub

    ''' <summary>
    ''' Replaces the grid column named Str_Column_Style_texte with a combo column listing the
    ''' drawing's text styles. Values already in the column are kept row by row. The replacement is
    ''' always named Column_Style_texte, whatever name was passed.
    ''' </summary>
    Public Sub Setup_Column_Style_texte_FromDWG(ByRef Db As Database,
                                            ByRef DataGridView_A_faire As DataGridView,
                                            ByRef Str_Column_Style_texte As String)

        With DataGridView_A_faire
            If DataGridView_A_faire Is Nothing Then Exit Sub

            ' The old column's display position becomes the insertion index. Without an old
            ' column, the new one goes after all existing columns.
            Dim targetIndex As Integer = If(.Columns.Contains(Str_Column_Style_texte),
                                        .Columns(Str_Column_Style_texte).DisplayIndex,
                                        .Columns.Count)

            ' Values are saved in row order, skipping the new-row placeholder, and a Nothing value
            ' is saved as an empty string. They are restored by position, so the rows must stay in
            ' the same order until the restore below.
            Dim OldVals As New List(Of String)
            If .Columns.Contains(Str_Column_Style_texte) Then
                For Each r As DataGridViewRow In .Rows
                    If r.IsNewRow Then Continue For
                    Dim v = r.Cells(Str_Column_Style_texte).Value
                    OldVals.Add(If(v Is Nothing, "", v.ToString()))
                Next
                ' The old column can only be removed after its values are saved, since removal
                ' discards its cells.
                .Columns.Remove(Str_Column_Style_texte)
            End If

            ' Sorted keeps the drop-down list alphabetical whatever order items are added in,
            ' including values added back during the restore.
            Dim col As New DataGridViewComboBoxColumn() With {
                .Name = "Column_Style_texte",
                .HeaderText = "Style texte",
                .FlatStyle = FlatStyle.Flat,
                .DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton,
                .Sorted = True
            }

            Dim styles As List(Of String) = GetAllTextStylesFromDWG(Db)
            If styles IsNot Nothing AndAlso styles.Count > 0 Then
                col.Items.AddRange(styles.ToArray())
            End If
            ' An empty item is always present, so rows with no style hold a value the combo cell
            ' accepts.
            If Not col.Items.Contains("") Then col.Items.Add("")

            ' Removing the old column reduced the column count by one, and Math.Min keeps the
            ' index within range. For example, a column at display index 5 in a six-column grid
            ' leaves five columns, so it is inserted at index Min(5, 5) = 5, the end.
            .Columns.Insert(Math.Min(targetIndex, .Columns.Count), col)

            If OldVals.Count > 0 Then
                Dim i As Integer = 0
                For Each r As DataGridViewRow In .Rows
                    If r.IsNewRow Then Continue For
                    If i < OldVals.Count Then
                        Dim v As String = OldVals(i)
                        If Not String.IsNullOrWhiteSpace(v) Then
                            ' A saved style that the drawing does not define is added to the
                            ' items. A combo cell whose value is not among its items would make
                            ' the grid raise a DataError.
                            If Not col.Items.Contains(v) Then col.Items.Add(v)
                        End If
                        ' Blank saved values are written as the empty item added above.
                        r.Cells("Column_Style_texte").Value = v
                        i += 1
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Collects the distinct, non-blank text style names of the drawing, sorted by the current
    ''' culture and ignoring case. It returns an empty list when there are none.
    ''' </summary>
    Private Function GetAllTextStylesFromDWG(ByRef Db As Database) As List(Of String)
        Dim Result As New List(Of String)
        Using Tr As Transaction = Db.TransactionManager.StartTransaction()
            Dim stt As TextStyleTable = Tr.GetObject(Db.TextStyleTableId, OpenMode.ForRead)
            For Each id As ObjectId In stt
                Dim rec As TextStyleTableRecord = Tr.GetObject(id, OpenMode.ForRead)
                If rec IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(rec.Name) Then
                    ' Duplicates are checked with case-sensitive equality, so names differing only
                    ' in case would both be kept.
                    If Not Result.Contains(rec.Name) Then Result.Add(rec.Name)
                End If
            Next
            ' The transaction only reads, and committing it ends it normally before the list is
            ' sorted and returned.
            Tr.Commit()
        End Using
        ' The sort ignores case, so "arial" and "Standard" are ordered as if both were lower case.
        Result.Sort(StringComparer.CurrentCultureIgnoreCase)
        Return Result
    End Function

    ''' <summary>
    ''' Fills the combo box with the layout dictionary's keys, in enumeration order, excluding any
    ''' key that contains "MODEL" in any case.
    ''' </summary>
    Public Sub Liste_Layout_dans_Combobox(ByRef MyComboBox As ComboBox, ByRef db As Database)
        ' The list is cleared even when no database is given, so a missing database leaves the
        ' combo box empty.
        MyComboBox.Items.Clear()
        If Not db = Nothing Then
            Using trans As Transaction = db.TransactionManager.StartTransaction()
                Dim lays As DBDictionary = db.LayoutDictionaryId.GetObject(OpenMode.ForRead)
                Try
                    For Each de As DBDictionaryEntry In lays
                        With trans
                            Using db.TransactionManager
                                Using dbo As DBObject = .GetObject(de.Value, OpenMode.ForRead, False)
                                    Dim lay As Layout = dbo
                                    ' The test is a substring check on the upper-cased key.
                                    ' Besides "Model", it also drops layouts such as
                                    ' "MODEL-PORTRAIT", while "Layout1" is kept.
                                    If de.Key.ToUpper.Contains("MODEL") = False Then
                                        MyComboBox.Items.Add(de.Key)
                                    End If
                                End Using
                            End Using
                        End With
                    Next
                Finally
                    If lays IsNot Nothing Then
                        DirectCast(lays, IDisposable).Dispose()
                    End If
                End Try
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Deletes the layouts MODEL-LANDSCAPE and MODEL-PORTRAIT through the given layout manager.
    ''' </summary>
    Public Sub Suppresion_modele_presentation(ByRef lm As LayoutManager)
        Try
            ' Each deletion has its own Try, so a failure on the first, such as a missing layout,
            ' is shown in a message box and the second is still attempted. Exceptions other than
            ' Teigha's propagate to the caller.
            lm.DeleteLayout("MODEL-LANDSCAPE")
        Catch Ex As Teigha.Runtime.Exception
            MsgBox(Ex.Message)
        End Try
        Try
            lm.DeleteLayout("MODEL-PORTRAIT")
        Catch Ex As Teigha.Runtime.Exception
            MsgBox(Ex.Message)
        End Try


    End Sub

End Class
