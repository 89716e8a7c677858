' Reads and edits Teigha drawing databases for a WinForms plugin. It opens a DWG, shuts the engine
' down, fills DataGridViews, combo boxes and list boxes from the block, layer and layout tables,
' creates layers, erases points and resolves the real names of anonymous dynamic blocks. The grid
' import methods find their row either by the DRANERO-NAME_BLOC cell or by the DRANERO-HANDLE
' cell, and they add target columns through Ajouter_colonne_datagridview, which creates a column
' only once. Open_DWG comes first, because it builds the Database, makes it the working database
' and hands it and the current LayoutManager back by reference. Each database method starts and
' disposes its own transaction; only SupprimerTousLesPoints_DansObjetEtBlocs, Creer_layer and
' Liste_les_layer_LISTBOX commit.
Imports System.IO
Imports System.Windows.Forms
Imports System.Windows.Markup
Imports Newtonsoft.Json
Imports Teigha.Colors
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsInterface
Imports Teigha.Geometry
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Linq
Imports Color = Teigha.Colors.Color

Partial Public Class Class_DRANERO_Teigha

    Implements IDisposable

    ''' <summary>
    ''' Copies the Comments text of every block definition into each grid row whose
    ''' DRANERO-NAME_BLOC equals that block's name. External references and layout blocks are
    ''' skipped. A block with no comment leaves its rows untouched. The scan does not stop at the
    ''' first match, so duplicate names all receive the comment.
    ''' </summary>
    Public Sub Importer_Information_commentaire(ByVal db As Teigha.DatabaseServices.Database, ByRef DataGridView_Blocs As DataGridView)
        Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
            ' The comment column is editable (read-only False), unlike the rotation and dynamic
            ' property columns, which are added read-only.
            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-COMMENT", False)
        End Using
        Dim Str_commentaire As String
        Dim Str_Nom_Bloc As String
        Using ta As Transaction = db.TransactionManager.StartTransaction()
            Using bt As BlockTable = DirectCast(ta.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
                For Each btrId As ObjectId In bt
                    Dim btr As BlockTableRecord = DirectCast(ta.GetObject(btrId, OpenMode.ForRead), BlockTableRecord)
                    ' Layout records such as model space and paper space have no user block name
                    ' to match, and xref-sourced definitions are left out as well.
                    If Not (btr.IsFromExternalReference) And Not (btr.IsLayout) Then
                        Str_commentaire = btr.Comments
                        If String.IsNullOrEmpty(Str_commentaire) = False Then
                            For i As Integer = 0 To DataGridView_Blocs.Rows.Count - 1
                                ' Every row must have a value in DRANERO-NAME_BLOC. An empty cell
                                ' makes ToString throw, and nothing here catches it.
                                Str_Nom_Bloc = DataGridView_Blocs.Item("DRANERO-NAME_BLOC", i).Value.ToString
                                If Str_Nom_Bloc = (btr.Name) Then
                                    DataGridView_Blocs.Item("DRANERO-COMMENT", i).Value = Str_commentaire
                                End If
                            Next
                        End If
                    End If
                Next
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Walks every entity in model space and, for each dynamic block reference, finds the grid row
    ''' whose DRANERO-HANDLE equals the reference's handle. It fills that row's rotation in degrees
    ''' and all its dynamic property values. Only the first matching row is filled. Each entity has
    ''' its own Try, so one failing reference is logged and the loop continues with the next.
    ''' </summary>
    Public Sub Importer_Information_Dynamique(ByVal db As Teigha.DatabaseServices.Database, ByRef DataGridView_Blocs As DataGridView)
        Using ta As Transaction = db.TransactionManager.StartTransaction()
            Using bt As BlockTable = DirectCast(db.BlockTableId.GetObject(OpenMode.ForRead), BlockTable)
                Using btr As BlockTableRecord = DirectCast(ta.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForRead), BlockTableRecord)
                    Using btrEnumerator As BlockTableRecordEnumerator = btr.GetEnumerator()
                        While btrEnumerator.MoveNext()
                            Try
                                Dim objId As ObjectId = btrEnumerator.Current
                                Using blkref As DBObject = ta.GetObject(objId, OpenMode.ForRead)
                                    Dim obj_type As String = ""
                                    Try
                                        obj_type = blkref.GetType().Name
                                    Catch
                                    End Try
                                    ' The match is on the exact runtime type name, so only objects
                                    ' whose class is named BlockReference go on; any other type
                                    ' name, or an empty one after a failed GetType, is skipped.
                                    If obj_type = "BlockReference" Then
                                        Using BRef_Description As BlockReference = blkref
                                            If BRef_Description.IsDynamicBlock Then
                                                Dim Str_handle As String = BRef_Description.Handle.ToString()
                                                For i As Integer = 0 To DataGridView_Blocs.Rows.Count - 1
                                                    ' Handles are compared as hexadecimal strings, so
                                                    ' the DRANERO-HANDLE cells must hold Handle.ToString()
                                                    ' text.
                                                    If DataGridView_Blocs.Item("DRANERO-HANDLE", i).Value = Str_handle Then
                                                        Dim bname As String = DataGridView_Blocs.Item("DRANERO-NAME_BLOC", i).Value
                                                        Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                                                            ' The column is created on the first match only;
                                                            ' later calls find it by name and do nothing.
                                                            Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-ROTATION", True)
                                                        End Using
                                                        ' Rotation is stored in radians and turned into
                                                        ' degrees here: Math.PI / 2 becomes 90, Math.PI
                                                        ' becomes 180.
                                                        DataGridView_Blocs.Item("DRANERO-ROTATION", i).Value = BRef_Description.Rotation * 180 / Math.PI
                                                        Form_Plugins_CAD_V2.Maj_texte_information_logiciel((Lang.R("Importation info Dynamiques : ") & DataGridView_Blocs.Item("DRANERO-HANDLE", i).Value & ") - " & bname), Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                                                        Importer_DYNAMIQUE_dans_datagridview(BRef_Description, DataGridView_Blocs, i)
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                        End Using
                                    End If
                                End Using
                            Catch ex As System.Exception
                                ' The message is logged in black like the progress lines, and the
                                ' While goes on to the next model space entity.
                                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Importation info Dynamiques : ") & ex.Message, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                            End Try
                        End While
                    End Using
                End Using
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Erases every DBPoint inside block definitions, that is, every block table record that is not
    ''' a layout, so points in model space and paper space stay. Ids are first collected and only
    ''' then erased, so the record is not changed while it is being enumerated. Nothing is saved
    ''' unless Commit is reached; an exception before it leaves the transaction to be disposed
    ''' without committing.
    ''' </summary>
    Public Sub SupprimerTousLesPoints_DansObjetEtBlocs(ByVal db As Teigha.DatabaseServices.Database)
        Using ta As Transaction = db.TransactionManager.StartTransaction()
            Dim bt As BlockTable = DirectCast(ta.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
            For Each btrId As ObjectId In bt
                Dim btr As BlockTableRecord = DirectCast(ta.GetObject(btrId, OpenMode.ForRead), BlockTableRecord)
                If btr.IsLayout Then
                    Continue For
                End If
                ' Opening the definition for write is done before any point is erased, for each
                ' non-layout record even when it holds no points.
                btr.UpgradeOpen()
                Dim pointsASupprimer As New List(Of ObjectId)
                For Each entId As ObjectId In btr
                    ' TryCast leaves Nothing for non-entities, and TypeOf on Nothing is False, so
                    ' those ids are not collected.
                    Dim ent As Entity = TryCast(ta.GetObject(entId, OpenMode.ForRead), Entity)
                    If TypeOf ent Is DBPoint Then
                        pointsASupprimer.Add(entId)
                    End If
                Next
                For Each pointId As ObjectId In pointsASupprimer
                    Dim pt As Entity = TryCast(ta.GetObject(pointId, OpenMode.ForWrite), Entity)
                    If pt IsNot Nothing Then
                        pt.Erase()
                    End If
                Next
            Next
            ta.Commit()
        End Using
    End Sub
    ''' <summary>
    ''' Adds one read-only column per dynamic property, named after PropertyName, and writes each
    ''' value into row Int_row. Properties that share a name land in the same column, and the later
    ''' one overwrites the earlier.
    ''' </summary>
    Private Sub Importer_DYNAMIQUE_dans_datagridview(ByRef BRef_Description As BlockReference, ByRef DataGridView_Attributs As DataGridView, ByVal Int_row As Integer)
        Using dbproperty As Teigha.DatabaseServices.DynamicBlockReferencePropertyCollection = BRef_Description.DynamicBlockReferencePropertyCollection()
            Dim maxpropertynumber As Integer = dbproperty.Count
            For pr As Integer = 0 To maxpropertynumber - 1
                Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                    Class_DRANERO_Teigha.Ajouter_colonne_datagridview(DataGridView_Attributs, (dbproperty(pr).PropertyName), True)
                End Using
                ' A property whose Value is Nothing is written as an empty string.
                DataGridView_Attributs.Item(dbproperty(pr).PropertyName, Int_row).Value = Convert.ToString(dbproperty(pr).Value)
            Next
        End Using
    End Sub
    ''' <summary>
    ''' Adds a column called Str_colonne unless a column with exactly that Name already exists,
    ''' which lets callers invoke it before every write. A new column gets no auto-sizing and a
    ''' ControlLight background. Read-only columns get a LightGray background and ReadOnly set
    ''' instead. Hidden columns still exist and can be written to.
    ''' </summary>
    Public Sub Ajouter_colonne_datagridview(ByRef MyDataGridView As DataGridView, ByVal Str_colonne As String, ByVal Bool_read_only As Boolean, Optional bool_visible As Boolean = True)
        Dim Exist As Boolean = False
        For i As Integer = 0 To MyDataGridView.ColumnCount - 1
            If MyDataGridView.Columns(i).Name = Str_colonne Then Exist = True : Exit For
        Next
        If Not Exist Then
            ' The header is the translated name without the "DRANERO-" prefix. For example,
            ' "DRANERO-ROTATION" is translated from "ROTATION".
            Dim traduction_name As String = Lang.R(Str_colonne.Replace("DRANERO-", ""))
            Dim index As Integer = MyDataGridView.Columns.Add(Str_colonne, traduction_name)
            MyDataGridView.Columns(index).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            MyDataGridView.Columns(index).DefaultCellStyle.BackColor = Drawing.SystemColors.ControlLight
            If Bool_read_only Then
                MyDataGridView.Columns(Str_colonne).DefaultCellStyle.BackColor = Drawing.Color.LightGray
                MyDataGridView.Columns(Str_colonne).ReadOnly = True
            End If
            If bool_visible = False Then
                MyDataGridView.Columns(Str_colonne).Visible = False
            End If
        End If
    End Sub
    'Renvoie le nom "vrai" du bloc dynamique
    Public Function Str_True_Name_Bloc_Dynamique(ByRef ta As Transaction, ByRef Bloc_en_cours As BlockReference) As String
        Dim Str_Nom_Vrai_Bloc As String = ""
        Dim btrId As ObjectId = Bloc_en_cours.DynamicBlockTableRecord
        Using btr As BlockTableRecord = DirectCast(ta.GetObject(btrId, OpenMode.ForRead), BlockTableRecord)
            Str_Nom_Vrai_Bloc = btr.Name
            ' InStr returns the 1-based position, which is zero when there is no "*", so any
            ' nonzero position counts as True.
            If InStr(Str_Nom_Vrai_Bloc, "*") Then
                Dim rb As ResultBuffer = btr.XData
                If rb Is Nothing = False Then
                    Dim rbIter As ResultBufferEnumerator = rb.GetEnumerator()
                    While rbIter.MoveNext()
                        If rbIter.Current.Value.ToString = "AcDbDynamicBlockTrueName" Then
                            Try
                                ' The real name is the item right after the marker; when the
                                ' marker is the last item, the Catch swallows the failure and the
                                ' loop goes on.
                                rbIter.MoveNext()
                                Str_Nom_Vrai_Bloc = rbIter.Current.Value.ToString
                                Exit While
                            Catch
                            End Try
                        End If
                    End While
                End If
            End If
        End Using
        Return Str_Nom_Vrai_Bloc
    End Function

    ''' <summary>
    ''' Resolves the real name for an anonymous block reference in two passes over the block table.
    ''' The first pass finds the record named like the reference and reads the handle stored under
    ''' XData type code 1005; if several such items exist, the last wins. The second pass finds the
    ''' record with that handle and resolves its name through
    ''' Str_True_Name_Bloc_Dynamique_BLOC_TABLE_RECORD. With no 1005 handle, or no record carrying
    ''' it, the reference's own name is returned.
    ''' </summary>
    Public Function Str_True_Name_Bloc_ANONYME(ByRef Database As Teigha.DatabaseServices.Database, ByRef ta As Transaction, ByRef Bloc_en_cours As BlockReference) As String
        Dim Str_Nom_Vrai_Bloc As String = Bloc_en_cours.Name 'recuperer le nom du bloc anonyme
        Dim Handle_Vrai_Bloc_dynamique As String = ""
        Using bt As BlockTable = DirectCast(ta.GetObject(Database.BlockTableId, OpenMode.ForRead), BlockTable)
            For Each btrId As ObjectId In bt
                'Récup du Handle DE Vrai_bloc
                Using btr As BlockTableRecord = DirectCast(ta.GetObject(btrId, OpenMode.ForRead), BlockTableRecord)
                    If btr.Name = Str_Nom_Vrai_Bloc Then
                        If btr.XData Is Nothing = False Then
                            Dim adsBuffer As ResultBuffer = btr.XData
                            Dim rb As ResultBufferEnumerator = adsBuffer.GetEnumerator()
                            While rb.MoveNext()
                                Dim item As TypedValue = rb.Current
                                ' TypeCode is compared through its text, so the Short 1005 becomes
                                ' "1005".
                                If item.TypeCode.ToString = "1005" Then Handle_Vrai_Bloc_dynamique = item.Value.ToString
                            End While
                        End If
                    End If
                End Using
            Next
            'recuperer le nom du VRAI bloc anonyme
            If Handle_Vrai_Bloc_dynamique <> "" Then
                For Each btrId As ObjectId In bt
                    Using btr As BlockTableRecord = DirectCast(ta.GetObject(btrId, OpenMode.ForRead), BlockTableRecord)
                        ' Handle.ToString gives the hexadecimal form, which is compared with the
                        ' text taken from the XData value.
                        If btr.Handle.ToString = Handle_Vrai_Bloc_dynamique Then
                            Str_Nom_Vrai_Bloc = Str_True_Name_Bloc_Dynamique_BLOC_TABLE_RECORD(ta, btr)
                            Exit For
                        End If
                    End Using
                Next
            End If
        End Using
        Return Str_Nom_Vrai_Bloc
    End Function
    'Renvoie le nom "vrai" du bloc dynamique
    Public Function Str_True_Name_Bloc_Dynamique_BLOC_TABLE_RECORD(ByRef ta As Transaction, ByRef Bloc_en_cours As BlockTableRecord) As String
        Dim Str_Nom_Vrai_Bloc As String = ""
        Str_Nom_Vrai_Bloc = Bloc_en_cours.Name
        If InStr(Str_Nom_Vrai_Bloc, "*") Then
            Dim rb As ResultBuffer = Bloc_en_cours.XData
            If rb Is Nothing = False Then
                Dim rbIter As ResultBufferEnumerator = rb.GetEnumerator()
                While rbIter.MoveNext()
                    If rbIter.Current.Value.ToString = "AcDbDynamicBlockTrueName" Then
                        Try
                            rbIter.MoveNext()
                            Str_Nom_Vrai_Bloc = rbIter.Current.Value.ToString
                        Catch
                            Continue While
                        End Try
                        Exit While
                    End If
                End While
            End If
        End If
        Return Str_Nom_Vrai_Bloc
    End Function


    '''''''''''Methode Ouverture DWG''''''''''''''''''''''''
    Public Function Open_DWG(ByRef db As Teigha.DatabaseServices.Database, ByVal Str_adresse_fichier_dwg As String, ByRef lm As Teigha.DatabaseServices.LayoutManager, Optional ByRef Bool_partial_load As Boolean = False) As Boolean
        Dim returnedValue As Boolean = False
        Try
            db = New Teigha.DatabaseServices.Database(False, False)
            db.ReadDwgFile(Str_adresse_fichier_dwg,
                       Teigha.DatabaseServices.FileOpenMode.OpenForReadAndAllShare,
                       False,
                       "",
                       Bool_partial_load)
            returnedValue = True
            ' Later code that relies on the working database, here LayoutManager.Current, reads
            ' from this newly opened drawing only after this assignment.
            Teigha.DatabaseServices.HostApplicationServices.WorkingDatabase = db
            lm = Teigha.DatabaseServices.LayoutManager.Current
            Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                Class_DRANERO_Teigha.Creation_Bac_DRANERO_File_DWG(Str_adresse_fichier_dwg)
            End Using
            Try
                With Teigha.DatabaseServices.LayoutManager.Current : .CurrentLayout = "Model" : End With
            Catch
            End Try
        Catch ex As Teigha.Runtime.Exception
            MsgBox(ex.Message)
            returnedValue = False
        End Try
        Return returnedValue
    End Function
    ''' <summary>
    ''' Copies the file to a path made by removing the last four characters and appending ".plsbak",
    ''' e.g. "plan.dwg" gives "plan.plsbak". It then sends that copy to the recycle bin. An existing
    ''' copy is overwritten, and any failure, such as a path of fewer than four characters, is
    ''' swallowed.
    ''' </summary>
    Public Sub Creation_Bac_DRANERO_File_DWG(ByVal Str_File_path As String)
        Try
            Dim cheminDestination As String
            cheminDestination = Microsoft.VisualBasic.Mid(Str_File_path, 1, Str_File_path.Length - 4) + ".plsbak"
            My.Computer.FileSystem.CopyFile(Str_File_path, cheminDestination, True)
            My.Computer.FileSystem.DeleteFile(cheminDestination, Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.SendToRecycleBin)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Releases the display device, both databases, the services object and both layout managers,
    ''' skipping those that are Nothing. Each Dispose has its own Try, so one failure does not stop
    ''' the rest. The full collections before and after let pending finalizers run around the
    ''' disposals.
    ''' </summary>
    Public Sub Arret_Teigha(ByRef hDevice As Teigha.GraphicsSystem.LayoutHelperDevice, ByRef db1 As Teigha.DatabaseServices.Database, ByRef db2 As Teigha.DatabaseServices.Database, ByRef Lm1 As Teigha.DatabaseServices.LayoutManager, ByRef Lm2 As Teigha.DatabaseServices.LayoutManager, ByRef svcs As Teigha.Runtime.Services)
        GC.Collect() : GC.WaitForPendingFinalizers()
        If Not hDevice Is Nothing Then Try : hDevice.Dispose() : Catch : End Try
        If Not db1 Is Nothing Then Try : db1.Dispose() : Catch : End Try
        If Not db2 Is Nothing Then Try : db2.Dispose() : Catch : End Try
        If Not svcs Is Nothing Then Try : svcs.Dispose() : Catch : End Try
        If Not Lm1 Is Nothing Then Try : Lm1.Dispose() : Catch : End Try
        If Not Lm2 Is Nothing Then Try : Lm2.Dispose() : Catch : End Try
        GC.Collect() : GC.WaitForPendingFinalizers()
    End Sub
    ''' <summary>
    ''' Fills the combo box with the names of ordinary block definitions, clearing it first. Names
    ''' containing "*" (anonymous blocks and the *Model_Space and *Paper_Space records), names
    ''' containing "|" or "_Space", and xref-sourced definitions are left out. Entries appear in
    ''' block table order.
    ''' </summary>
    Public Sub Liste_Blocks_BD_dans_ComboBox(ByRef MyComboBox As ComboBox, ByVal db As Teigha.DatabaseServices.Database)
        If db = Nothing Then Exit Sub
        MyComboBox.Items.Clear()
        Using trans As Transaction = db.TransactionManager.StartTransaction
            Using blockTable As BlockTable = CType(trans.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
                For Each blockId As ObjectId In blockTable
                    Using blkTblRcd As BlockTableRecord = CType(trans.GetObject(blockId, OpenMode.ForRead), BlockTableRecord)
                        If blkTblRcd.Name.ToString.Contains("*") Then Continue For
                        If blkTblRcd.IsFromExternalReference Then Continue For
                        If blkTblRcd.Name.ToString.Contains("|") Then Continue For
                        If blkTblRcd.Name.ToString.Contains("_Space") Then Continue For
                        MyComboBox.Items.Add(blkTblRcd.Name)
                    End Using
                Next
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Creates a layer named Nom_du_calque with ACI color Int_Couleur unless a layer with exactly
    ''' that name exists. Commit is reached only on the creation path; when the name already exists,
    ''' the transaction is disposed without it. A Teigha exception from an invalid name shows a
    ''' message box, and the commit still runs.
    ''' </summary>
    Public Sub Creer_layer(ByRef db As Teigha.DatabaseServices.Database, Nom_du_calque As String, Int_Couleur As Integer)
        If db = Nothing Then Exit Sub
        Using trans As Transaction = db.TransactionManager.StartTransaction
            Dim Calque_exist As Boolean = False
            Using layerTable As LayerTable = CType(trans.GetObject(db.LayerTableId, OpenMode.ForWrite), LayerTable)
                For Each layerId As ObjectId In layerTable
                    Using LTR As LayerTableRecord = CType(trans.GetObject(layerId, OpenMode.ForWrite), LayerTableRecord)
                        If LTR.Name = Nom_du_calque Then Calque_exist = True : Exit For
                    End Using
                Next
            End Using
            If Calque_exist = False Then
                Using lt As LayerTable = DirectCast(db.LayerTableId.GetObject(OpenMode.ForWrite), LayerTable)
                    Using ltr As LayerTableRecord = New LayerTableRecord()
                        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Création calque : ") + Nom_du_calque, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                        Try
                            ltr.Name = Nom_du_calque
                            ' ColorMethod.ByAci takes an AutoCAD color index, e.g. 1 for red or 7
                            ' for white/black.
                            ltr.Color = Color.FromColorIndex(ColorMethod.ByAci, Int_Couleur)
                            ltr.IsPlottable = True
                            lt.Add(ltr)
                        Catch ex As Teigha.Runtime.Exception
                            MsgBox(Lang.R("erreur création, lettre interdite"))
                        End Try
                    End Using
                End Using
                trans.Commit()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Same exact, case-sensitive Name scan as Ajouter_colonne_datagridview, but it only reports
    ''' the result.
    ''' </summary>
    Public Function Verification_presence_colonne(ByRef MyDataGridView As DataGridView, ByVal Str_colonne As String) As Boolean
        Dim Exist As Boolean = False
        For i As Integer = 0 To MyDataGridView.ColumnCount - 1
            If MyDataGridView.Columns(i).Name = Str_colonne Then Exist = True : Exit For
        Next
        Return Exist
    End Function
    ''' <summary>
    ''' Adds the name of every layer whose name has no "|" to the list box, appending to what it
    ''' already holds and keeping layer table order. Records are opened for write and the
    ''' transaction is committed. Setting db to Nothing at the end only clears this method's copy,
    ''' because the parameter is ByVal.
    ''' </summary>
    Public Sub Liste_les_layer_LISTBOX(ByVal db As Teigha.DatabaseServices.Database, ByVal ListBox_layer As ListBox)
        If db = Nothing Then Return
        Using tr As Transaction = db.TransactionManager.StartTransaction()
            Using lt As LayerTable = DirectCast(tr.GetObject(db.LayerTableId, OpenMode.ForWrite), LayerTable)
                For Each ltId As ObjectId In lt
                    Using ltr As LayerTableRecord = DirectCast(tr.GetObject(ltId, OpenMode.ForWrite), LayerTableRecord)
                        Dim ok_condition As Boolean = True
                        If ltr.Name.ToUpper.Contains("|") Then ok_condition = False
                        If ok_condition Then
                            Dim off As Boolean = False
                            ListBox_layer.Items.Add(ltr.Name)
                        End If
                    End Using
                Next
            End Using
            tr.Commit()
        End Using
        db = Nothing
    End Sub

    ''' <summary>
    ''' Lists layout tab names, not layers, in the checked list box, ordered by TabOrder. Any
    ''' dictionary key containing "MODEL" in any case, e.g. "Model", is skipped. Sorted is turned
    ''' off so the box keeps the TabOrder order instead of sorting alphabetically.
    ''' </summary>
    Public Sub Liste_Layer_BD_dans_Checklistbox(ByRef MyCheckdlistbox As CheckedListBox, ByVal db As Teigha.DatabaseServices.Database)
        If db Is Nothing Then Exit Sub
        MyCheckdlistbox.Sorted = False
        MyCheckdlistbox.Items.Clear()
        Dim orderedLayouts As New List(Of Tuple(Of Integer, String))
        Using trans As Transaction = db.TransactionManager.StartTransaction()
            ' The dictionary is opened through the ObjectId rather than the transaction, so it is
            ' disposed explicitly in the Finally below.
            Dim layoutDict As DBDictionary = DirectCast(db.LayoutDictionaryId.GetObject(OpenMode.ForRead, False, True), DBDictionary)
            Try
                Using layDictEnum As DbDictionaryEnumerator = layoutDict.GetEnumerator()
                    While layDictEnum.MoveNext()
                        Dim dictEntry As DBDictionaryEntry = layDictEnum.Current()
                        Dim layID As ObjectId = dictEntry.Value
                        Using layObj As DBObject = trans.GetObject(layID, OpenMode.ForRead, False, True)
                            Dim lay As Teigha.DatabaseServices.Layout = TryCast(layObj, Teigha.DatabaseServices.Layout)
                            If (lay IsNot Nothing) AndAlso (Not dictEntry.Key.ToUpper().Contains("MODEL")) Then
                                Dim tabOrder As Integer = lay.TabOrder
                                orderedLayouts.Add(Tuple.Create(tabOrder, dictEntry.Key))
                            End If
                        End Using
                    End While
                End Using
            Finally
                layoutDict.Dispose()
            End Try
            ' Tuples are sorted on Item1 only, so layouts sharing a TabOrder keep no guaranteed
            ' relative order.
            orderedLayouts.Sort(Function(a, b) a.Item1.CompareTo(b.Item1))
            For Each layoutTuple As Tuple(Of Integer, String) In orderedLayouts
                MyCheckdlistbox.Items.Add(layoutTuple.Item2)
            Next
        End Using
    End Sub
End Class
