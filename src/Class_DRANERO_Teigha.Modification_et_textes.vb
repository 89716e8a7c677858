' Moves text and block data between a drawing database and WinForms grids, and writes edited grid
' rows back to block references. The text import methods first add the DRANERO- columns they need.
' They then scan model space or each paper layout for MText and DBText whose text and layer
' contain the given filters, and append one row per match. The handle stored in each row is the
' key that later ties the row back to its entity, as the block update does for block references in
' model space. Colours are shown in the grid as names by Couleur_en_texte and turned back into ACI
' index strings by Color_Index, so the two must stay inverse for a colour to survive a round trip.
' A separate helper lists the drawing's named, non-xref block definitions in a CheckedListBox.
Imports Excel = Microsoft.Office.Interop.Excel

Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports System.Numerics
Imports Newtonsoft.Json
Imports Teigha.BoundaryRepresentation
Imports Plugins_CAD_V2.Form_Plugins_CAD_V2
Imports Teigha.Colors
Imports Teigha.Runtime
Imports System.Security.Cryptography

Imports Teigha.Civil
Imports Teigha
Partial Public Class Class_DRANERO_Teigha
    Implements IDisposable


    ''' <summary>
    ''' Writes the colour, layer and attribute values of grid row Int_row into the model space block
    ''' reference whose handle is in DRANERO-HANDLE, all in one committed transaction.
    ''' </summary>
    Public Sub Bloc_Modification_ATTRIBUTS_LIGNE_COMPLETE(db As Database, DataGridView_BD As System.Windows.Forms.DataGridView, Int_row As Integer)
        ' The cell value is converted to String here. The handle is the only key used to find the
        ' block, so a row whose handle cell was edited, or that came from another drawing, matches
        ' no entity.
        Dim handle_id As String = DataGridView_BD.Item("DRANERO-HANDLE", Int_row).Value

        ' Every change below is made in this one transaction, so the colour, layer and attribute
        ' edits of the row are committed together at the end.
        Using tr As Teigha.DatabaseServices.Transaction = db.TransactionManager.StartTransaction()

            ' The block table is opened through its ObjectId rather than through tr, and is only
            ' used to look up the model space record.
            Using bt As BlockTable = db.BlockTableId.GetObject(OpenMode.ForWrite)

                Using btr As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite)

                    Dim bool_bloc_trouve As Boolean = False
                    ' Model space entities are opened for write one after another until the block
                    ' is found, so the cost of the search grows with the number of entities.
                    For Each id In btr

                        Try
                            ' Each entity is handled in its own Try so that one failing entity
                            ' does not stop the scan. An error part-way through the matching block
                            ' is passed on to the caller and the transaction is not committed.
                            Using obj As DBObject = tr.GetObject(id, OpenMode.ForWrite)
                                ' Utilisez le ObjectId ici
                                Dim TypeName As String = ""

                                ' GetType().Name gives the managed class name, so the checks below
                                ' compare against exact names such as BlockReference, MText or
                                ' DBText, and a type with another name does not match.
                                Try
                                    TypeName = obj.GetType().Name
                                Catch

                                End Try

                                'Verification entité bien BLOC
                                If TypeName = "BlockReference" Then
                                    Using blockref As BlockReference = obj
                                        ' The grid handle must be in the same text form as
                                        ' Handle.ToString, which is how the import methods fill
                                        ' DRANERO-HANDLE. Only model space is scanned, so a block
                                        ' reference in a paper layout is never found, and the
                                        ' method commits without changes.
                                        If blockref.Handle.ToString = handle_id Then
                                            ' Set before any update, so an exception from here on
                                            ' is rethrown by the outer Catch instead of being
                                            ' swallowed like errors on unrelated entities.
                                            bool_bloc_trouve = True

                                            Dim Couleur_blk As New Class_Attributs



                                            '-----------------------------COULEUR BLOC DATAGRIDVIEW
                                            Dim color As String
                                            ' The DRANERO-COLOR cell must hold a value. An empty cell
                                            ' makes Color_Index throw, and the Catch around the
                                            ' whole entity then skips the layer and attribute
                                            ' updates for this block too. A colour name becomes
                                            ' its index ("BLEU" or "blue" gives "5"). A number
                                            ' passes through unchanged. Any other text fails
                                            ' IsNumeric below, so the colour is left as it is.
                                            color = Color_Index(DataGridView_BD.Item("DRANERO-COLOR", Int_row).Value)
                                            If IsNumeric(color) Then
                                                If color <> Nothing Then
                                                    Try
                                                        ' CShort or FromColorIndex can still throw, for
                                                        ' example on "40000", which overflows a Short. The
                                                        ' empty Catch then keeps the old colour and the
                                                        ' layer and attribute steps still run.
                                                        blockref.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, CShort(color))
                                                        ' Each successful change is reported in the form's
                                                        ' information text with the block handle, one line
                                                        ' per updated property.
                                                        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(blockref.Handle.ToString & Lang.R(" - Mise à jour couleur  = ") & color, Type_Couleur_texte.Noir)
                                                    Catch

                                                    End Try
                                                End If

                                            End If

                                            '-----------------------------CALQUE BLOC DATAGRIDVIEW
                                            Dim Calque As String
                                            ' A cell holding Nothing gives an empty string, so the
                                            ' test below skips the layer when the cell is blank.
                                            Calque = DataGridView_BD.Item("DRANERO-LAYER", Int_row).Value
                                            If Calque <> Nothing Then
                                                Try
                                                    ' If the assignment throws, the block keeps its old
                                                    ' layer and no message is written.
                                                    blockref.Layer = Calque
                                                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(blockref.Handle.ToString & Lang.R(" - Mise à jour CALQUE = ") & Calque, Type_Couleur_texte.Noir)
                                                Catch

                                                End Try

                                            End If
                                            '-----------------------------ATTRIBUT BLOC DATAGRIDVIEW

                                            For i As Integer = 0 To blockref.AttributeCollection.Count - 1
                                                ' ObjectId.GetObject uses the top transaction, which
                                                ' here is tr, so this attribute is committed or
                                                ' discarded together with the block.
                                                Using atr As Teigha.DatabaseServices.AttributeReference = blockref.AttributeCollection.Item(i).GetObject(OpenMode.ForWrite)

                                                    ' Each attribute takes the value of the grid column
                                                    ' whose Name equals its tag. For example, an
                                                    ' attribute tagged REPERE takes the REPERE cell of
                                                    ' the row. Attributes with no such column keep their
                                                    ' text.
                                                    For j As Integer = 0 To DataGridView_BD.ColumnCount - 1
                                                        If atr.Tag = DataGridView_BD.Columns(j).Name Then

                                                            ' The text is written only when it differs from the
                                                            ' cell, so unchanged attributes are not opened for a
                                                            ' new value.
                                                            If Not (atr.TextString = DataGridView_BD.Item(j, Int_row).Value) Then
                                                                atr.TextString = CType(DataGridView_BD.Item(j, Int_row).Value, String)
                                                            End If

                                                        End If
                                                    Next


                                                End Using
                                            Next
                                            ' Handles are unique within a drawing, so the scan
                                            ' stops at the first match and goes straight on to
                                            ' Commit.
                                            Exit For
                                        End If
                                    End Using

                                End If
                            End Using
                        Catch
                            ' Leaving the Using blocks without Commit disposes tr, which also
                            ' drops colour or layer changes already made to this block.
                            If bool_bloc_trouve Then Throw
                        End Try
                    Next
                End Using

            End Using

            ' Committez la transaction pour enregistrer les modifications
            tr.Commit()
        End Using
    End Sub


    ''' <summary>
    ''' Fills the list with block definition names. Definitions from external references are left
    ''' out, as are names with "|" (xref-dependent), names with "*" (anonymous blocks and the
    ''' *Model_Space and *Paper_Space records) and names containing "_Space". With bool_clear False,
    ''' names are appended to the existing items and duplicates are not checked.
    ''' </summary>
    Public Sub Liste_Blocks_BD_dans_Checklistbox(ByRef MyCheckdlistbox As CheckedListBox, db As Database, Optional bool_clear As Boolean = True)
        If db = Nothing Then Exit Sub
        If bool_clear = True Then MyCheckdlistbox.Items.Clear()

        ' Nothing is modified, so the transaction ends without Commit.
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            ' Récupérer la table des blocs
            Using bt As BlockTable = tr.GetObject(db.BlockTableId, OpenMode.ForRead)
                ' Enumérer les blocs de la table

                For Each btrId As ObjectId In bt
                    Using btr As BlockTableRecord = tr.GetObject(btrId, OpenMode.ForRead)

                        If Not btr.IsFromExternalReference Then
                            Dim iIndex As Integer = InStr(btr.Name, "|")
                            ' A name such as XREF|PLAN is skipped even when its own record is not
                            ' flagged as coming from an external reference.
                            If Not btr.Name.Contains("|") Then
                                If Not btr.Name.Contains("*") Then

                                    ' The test matches any part of the name, so a user block
                                    ' named, for example, Bloc_Space1 is left out as well.
                                    If Not btr.Name.Contains("_Space") Then
                                        MyCheckdlistbox.Items.Add(btr.Name) ' Ajouter chaque id_Bloc à la CheckedListBox
                                    End If
                                End If

                            End If
                        End If

                    End Using

                Next
            End Using
        End Using


    End Sub


    ''' <summary>
    ''' Importation des textes
    ''' </summary>
    Public Sub Importer_Datagrdiview_TEXTE_ESPACE_PAPIER(ByRef DataGridView_Texte As DataGridView, DB As Database, ByRef Str_texte_a_importer As String, ByRef Str_texte_calque As String, Str_Name_DWG As String)


        'ajouter des colonnes si n'existent pas dans la table
        Using csv As New Class_DRANERO_Teigha
            ' Rows are always appended and the grid is never cleared here, so imports from several
            ' drawings accumulate. DRANERO-DWG, DRANERO-TYPE and DRANERO-LAYOUT tell the rows apart.
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-DWG", True, True)
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-TYPE", True, True)
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-HANDLE", True, True)
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-POSITION_X", True, True)
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-POSITION_Y", True, True)

            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-COLOR", False, True)
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-LAYER", False, True)
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-TEXT", False, True)
            ' DRANERO-LAYOUT is added only by the paper space import. The model space import never
            ' creates it.
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-LAYOUT", True, True)
        End Using

        ' Layouts are reached through the layout dictionary. Each entry gives both the name stored
        ' in DRANERO-LAYOUT and the block table record that holds that layout's entities.
        Using tr As Transaction = DB.TransactionManager.StartTransaction()
            ' Récupérer le dictionnaire des layouts
            Using layoutDict As DBDictionary = DirectCast(tr.GetObject(DB.LayoutDictionaryId, OpenMode.ForRead), DBDictionary)

                ' Parcourir chaque layout dans le dictionnaire des layouts
                For Each entry As DBDictionaryEntry In layoutDict

                    Dim layoutId As ObjectId = entry.Value

                    ' The model layout is skipped by its dictionary key, so model space texts come
                    ' only from Importer_Datagrdiview_TEXTE.
                    If entry.Key = "Model" Then
                        'layout modele
                        'On passe
                    Else
                        'on traite les autres layout


                        Using layoutobject As DBObject = tr.GetObject(layoutId, OpenMode.ForRead)
                            Using layout As Teigha.DatabaseServices.Layout = layoutobject

                                ' A layout's viewports also sit in this record, but they are
                                ' neither MText nor DBText, so they add no rows.
                                Using btr As BlockTableRecord = tr.GetObject(layout.BlockTableRecordId, OpenMode.ForWrite)
                                    For Each id As ObjectId In btr

                                        ' Only Teigha.Runtime.Exception is caught here. Any other
                                        ' exception thrown for one entity ends the whole import,
                                        ' skips the Commit, and leaves the rows added so far in
                                        ' the grid.
                                        Try
                                            Using obj As DBObject = tr.GetObject(id, OpenMode.ForRead)
                                                Dim TypeName As String = ""

                                                Try
                                                    TypeName = obj.GetType().Name
                                                Catch

                                                End Try



                                                Dim IsOk As Boolean = False

                                                '-------------------------------------------------------------------------------------------MTEXT AUTOCAD
                                                If TypeName = "MText" Then
                                                    Using mtxt As MText = obj
                                                        ' Both filters are ordinal, case-sensitive substring
                                                        ' tests, so an empty filter keeps every text or
                                                        ' every layer. For example, "NIV" keeps "NIVEAU 1"
                                                        ' but not "niveau 1". A Nothing filter throws
                                                        ' ArgumentNullException, which is not caught here.
                                                        If mtxt.Text.ToString.Contains(Str_texte_a_importer) Then
                                                            If mtxt.Layer.ToString.Contains(Str_texte_calque) Then

                                                                ' Rows.Add() returns the new row's index, which
                                                                ' every cell write below uses. Because the row
                                                                ' exists before its cells are filled, a failure
                                                                ' part-way leaves a partly filled row.
                                                                Dim nouvLigne As Integer = DataGridView_Texte.Rows.Add()
                                                                DataGridView_Texte.Item("DRANERO-TEXT", nouvLigne).Value = mtxt.Text
                                                                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Importations Textes : ") & mtxt.Text, Type_Couleur_texte.Noir)
                                                                ' The ACI index is stored as a name in the current
                                                                ' UI language. For example, index 1 becomes ROUGE
                                                                ' under a French UI and RED otherwise, while an
                                                                ' unnamed index such as 7 stays "7".
                                                                DataGridView_Texte.Item("DRANERO-COLOR", nouvLigne).Value = Couleur_en_texte(mtxt.Color.ColorIndex.ToString)
                                                                DataGridView_Texte.Item("DRANERO-COLOR", nouvLigne).Style.BackColor = System.Drawing.Color.White
                                                                DataGridView_Texte.Item("DRANERO-LAYER", nouvLigne).Value = mtxt.Layer.ToString
                                                                DataGridView_Texte.Item("DRANERO-LAYER", nouvLigne).Style.BackColor = System.Drawing.Color.White
                                                                DataGridView_Texte.Item("DRANERO-LAYOUT", nouvLigne).Value = layout.LayoutName
                                                                DataGridView_Texte.Item("DRANERO-HANDLE", nouvLigne).Value = id.Handle.ToString
                                                                ' MText rows from paper layouts get "/" instead of
                                                                ' coordinates, while the DBText branch below stores
                                                                ' the text's Position.
                                                                DataGridView_Texte.Item("DRANERO-POSITION_X", nouvLigne).Value = "/"
                                                                DataGridView_Texte.Item("DRANERO-POSITION_Y", nouvLigne).Value = "/"
                                                                DataGridView_Texte.Item("DRANERO-DWG", nouvLigne).Value = Str_Name_DWG
                                                                DataGridView_Texte.Item("DRANERO-TYPE", nouvLigne).Value = Type_Importation.TEXTE_PAPIER.ToString
                                                            End If
                                                        End If
                                                    End Using

                                                End If
                                                '-------------------------------------------------------------------------------------------DBTEXT AUTOCAD
                                                If TypeName = "DBText" Then
                                                    Using Dbtxt As DBText = obj
                                                        If Dbtxt.TextString.ToString.Contains(Str_texte_a_importer) Then
                                                            If Dbtxt.Layer.ToString.Contains(Str_texte_calque) Then

                                                                Dim nouvLigne As Integer = DataGridView_Texte.Rows.Add()
                                                                DataGridView_Texte.Item("DRANERO-TEXT", nouvLigne).Value = Dbtxt.TextString
                                                                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Importations Textes : ") & Dbtxt.TextString, Type_Couleur_texte.Noir)
                                                                DataGridView_Texte.Item("DRANERO-COLOR", nouvLigne).Value = Couleur_en_texte(Dbtxt.Color.ColorIndex.ToString)
                                                                DataGridView_Texte.Item("DRANERO-COLOR", nouvLigne).Style.BackColor = System.Drawing.Color.White
                                                                DataGridView_Texte.Item("DRANERO-LAYER", nouvLigne).Value = Dbtxt.Layer.ToString
                                                                DataGridView_Texte.Item("DRANERO-LAYER", nouvLigne).Style.BackColor = System.Drawing.Color.White
                                                                DataGridView_Texte.Item("DRANERO-HANDLE", nouvLigne).Value = id.Handle.ToString
                                                                ' Coordinate(0) and Coordinate(1) are the X and Y of
                                                                ' the text position in the layout's own coordinates.
                                                                DataGridView_Texte.Item("DRANERO-POSITION_X", nouvLigne).Value = Dbtxt.Position.Coordinate(0)
                                                                DataGridView_Texte.Item("DRANERO-POSITION_Y", nouvLigne).Value = Dbtxt.Position.Coordinate(1)
                                                                DataGridView_Texte.Item("DRANERO-DWG", nouvLigne).Value = Str_Name_DWG
                                                                DataGridView_Texte.Item("DRANERO-TYPE", nouvLigne).Value = Type_Importation.TEXTE_PAPIER.ToString
                                                                DataGridView_Texte.Item("DRANERO-LAYOUT", nouvLigne).Value = layout.LayoutName

                                                            End If
                                                        End If
                                                    End Using

                                                End If

                                            End Using
                                        Catch ex As Teigha.Runtime.Exception

                                        End Try

                                    Next
                                End Using
                            End Using
                        End Using
                    End If

                Next
            End Using
            ' Commit is reached only when no other exception escaped the scan. The drawing itself
            ' is not changed by this method.
            tr.Commit()
        End Using
    End Sub

    ''' <summary>
    ''' Uses the same filters and row layout as the paper space import, but scans only model space,
    ''' writes TEXTE as the type, and takes MText positions from Location.
    ''' </summary>
    Public Sub Importer_Datagrdiview_TEXTE(ByRef DataGridView_Texte As DataGridView, DB As Database, ByRef Str_texte_a_importer As String, ByRef Str_texte_calque As String, Str_Name_DWG As String)

        'ajouter des colonnes si n'existent pas dans la table
        Using csv As New Class_DRANERO_Teigha
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-DWG", True, True)
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-TYPE", True, True)
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-HANDLE", True, True)
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-POSITION_X", True, True)
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-POSITION_Y", True, True)

            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-COLOR", False, True)
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-LAYER", False, True)
            Call csv.Ajouter_colonne_datagridview(DataGridView_Texte, "DRANERO-TEXT", False, True)
        End Using

        ' The transaction is only read from and is disposed without Commit.
        Using tr As Transaction = DB.TransactionManager.StartTransaction()
            ' Récupérer la table des blocs
            Using bt As BlockTable = tr.GetObject(DB.BlockTableId, OpenMode.ForRead)
                Using btr As BlockTableRecord = tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead)
                    For Each id As ObjectId In btr

                        ' Here every exception is swallowed per entity, so a failing text is
                        ' skipped and the scan continues. With a Nothing filter, every entity
                        ' fails this way and no row is added.
                        Try
                            Using obj As DBObject = tr.GetObject(id, OpenMode.ForRead)
                                Dim TypeName As String = ""

                                Try
                                    TypeName = obj.GetType().Name
                                Catch

                                End Try



                                Dim IsOk As Boolean = False

                                '-------------------------------------------------------------------------------------------MTEXT AUTOCAD
                                If TypeName = "MText" Then
                                    Using mtxt As MText = obj
                                        If mtxt.Text.ToString.Contains(Str_texte_a_importer) Then
                                            If mtxt.Layer.ToString.Contains(Str_texte_calque) Then

                                                Dim nouvLigne As Integer = DataGridView_Texte.Rows.Add()
                                                DataGridView_Texte.Item("DRANERO-TEXT", nouvLigne).Value = mtxt.Text
                                                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Importations Textes : ") & mtxt.Text, Type_Couleur_texte.Noir)
                                                DataGridView_Texte.Item("DRANERO-COLOR", nouvLigne).Value = Couleur_en_texte(mtxt.Color.ColorIndex.ToString)
                                                DataGridView_Texte.Item("DRANERO-COLOR", nouvLigne).Style.BackColor = System.Drawing.Color.White
                                                DataGridView_Texte.Item("DRANERO-LAYER", nouvLigne).Value = mtxt.Layer.ToString
                                                DataGridView_Texte.Item("DRANERO-LAYER", nouvLigne).Style.BackColor = System.Drawing.Color.White
                                                DataGridView_Texte.Item("DRANERO-HANDLE", nouvLigne).Value = id.Handle.ToString
                                                ' Location is the MText insertion point. Its X and Y
                                                ' go into the grid as numbers, while the paper space
                                                ' import writes "/" for MText.
                                                DataGridView_Texte.Item("DRANERO-POSITION_X", nouvLigne).Value = mtxt.Location.X
                                                DataGridView_Texte.Item("DRANERO-POSITION_Y", nouvLigne).Value = mtxt.Location.Y
                                                DataGridView_Texte.Item("DRANERO-DWG", nouvLigne).Value = Str_Name_DWG
                                                DataGridView_Texte.Item("DRANERO-TYPE", nouvLigne).Value = Type_Importation.TEXTE.ToString
                                            End If
                                        End If
                                    End Using

                                End If
                                '-------------------------------------------------------------------------------------------DBTEXT AUTOCAD
                                If TypeName = "DBText" Then
                                    Using Dbtxt As DBText = obj
                                        If Dbtxt.TextString.ToString.Contains(Str_texte_a_importer) Then
                                            If Dbtxt.Layer.ToString.Contains(Str_texte_calque) Then

                                                Dim nouvLigne As Integer = DataGridView_Texte.Rows.Add()
                                                DataGridView_Texte.Item("DRANERO-TEXT", nouvLigne).Value = Dbtxt.TextString
                                                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Importations Textes : ") & Dbtxt.TextString, Type_Couleur_texte.Noir)
                                                DataGridView_Texte.Item("DRANERO-COLOR", nouvLigne).Value = Couleur_en_texte(Dbtxt.Color.ColorIndex.ToString)
                                                DataGridView_Texte.Item("DRANERO-COLOR", nouvLigne).Style.BackColor = System.Drawing.Color.White
                                                DataGridView_Texte.Item("DRANERO-LAYER", nouvLigne).Value = Dbtxt.Layer.ToString
                                                DataGridView_Texte.Item("DRANERO-LAYER", nouvLigne).Style.BackColor = System.Drawing.Color.White
                                                DataGridView_Texte.Item("DRANERO-HANDLE", nouvLigne).Value = id.Handle.ToString
                                                DataGridView_Texte.Item("DRANERO-POSITION_X", nouvLigne).Value = Dbtxt.Position.Coordinate(0)
                                                DataGridView_Texte.Item("DRANERO-POSITION_Y", nouvLigne).Value = Dbtxt.Position.Coordinate(1)
                                                DataGridView_Texte.Item("DRANERO-DWG", nouvLigne).Value = Str_Name_DWG
                                                DataGridView_Texte.Item("DRANERO-TYPE", nouvLigne).Value = Type_Importation.TEXTE.ToString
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

        End Using
    End Sub
    Private Sub BLOC_ValueChanged(database As Database, Str_nom_bloc As String, Str_attributs_ As String, Int_color As Integer, Double_Hauteur As Double, Str_Justification As String)


    End Sub

    ''' <summary>
    ''' Turns a colour name, French or English and in any letter case, into its ACI index as a
    ''' string. For example, "vert" gives "3" and "ByLayer" gives "256". Any other input, such as
    ''' "7" or an unknown name, is returned unchanged for the caller to test. A Nothing argument
    ''' throws on ToUpperInvariant.
    ''' </summary>
    Public Function Color_Index(Couleur_en_texte As String) As String

        Select Case Couleur_en_texte.ToUpperInvariant ' Utilisez ToUpperInvariant pour une comparaison insensible à la casse
            Case "ROUGE", "RED"
                Return "1"

            Case "JAUNE", "YELLOW"
                Return "2"

            Case "VERT", "GREEN"
                Return "3"

            Case "CYAN"
                Return "4"

            Case "BLEU", "BLUE"
                Return "5"

            Case "MAGENTA"
                Return "6"

            ' 256 and 0 are the ACI values meaning by layer and by block. They go through the same
            ' numeric path as the other indexes in the block update.
            Case "DUCALQUE", "BYLAYER"
                Return "256"

            Case "DUBLOC", "BYBLOCK"
                Return "0"

            Case Else
                Return Couleur_en_texte

        End Select

    End Function

    ''' <summary>
    ''' Inverse of Color_Index for the eight named indexes. CYAN and MAGENTA are the same in both
    ''' languages. The match is on the exact string, so "01" or " 1" is returned unchanged, and any
    ''' unlisted code such as "7" is passed through and still reads back as a number.
    ''' </summary>
    Public Function Couleur_en_texte(Code As String) As String

        ' The calling thread's UI culture chooses the language: "fr" gives French names and any
        ' other language gives English. Color_Index accepts both, so names written under either
        ' language read back correctly.
        Dim codeLangue As String = Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName

        Select Case Code
            Case "1"
                Return If(codeLangue = "fr", "ROUGE", "RED")

            Case "2"
                Return If(codeLangue = "fr", "JAUNE", "YELLOW")

            Case "3"
                Return If(codeLangue = "fr", "VERT", "GREEN")

            Case "4"
                Return "CYAN"

            Case "5"
                Return If(codeLangue = "fr", "BLEU", "BLUE")

            Case "6"
                Return "MAGENTA"

            Case "256"
                Return If(codeLangue = "fr", "DUCALQUE", "BYLAYER")

            Case "0"
                Return If(codeLangue = "fr", "DUBLOC", "BYBLOCK")

            Case Else
                Return Code

        End Select

    End Function

End Class
