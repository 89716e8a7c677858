' Turns the contents of a Teigha drawing database into grid rows, a drawn cabling line or JSON.
' Two methods fill a DataGridView: one with the model-space block references and their attributes,
' the other with the paper-space layouts. A third draws an L-shaped cabling polyline, and a fourth
' builds a JSON object of entities for a ChatGPT or backend exchange. Each public method opens its
' own transaction on the Database it is given. The grid methods first make sure their columns
' exist through a short-lived instance of this class, then add one row per accepted object and
' address each cell by column name. The JSON export passes every entity of every layout through
' EntityIsSelected and then ExportEntityToJson, which uses PointToJArray for coordinates.
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Runtime.InteropServices


Partial Public Class Class_DRANERO_Teigha

    ''' <summary>
    ''' Released only by Dispose; the null-conditional call makes disposal do nothing while it is
    ''' Nothing.
    ''' </summary>
    Private handle As SafeHandle

    ''' <summary>
    ''' Implementing Dispose is what lets the methods below create temporary helper instances in
    ''' Using blocks.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        handle?.Dispose()
    End Sub

    ''' <summary>
    ''' Adds one row per model-space block reference whose resolved name does not contain "XREF-".
    ''' Str_Name_DWG is copied into every row so that rows from several drawings can share one grid.
    ''' </summary>
    Public Sub Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_ALL(ByRef DataGridView_Blocs As DataGridView, Database As Database, Str_Name_DWG As String)
        ' The shared form flag stays True for the whole walk and is lowered again after the
        ' transaction has been disposed.
        Form_Plugins_CAD_V2.Bool_en_cours_d_importation = True

        Using ClassDRANERO As New Class_DRANERO_Teigha
            ' Créer les colonnes dans le datagridview
            ClassDRANERO.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-DWG", True, True)
            ClassDRANERO.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-TYPE", True, True)
            ClassDRANERO.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-HANDLE", True, True)
            ClassDRANERO.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-POSITION_X", True, True)
            ClassDRANERO.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-POSITION_Y", True, True)
            ClassDRANERO.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-NAME_BLOC", True, True)
            ClassDRANERO.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-COLOR", False, True)
            ClassDRANERO.Ajouter_colonne_datagridview(DataGridView_Blocs, "DRANERO-LAYER", False, True)
        End Using


        ' PARTIE IMPORTE ATTRIBUTS ESPACE MODEL
        Dim Bool_Multiple_Attribut_avec_mm_tag As Boolean = False

        ' Nothing is written here, so the transaction is ended by disposal without a Commit.
        Using transactionManager As Transaction = Database.TransactionManager.StartTransaction

            ' The arguments False and True ask for erased objects not to be opened and for objects
            ' on locked layers to be opened anyway.
            Dim myBlockTable As BlockTable = CType(Database.BlockTableId.GetObject(OpenMode.ForRead, False, True), BlockTable)

            Try
                Using Blocktable_record As BlockTableRecord = CType((transactionManager.GetObject(myBlockTable(BlockTableRecord.ModelSpace), OpenMode.ForRead, False, True)), BlockTableRecord)
                    ' A failure on one entity is swallowed by the inner Try, so the loop carries
                    ' on with the next id.
                    For Each ObjId_item As ObjectId In Blocktable_record
                        Try
                            Using Items As DBObject = transactionManager.GetObject(ObjId_item, OpenMode.ForRead, False, True)
                                Dim str_items_name As String = ""

                                Try
                                    ' If reading the type name fails, the empty string makes the
                                    ' entity fail the test below, and it is skipped.
                                    str_items_name = Items.GetType.Name()
                                Catch
                                End Try

                                ' Only objects whose runtime type is exactly BlockReference pass,
                                ' because a derived type reports its own class name.
                                If str_items_name = "BlockReference" Then
                                    Using Items_BloRef As BlockReference = CType(Items, BlockReference)

                                        Dim Bool_Name_ok As Boolean = True
                                        Dim Str_True_Name_Bloc = ""

                                        ' A non-dynamic name containing "*", such as "*U12", marks
                                        ' an anonymous block and is resolved by
                                        ' Str_True_Name_Bloc_ANONYME. Dynamic blocks go through
                                        ' Str_True_Name_Bloc_Dynamique, and every other reference
                                        ' keeps its own Name.
                                        If Items_BloRef.IsDynamicBlock = False Then
                                            If Items_BloRef.Name.Contains("*") = True Then
                                                Using ClassDRANERO As New Class_DRANERO_Teigha
                                                    Str_True_Name_Bloc = ClassDRANERO.Str_True_Name_Bloc_ANONYME(Database, transactionManager, Items_BloRef)
                                                End Using
                                            Else
                                                Str_True_Name_Bloc = Items_BloRef.Name
                                            End If
                                        Else
                                            Using ClassDRANERO As New Class_DRANERO_Teigha
                                                Str_True_Name_Bloc = ClassDRANERO.Str_True_Name_Bloc_Dynamique(transactionManager, Items_BloRef)
                                            End Using
                                        End If

                                        ' The test ignores case: a block named "Xref-Plan" becomes
                                        ' "XREF-PLAN", matches, and produces no row.
                                        If Str_True_Name_Bloc.ToUpper.Contains("XREF-") = True Then
                                            ' ne rien faire
                                        Else
                                            ' importer le bloc dans le datagridview
                                            Dim _MyRow As Integer = DataGridView_Blocs.Rows.Add()
                                            ' Cells are addressed by column name, so every column
                                            ' added above must exist before the first row is
                                            ' filled.
                                            DataGridView_Blocs.Item("DRANERO-DWG", _MyRow).Value = Str_Name_DWG
                                            DataGridView_Blocs.Item("DRANERO-TYPE", _MyRow).Value = Form_Plugins_CAD_V2.Type_Importation.ATTRIBUTS_MODEL.ToString
                                            DataGridView_Blocs.Item("DRANERO-NAME_BLOC", _MyRow).Value = Str_True_Name_Bloc
                                            ' The ACI colour index is turned into a string and
                                            ' then into text by Couleur_en_texte.
                                            DataGridView_Blocs.Item("DRANERO-COLOR", _MyRow).Value = Couleur_en_texte(Items_BloRef.Color.ColorIndex.ToString)
                                            DataGridView_Blocs.Item("DRANERO-COLOR", _MyRow).Style.BackColor = System.Drawing.Color.White
                                            DataGridView_Blocs.Item("DRANERO-LAYER", _MyRow).Value = Items_BloRef.Layer.ToString
                                            DataGridView_Blocs.Item("DRANERO-LAYER", _MyRow).Style.BackColor = System.Drawing.Color.White
                                            DataGridView_Blocs.Item("DRANERO-HANDLE", _MyRow).Value = ObjId_item.Handle.ToString
                                            ' The Point3d indexer gives X at 0 and Y at 1; Z is
                                            ' not stored.
                                            DataGridView_Blocs.Item("DRANERO-POSITION_X", _MyRow).Value = Items_BloRef.Position(0)
                                            DataGridView_Blocs.Item("DRANERO-POSITION_Y", _MyRow).Value = Items_BloRef.Position(1)

                                            ' Attribute values go on the same row index, so they
                                            ' line up with the block data written above.
                                            Importer_Attribut_dans_datagridview(Items_BloRef, DataGridView_Blocs, _MyRow, False, "")
                                        End If
                                    End Using

                                End If

                            End Using
                        Catch
                        End Try
                    Next
                End Using
            Finally
                ' S'assurer que myBlockTable est correctement disposé pour éviter des fuites de mémoire
                myBlockTable?.Dispose()
            End Try
        End Using

        Form_Plugins_CAD_V2.Bool_en_cours_d_importation = False

    End Sub

    ''' <summary>
    ''' Adds one row per layout whose dictionary key does not contain "MODEL" in any case. This
    ''' drops the model layout, and it would equally drop a paper layout named, for example,
    ''' "Model_B".
    ''' </summary>
    Public Sub Liste_Layout_dans_DATAGRIDVIEW(ByRef MyDatagridview As DataGridView, ByRef db As Database, Str_Nom_DWG As String)

        ' When no database is given the method returns before any column or row is touched.
        If db = Nothing Then
            Exit Sub
        End If

        Using Class_DRANERO As New Class_DRANERO_Teigha
            Class_DRANERO.Ajouter_colonne_datagridview(MyDatagridview, "DRANERO-DWG", True, True)
            Class_DRANERO.Ajouter_colonne_datagridview(MyDatagridview, "DRANERO-TYPE", True, True)
            Class_DRANERO.Ajouter_colonne_datagridview(MyDatagridview, "DRANERO-HANDLE", True, True)
            Class_DRANERO.Ajouter_colonne_datagridview(MyDatagridview, "DRANERO-LAYOUT", False, True)
            Class_DRANERO.Ajouter_colonne_datagridview(MyDatagridview, "DRANERO-ORDER_LAYOUT", True, True)
        End Using

        Using trans As Transaction = db.TransactionManager.StartTransaction()
            ' Each entry of the layout dictionary has the layout name as its Key and the Layout's
            ' ObjectId as its Value.
            Dim dbDict As DBDictionary = CType(db.LayoutDictionaryId.GetObject(OpenMode.ForRead, False, True), DBDictionary)

            Try
                For Each _Item_dbObject As DBDictionaryEntry In dbDict
                    Dim ObjId As ObjectId = _Item_dbObject.Value

                    Using db.TransactionManager
                        Using oDbObject As DBObject = trans.GetObject(ObjId, OpenMode.ForRead, False, True)
                            ' DirectCast throws if an entry is not a Layout, and nothing in this
                            ' method catches that exception.
                            Dim oLayout As Layout = DirectCast(oDbObject, Layout)

                            If _Item_dbObject.Key.ToUpper.Contains("MODEL") = False Then
                                Dim _MyRow As Integer = MyDatagridview.Rows.Add()
                                ' TabOrder is the tab position of the layout, so the grid can be
                                ' sorted back into the drawing's tab order.
                                MyDatagridview.Item("DRANERO-ORDER_LAYOUT", _MyRow).Value = oLayout.TabOrder
                                MyDatagridview.Item("DRANERO-LAYOUT", _MyRow).Value = _Item_dbObject.Key
                                MyDatagridview.Item("DRANERO-LAYOUT", _MyRow).Style.BackColor = System.Drawing.Color.White
                                ' This handle belongs to the Layout object, not to the block table
                                ' record behind it.
                                MyDatagridview.Item("DRANERO-HANDLE", _MyRow).Value = oDbObject.Handle.ToString
                                MyDatagridview.Item("DRANERO-DWG", _MyRow).Value = Str_Nom_DWG
                                MyDatagridview.Item("DRANERO-TYPE", _MyRow).Value = Form_Plugins_CAD_V2.Type_Importation.LAYOUT.ToString

                            End If
                        End Using
                    End Using
                Next
            Finally
                dbDict?.Dispose()
            End Try
        End Using


    End Sub

    ''' <summary>
    ''' Draws an orthogonal L from the tenant point, first horizontally to the block's X and then
    ''' vertically to the block point, on a layer named after the block's layer with "_CABLAGE"
    ''' appended. For example, tenant (0,0) and block (10,5) give the vertices (0,0), (10,0) and
    ''' (10,5). Z values are dropped.
    ''' </summary>
    Public Sub CreerPolyligneCablage(db As Database, tenantPt As Point3d, blocPt As Point3d, blocLayer As String)
        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Insertion polyligne: ") & tenantPt.X & " / " & tenantPt.Y & " / " & blocPt.X & " / " & blocPt.Y & " - " & blocLayer, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
        Using tr = db.TransactionManager.StartTransaction()
            Dim bt = CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead, False, True), BlockTable)
            ' Model space is opened for write because the polyline is appended to it.
            Dim btr = CType(tr.GetObject(bt(BlockTableRecord.ModelSpace), OpenMode.ForWrite, False, True), BlockTableRecord)
            Dim lt = CType(tr.GetObject(db.LayerTableId, OpenMode.ForRead, False, True), LayerTable)

            ' An empty or Nothing layer falls back to "0", so the cabling layer becomes
            ' "0_CABLAGE".
            If String.IsNullOrEmpty(blocLayer) Then
                blocLayer = "0"
            End If

            Dim cablageLayer As String = blocLayer & "_CABLAGE"

            ' The layer table is upgraded to write only when the layer is missing. The new record
            ' keeps default properties apart from its name.
            If Not lt.Has(cablageLayer) Then
                lt.UpgradeOpen()

                Dim ltr As New LayerTableRecord()

                ltr.Name = cablageLayer

                lt.Add(ltr)

                ' Registering the record with the transaction ties its fate to the Commit below.
                tr.AddNewlyCreatedDBObject(ltr, True)
            End If

            ' When both points share an X or a Y value, two consecutive vertices coincide. For
            ' example, (3,0) and (3,5) give (3,0), (3,0) and (3,5).
            Dim pointList As New List(Of Point2d) From {
            New Point2d(tenantPt.X, tenantPt.Y),
            New Point2d(blocPt.X, tenantPt.Y),
            New Point2d(blocPt.X, blocPt.Y)
        }

            Dim pline As New Polyline()

            ' The database defaults are applied first, so the explicit layer and colour set next
            ' override them.
            pline.SetDatabaseDefaults()

            pline.Layer = cablageLayer

            ' Index 256 is ByLayer, so the line shows the colour of the cabling layer.
            pline.ColorIndex = 256

            For i As Integer = 0 To pointList.Count - 1

                ' A bulge of 0 makes each segment straight, and widths of 0 make it a plain thin
                ' line.
                pline.AddVertexAt(i, pointList(i), 0, 0, 0)

            Next

            btr.AppendEntity(pline)

            tr.AddNewlyCreatedDBObject(pline, True)

            ' Without this Commit both the new layer and the polyline would be discarded when the
            ' transaction is disposed.
            tr.Commit()

        End Using
    End Sub

    ''' <summary>
    ''' Shape of a drawing summary for JSON serialization; each JsonProperty name is the same as its
    ''' property name.
    ''' </summary>
    Public Class DwgSummary
        <JsonProperty("NomDWG")>
        Public Property NomDWG As String

        <JsonProperty("Blocs")>
        Public Property Blocs As List(Of String)

        <JsonProperty("Calques")>
        Public Property Calques As List(Of String)

        ' Additional structured inventory for ChatGPT / backend processing
        <JsonProperty("BlocInstances")>
        Public Property BlocInstances As List(Of BlocInstance)
    End Class

    ''' <summary>
    ''' One block reference in serializable form, with Attributs mapping each attribute tag to its
    ''' value.
    ''' </summary>
    Public Class BlocInstance
        <JsonProperty("Nom")>
        Public Property Nom As String

        <JsonProperty("Layer")>
        Public Property Layer As String

        <JsonProperty("Handle")>
        Public Property Handle As String

        <JsonProperty("PositionX")>
        Public Property PositionX As Double

        <JsonProperty("PositionY")>
        Public Property PositionY As Double

        <JsonProperty("Attributs")>
        Public Property Attributs As Dictionary(Of String, String)
    End Class

    ''' <summary>
    ''' Equality comparer for ObjectId collections; it delegates directly to ObjectId's own Equals
    ''' and GetHashCode.
    ''' </summary>
    Private Class ObjectIdComparer
        Implements IEqualityComparer(Of ObjectId)

        Public Overloads Function Equals(x As ObjectId, y As ObjectId) As Boolean Implements IEqualityComparer(Of ObjectId).Equals
            Return x.Equals(y)
        End Function

        Public Overloads Function GetHashCode(obj As ObjectId) As Integer Implements IEqualityComparer(Of ObjectId).GetHashCode
            Return obj.GetHashCode()
        End Function
    End Class

    ''' <summary>
    ''' Returns a JObject of the form {file, entities:[...]}, or Nothing when there is no database.
    ''' Entities come from every block table record flagged IsLayout, meaning model space and each
    ''' paper space. checkedNodes must not be Nothing, because EntityIsSelected calls Contains on
    ''' it.
    ''' </summary>
    Public Function Traiter_DWG_Pour_ChatGPT(db As Database, chemin As String, checkedNodes As HashSet(Of String)) As JObject

        If db Is Nothing Then Return Nothing

        ' Création du JSON DWG
        Dim dwgJson As New JObject()
        dwgJson("file") = chemin

        Dim entitiesArray As New JArray()

        Using ta As Transaction = db.TransactionManager.StartTransaction()

            Dim bt As BlockTable = CType(ta.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)

            ' --- PARCOURS DES LAYOUTS ---
            For Each btrId As ObjectId In bt

                Dim btr As BlockTableRecord = CType(ta.GetObject(btrId, OpenMode.ForRead), BlockTableRecord)

                ' On ne traite que les enregistrements de type layout
                If Not btr.IsLayout Then Continue For

                ' --- PARCOURS DES ENTITÉS ---
                For Each entId As ObjectId In btr

                    ' Objects that are not entities become Nothing through TryCast and are
                    ' skipped.
                    Dim ent As Entity = TryCast(ta.GetObject(entId, OpenMode.ForRead), Entity)
                    If ent Is Nothing Then Continue For

                    ' Filtrage local selon les éléments cochés
                    If Not EntityIsSelected(ent, checkedNodes) Then Continue For

                    Dim entJson = ExportEntityToJson(ent, ta)
                    If entJson IsNot Nothing Then entitiesArray.Add(entJson)

                Next

            Next

            ' Only reads were made, so committing changes nothing in the drawing.
            ta.Commit()

        End Using

        ' Ajout des entités dans l’objet JSON DWG
        dwgJson("entities") = entitiesArray

        Return dwgJson

    End Function


    ''' <summary>
    ''' An entity is selected if the set contains its type name, its layer, or, for a block
    ''' reference, its non-blank block name. For example, {"Line"} selects every Line on any layer,
    ''' and {"0"} selects everything on layer 0. Whether matching ignores case depends on the
    ''' comparer of the caller's HashSet.
    ''' </summary>
    Private Function EntityIsSelected(ent As Entity, checked As HashSet(Of String)) As Boolean

        Dim t As String = ent.GetType().Name

        If checked.Contains(t) Then Return True
        If checked.Contains(ent.Layer) Then Return True

        If TypeOf ent Is BlockReference Then
            Dim br As BlockReference = CType(ent, BlockReference)
            Dim bName = br.Name
            If Not String.IsNullOrWhiteSpace(bName) AndAlso checked.Contains(bName) Then
                Return True
            End If
        End If

        Return False

    End Function


    ''' <summary>
    ''' Always writes type, layer and handle. Lines, polylines, circles, texts, mtexts and block
    ''' references get extra geometry keys, and all other types keep only those three.
    ''' </summary>
    Private Function ExportEntityToJson(ent As Entity, ta As Transaction) As JObject

        Dim obj As New JObject()

        obj("type") = ent.GetType().Name
        obj("layer") = ent.Layer
        Try
            obj("handle") = ent.Handle.ToString()
        Catch
            obj("handle") = "" ' si Handle échoue, pas de plantage
        End Try

        ' --- LINE ---
        If TypeOf ent Is Line Then
            Dim ln = CType(ent, Line)
            obj("start") = PointToJArray(ln.StartPoint)
            obj("end") = PointToJArray(ln.EndPoint)

            ' --- POLYLINE ---
        ElseIf TypeOf ent Is Polyline Then
            Dim pl = CType(ent, Polyline)
            Dim verts As New JArray()

            ' Each vertex is written as [x, y]. Bulges and elevation are not exported, so arc
            ' segments appear as their end points only.
            For i As Integer = 0 To pl.NumberOfVertices - 1
                Dim pt = pl.GetPoint2dAt(i)
                verts.Add(New JArray(pt.X, pt.Y))
            Next

            obj("points") = verts
            obj("closed") = pl.Closed

            ' --- CIRCLE ---
        ElseIf TypeOf ent Is Circle Then
            Dim cir = CType(ent, Circle)
            obj("center") = PointToJArray(cir.Center)
            obj("radius") = cir.Radius

            ' --- TEXT ---
        ElseIf TypeOf ent Is DBText Then
            Dim txt = CType(ent, DBText)
            obj("position") = PointToJArray(txt.Position)
            obj("text") = txt.TextString

            ' --- MTEXT ---
        ElseIf TypeOf ent Is MText Then
            Dim m = CType(ent, MText)
            obj("position") = PointToJArray(m.Location)
            ' Contents is the raw MText string, inline formatting codes included.
            obj("text") = m.Contents

            ' --- BLOCKREFERENCE ---
        ElseIf TypeOf ent Is BlockReference Then

            Dim br = CType(ent, BlockReference)
            ' This is the raw reference name, so an anonymous or dynamic block can appear as
            ' "*U12". The grid import above resolves such names instead.
            obj("blockName") = br.Name
            obj("position") = PointToJArray(br.Position)

            ' --- Ajouter les attributs du bloc ---
            Dim attrs As New JObject()
            If br.AttributeCollection IsNot Nothing Then
                For Each attId As ObjectId In br.AttributeCollection
                    Dim attrRef As AttributeReference = TryCast(ta.GetObject(attId, OpenMode.ForRead), AttributeReference)
                    If attrRef IsNot Nothing Then
                        ' JSON key : TAG; valeur : valeur de l'attribut
                        Dim tag As String = attrRef.Tag
                        Dim value As String = attrRef.TextString
                        ' When a tag repeats, the later value overwrites the earlier one. For
                        ' example, two "REF" attributes holding "A" and then "B" export as
                        ' "REF":"B".
                        attrs(tag) = value
                    End If
                Next
            End If

            obj("attributes") = attrs

        End If

        Return obj

    End Function

    ''' <summary>
    ''' Keeps all three coordinates as [X, Y, Z], unlike the polyline vertices, which are 2D.
    ''' </summary>
    Private Function PointToJArray(pt As Point3d) As JArray

        Return New JArray(pt.X, pt.Y, pt.Z)
    End Function


End Class
