' Stand-in for the Teigha .NET library (ODA), which no registry serves.
' It declares only the types and members that src calls, with the behaviour the callers rely on:
' an in-memory drawing database (tables, dictionaries, layouts, entities, transactions with roll-back).
' Drawings are kept in the stand-in's OWN plain text file (files keep their .dwg name): this is
' not the DWG format and real DWG files cannot be read.
' File format (UTF-8, one record per line, fields separated by TAB):
'   line 1   : TDSTANDIN<TAB>1
'   line 2   : DB<TAB>name=value ...            (header: table handles, next handle, version, current layout)
'   then     : <handle hex><TAB><class name><TAB>name=value ...   one line per live object
' Values: text escaped with %XX (% TAB CR LF , ; : = ~), "~" = Nothing, lists "count:item,item",
' ObjectId = handle hex, points "x,y,z", colours "method,index,r,g,b", XData items "code;kind;value".
Imports System.IO
Imports System.Globalization
Imports System.Reflection
Imports Teigha.Geometry
Imports Teigha.Runtime

<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("PluginsCADV2.Tests")>

Namespace Teigha.DatabaseServices

    Public Enum OpenMode
        ForRead = 0
        ForWrite = 1
        ForNotify = 2
    End Enum

    Public Enum FileOpenMode
        OpenTryForReadShare = 0
        OpenForReadAndReadShare = 1
        OpenForReadAndWriteNoShare = 2
        OpenForReadAndAllShare = 3
    End Enum

    Public Enum DwgVersion
        AC1009 = 16
        AC1015 = 23
        AC1018 = 25
        AC1021 = 27
        AC1024 = 29
        AC1027 = 31
        AC1032 = 33
        Current = 33
        Newest = 33
    End Enum

    Public Enum DuplicateRecordCloning
        NotApplicable = 0
        Ignore = 1
        Replace = 2
        MangleName = 4
    End Enum

    ''' <summary>
    ''' Only a few weights are declared here. The real LineWeight enum also lists the other standard
    ''' weights, such as LineWeight013 or LineWeight035, so code that names them does not compile
    ''' against this stub.
    ''' </summary>
    Public Enum LineWeight
        ByLineWeightDefault = -3
        ByBlock = -2
        ByLayer = -1
        LineWeight000 = 0
        LineWeight025 = 25
        LineWeight050 = 50
    End Enum

    Public Enum TextHorizontalMode
        TextLeft = 0
        TextCenter = 1
        TextRight = 2
    End Enum

    Public Enum TextVerticalMode
        TextBase = 0
        TextBottom = 1
        TextVerticalMid = 2
        TextTop = 3
    End Enum

    Public Structure Handle
        Private ReadOnly _v As Long
        Public Sub New(value As Long)
            _v = value
        End Sub
        Public ReadOnly Property Value As Long
            Get
                Return _v
            End Get
        End Property
        ''' <summary>Upper-case hex, no prefix, no leading zeros (e.g. "1AE3").</summary>
        Public Overrides Function ToString() As String
            Return _v.ToString("X")
        End Function
        Public Shared Operator =(a As Handle, b As Handle) As Boolean
            Return a._v = b._v
        End Operator
        Public Shared Operator <>(a As Handle, b As Handle) As Boolean
            Return a._v <> b._v
        End Operator
    End Structure

    Public Structure ObjectId
        Implements IEquatable(Of ObjectId)
        Friend ReadOnly Db As Database
        Friend ReadOnly H As Long
        Friend Sub New(db As Database, h As Long)
            Me.Db = If(h = 0, Nothing, db)
            Me.H = h
        End Sub
        Public Shared ReadOnly Property Null As ObjectId
            Get
                Return New ObjectId(Nothing, 0)
            End Get
        End Property
        Public ReadOnly Property IsNull As Boolean
            Get
                Return Db Is Nothing OrElse H = 0
            End Get
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                If IsNull Then Return False
                Dim o As DBObject = Nothing
                Return Not Db.Objs.TryGetValue(H, o) OrElse o.Erased
            End Get
        End Property
        Public ReadOnly Property Handle As Handle
            Get
                Return New Handle(H)
            End Get
        End Property
        Public ReadOnly Property Database As Database
            Get
                Return Db
            End Get
        End Property
        ''' <summary>Opens the object in the top transaction of its database, or directly when none is open.</summary>
        Public Function GetObject(mode As OpenMode) As DBObject
            Return GetObject(mode, False, False)
        End Function
        Public Function GetObject(mode As OpenMode, openErased As Boolean) As DBObject
            Return GetObject(mode, openErased, False)
        End Function
        Public Function GetObject(mode As OpenMode, openErased As Boolean, forceOpenOnLockedLayer As Boolean) As DBObject
            If IsNull Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput, "eNullObjectId")
            ' As in Transaction.GetObject, the mode and forceOpenOnLockedLayer arguments change
            ' nothing: every object opens the same way.
            Return Db.Open(H, openErased)
        End Function
        Public Overloads Function Equals(other As ObjectId) As Boolean Implements IEquatable(Of ObjectId).Equals
            Return H = other.H AndAlso Object.ReferenceEquals(Db, other.Db)
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is ObjectId AndAlso Equals(DirectCast(obj, ObjectId))
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return H.GetHashCode()
        End Function
        Public Shared Operator =(a As ObjectId, b As ObjectId) As Boolean
            Return a.Equals(b)
        End Operator
        Public Shared Operator <>(a As ObjectId, b As ObjectId) As Boolean
            Return Not a.Equals(b)
        End Operator
        Public Overrides Function ToString() As String
            Return "(" & H & ")"
        End Function
    End Structure

    Public Class ObjectIdCollection
        Implements IEnumerable(Of ObjectId)
        Friend ReadOnly L As New List(Of ObjectId)
        Public Sub New()
        End Sub
        Public Sub New(ids As IEnumerable(Of ObjectId))
            L.AddRange(ids)
        End Sub
        Public Function Add(id As ObjectId) As Integer
            L.Add(id)
            Return L.Count - 1
        End Function
        Public Sub Remove(id As ObjectId)
            L.Remove(id)
        End Sub
        Public Function Contains(id As ObjectId) As Boolean
            Return L.Contains(id)
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return L.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(i As Integer) As ObjectId
            Get
                Return L(i)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return New List(Of ObjectId)(L).GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class IdPair
        Private ReadOnly _k, _v As ObjectId
        Friend Sub New(k As ObjectId, v As ObjectId)
            _k = k : _v = v
        End Sub
        Public ReadOnly Property Key As ObjectId
            Get
                Return _k
            End Get
        End Property
        Public ReadOnly Property Value As ObjectId
            Get
                Return _v
            End Get
        End Property
    End Class

    ''' <summary>Source id to clone id map filled by WblockCloneObjects.</summary>
    Public Class IdMapping
        Implements IDisposable
        Friend ReadOnly Map As New Dictionary(Of ObjectId, ObjectId)
        Public Sub New()
        End Sub
        Public Function Contains(sourceId As ObjectId) As Boolean
            Return Map.ContainsKey(sourceId)
        End Function
        Default Public ReadOnly Property Item(sourceId As ObjectId) As IdPair
            Get
                Return New IdPair(sourceId, Map(sourceId))
            End Get
        End Property
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Structure TypedValue
        Private ReadOnly _code As Short
        Private ReadOnly _value As Object
        Public Sub New(typeCode As Integer, value As Object)
            _code = CShort(typeCode) : _value = value
        End Sub
        Public ReadOnly Property TypeCode As Short
            Get
                Return _code
            End Get
        End Property
        Public ReadOnly Property Value As Object
            Get
                Return _value
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return "(" & _code & "," & Convert.ToString(_value, CultureInfo.InvariantCulture) & ")"
        End Function
    End Structure

    Public Class ResultBuffer
        Inherits DisposableWrapper
        Implements IEnumerable(Of TypedValue)
        Friend ReadOnly L As New List(Of TypedValue)
        Public Sub New(ParamArray values() As TypedValue)
            If values IsNot Nothing Then L.AddRange(values)
        End Sub
        Public Function GetEnumerator() As ResultBufferEnumerator
            Return New ResultBufferEnumerator(L)
        End Function
        Private Function GetEnumerator1() As IEnumerator(Of TypedValue) Implements IEnumerable(Of TypedValue).GetEnumerator
            Return L.GetEnumerator()
        End Function
        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return L.GetEnumerator()
        End Function
    End Class

    Public Class ResultBufferEnumerator
        Implements IEnumerator(Of TypedValue)
        Private ReadOnly _l As List(Of TypedValue)
        Private _i As Integer = -1
        Friend Sub New(l As List(Of TypedValue))
            _l = New List(Of TypedValue)(l)
        End Sub
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            _i += 1
            Return _i < _l.Count
        End Function
        ''' <summary>Reading past the end throws, as callers expect when the marker is the last item.</summary>
        Public ReadOnly Property Current As TypedValue Implements IEnumerator(Of TypedValue).Current
            Get
                Return _l(_i)
            End Get
        End Property
        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property
        Public Sub Reset() Implements IEnumerator.Reset
            _i = -1
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class HostApplicationServices
        Private Shared _working As Database
        Public Shared Property WorkingDatabase As Database
            Get
                Return _working
            End Get
            Set(value As Database)
                _working = value
            End Set
        End Property
    End Class

    Public Class TransactionManager
        Inherits DisposableWrapper
        Private ReadOnly _db As Database
        Friend Sub New(db As Database)
            _db = db
        End Sub
        Public Function StartTransaction() As Transaction
            Dim t As New Transaction(_db)
            _db.Txs.Add(t)
            Return t
        End Function
    End Class

    ''' <summary>
    ''' Transaction: the state of each object is kept when it is first opened or changed in the
    ''' transaction; Dispose without Commit restores it and drops the objects created in it.
    ''' A committed nested transaction hands its saved states to the enclosing one.
    ''' </summary>
    Public Class Transaction
        Inherits DisposableWrapper
        Friend ReadOnly Db As Database
        Friend ReadOnly Snaps As New Dictionary(Of Long, DBObject)
        Friend ReadOnly Created As New List(Of Long)
        Private _done As Boolean
        Friend Sub New(db As Database)
            Me.Db = db
        End Sub
        Public Function GetObject(id As ObjectId, mode As OpenMode) As DBObject
            Return GetObject(id, mode, False, False)
        End Function
        Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean) As DBObject
            Return GetObject(id, mode, openErased, False)
        End Function
        Public Function GetObject(id As ObjectId, mode As OpenMode, openErased As Boolean, forceOpenOnLockedLayer As Boolean) As DBObject
            If id.IsNull Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput, "eNullObjectId")
            ' The mode and forceOpenOnLockedLayer are ignored. Opening ForRead and then changing
            ' the object raises no error here, and an entity on a locked layer opens ForWrite
            ' without complaint. The real library throws eNotOpenForWrite and eOnLockedLayer in
            ' those cases.
            Return id.Db.Open(id.H, openErased)
        End Function
        Public Sub AddNewlyCreatedDBObject(obj As DBObject, add As Boolean)
            ' The object was registered when it was appended to its owner.
            If obj IsNot Nothing AndAlso obj.Db Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable, "eNoDatabase")
        End Sub
        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return Db.TransactionManager
            End Get
        End Property
        Friend Sub Snap(o As DBObject)
            If Snaps.ContainsKey(o.H) OrElse Created.Contains(o.H) Then Return
            Snaps(o.H) = Store.CloneState(o)
        End Sub
        Public Sub Commit()
            If _done Then Return
            _done = True
            Dim i = Db.Txs.IndexOf(Me)
            If i > 0 Then
                Dim parent = Db.Txs(i - 1)
                For Each kv In Snaps
                    If Not parent.Snaps.ContainsKey(kv.Key) AndAlso Not parent.Created.Contains(kv.Key) Then parent.Snaps(kv.Key) = kv.Value
                Next
                parent.Created.AddRange(Created)
            End If
            Db.Txs.Remove(Me)
        End Sub
        Public Sub Abort()
            If _done Then Return
            _done = True
            Db.Txs.Remove(Me)
            For Each kv In Snaps
                Dim live As DBObject = Nothing
                If Db.Objs.TryGetValue(kv.Key, live) Then Store.CopyState(kv.Value, live)
            Next
            For Each h In Created
                Db.Objs.Remove(h)
            Next
        End Sub
        Public Overrides Sub Dispose()
            Abort()
        End Sub
    End Class

    ''' <summary>A drawing database held in memory (see the header of this file for its file format).</summary>
    Public Class Database
        Inherits DisposableWrapper
        Friend Objs As New Dictionary(Of Long, DBObject)
        Friend Txs As New List(Of Transaction)
        Friend NextH As Long = 1
        Friend HBlocks, HLayers, HStyles, HLinetypes, HDimStyles, HVports, HNod, HLayouts, HActiveVport As Long
        Friend CurLayout As String = "Model"
        Friend CLayer As String = "0"
        Private _fileName As String = ""
        Private _version As DwgVersion = DwgVersion.Current
        Private _tm As TransactionManager

        Public Sub New()
            Me.New(True, True)
        End Sub
        ''' <summary>The stand-in always builds the default drawing; ReadDwgFile replaces it.</summary>
        Public Sub New(buildDefaultDrawing As Boolean, noDocument As Boolean)
            _tm = New TransactionManager(Me)
            BuildDefault()
        End Sub

        Private Sub BuildDefault()
            Objs.Clear() : NextH = 1
            Dim bt As New BlockTable() : HBlocks = AddObject(bt, Nothing).H
            Dim lt As New LayerTable() : HLayers = AddObject(lt, Nothing).H
            Dim st As New TextStyleTable() : HStyles = AddObject(st, Nothing).H
            Dim ltt As New LinetypeTable() : HLinetypes = AddObject(ltt, Nothing).H
            Dim dst As New DimStyleTable() : HDimStyles = AddObject(dst, Nothing).H
            Dim vt As New ViewportTable() : HVports = AddObject(vt, Nothing).H
            Dim nod As New DBDictionary() : HNod = AddObject(nod, Nothing).H
            Dim ld As New DBDictionary() : HLayouts = nod.SetAt("ACAD_LAYOUT", ld).H
            Dim l0 As New LayerTableRecord() With {.Name = "0"}
            l0.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, 7)
            lt.Add(l0)
            st.Add(New TextStyleTableRecord() With {.Name = "Standard", .FileName = "txt"})
            For Each n In {"ByBlock", "ByLayer", "Continuous"}
                ltt.Add(New LinetypeTableRecord() With {.Name = n})
            Next
            dst.Add(New DimStyleTableRecord() With {.Name = "Standard"})
            HActiveVport = vt.Add(New ViewportTableRecord() With {.Name = "*Active"}).H
            Dim ms As New BlockTableRecord() With {.Name = BlockTableRecord.ModelSpace}
            bt.Add(ms)
            Dim ps As New BlockTableRecord() With {.Name = BlockTableRecord.PaperSpace}
            bt.Add(ps)
            Dim lm As New Layout() With {.LayoutName = "Model", .TabOrder = 0}
            ld.SetAt("Model", lm) : lm.BlockTableRecordId = ms.ObjectId
            Dim l1 As New Layout() With {.LayoutName = "Layout1", .TabOrder = 1}
            ld.SetAt("Layout1", l1) : l1.BlockTableRecordId = ps.ObjectId
            CurLayout = "Model"
        End Sub

        ''' <summary>Makes obj resident with a new handle, owned by owner.</summary>
        Friend Function AddObject(o As DBObject, owner As DBObject) As ObjectId
            If o.Db IsNot Nothing AndAlso o.Db IsNot Me Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput, "eWrongDatabase")
            If o.Db Is Nothing Then
                o.Db = Me
                If o.H = 0 OrElse Objs.ContainsKey(o.H) Then o.H = NextH : NextH += 1
                Objs(o.H) = o
                If Txs.Count > 0 Then Txs(Txs.Count - 1).Created.Add(o.H)
                o.Erased = False
            End If
            If owner IsNot Nothing Then o.OwnerH = owner.H
            o.OnResident()
            Return o.ObjectId
        End Function

        Friend Sub Touch(o As DBObject)
            If Txs.Count > 0 Then Txs(Txs.Count - 1).Snap(o)
        End Sub

        Friend Function Open(h As Long, openErased As Boolean) As DBObject
            Dim o As DBObject = Nothing
            If Not Objs.TryGetValue(h, o) Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound, "ePermanentlyErased")
            If o.Erased AndAlso Not openErased Then Throw New Teigha.Runtime.Exception(ErrorStatus.WasErased, "eWasErased")
            Touch(o)
            Return o
        End Function

        Friend Function Find(h As Long) As DBObject
            Dim o As DBObject = Nothing
            Objs.TryGetValue(h, o)
            Return o
        End Function
        Friend Function IdOf(h As Long) As ObjectId
            Return New ObjectId(Me, h)
        End Function

        Public ReadOnly Property TransactionManager As TransactionManager
            Get
                Return _tm
            End Get
        End Property
        Public ReadOnly Property BlockTableId As ObjectId
            Get
                Return IdOf(HBlocks)
            End Get
        End Property
        Public ReadOnly Property LayerTableId As ObjectId
            Get
                Return IdOf(HLayers)
            End Get
        End Property
        Public ReadOnly Property TextStyleTableId As ObjectId
            Get
                Return IdOf(HStyles)
            End Get
        End Property
        Public ReadOnly Property LinetypeTableId As ObjectId
            Get
                Return IdOf(HLinetypes)
            End Get
        End Property
        Public ReadOnly Property DimStyleTableId As ObjectId
            Get
                Return IdOf(HDimStyles)
            End Get
        End Property
        Public ReadOnly Property ViewportTableId As ObjectId
            Get
                Return IdOf(HVports)
            End Get
        End Property
        Public ReadOnly Property NamedObjectsDictionaryId As ObjectId
            Get
                Return IdOf(HNod)
            End Get
        End Property
        Public ReadOnly Property LayoutDictionaryId As ObjectId
            Get
                Return IdOf(HLayouts)
            End Get
        End Property
        Public ReadOnly Property CurrentViewportTableRecordId As ObjectId
            Get
                Return IdOf(HActiveVport)
            End Get
        End Property
        ''' <summary>True when the current layout is the model.</summary>
        Public ReadOnly Property TileMode As Boolean
            Get
                Return String.Equals(CurLayout, "Model", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        Public ReadOnly Property CurrentSpaceId As ObjectId
            Get
                Dim lay = FindLayout(CurLayout)
                If lay Is Nothing Then Return Blocks().Item(BlockTableRecord.ModelSpace)
                Return lay.BlockTableRecordId
            End Get
        End Property
        Public ReadOnly Property Filename As String
            Get
                Return _fileName
            End Get
        End Property
        Public ReadOnly Property OriginalFileVersion As DwgVersion
            Get
                Return _version
            End Get
        End Property
        Friend Function Blocks() As BlockTable
            Return DirectCast(Find(HBlocks), BlockTable)
        End Function
        Friend Function Layers() As LayerTable
            Return DirectCast(Find(HLayers), LayerTable)
        End Function
        Friend Function Styles() As TextStyleTable
            Return DirectCast(Find(HStyles), TextStyleTable)
        End Function
        Friend Function LayoutDict() As DBDictionary
            Return DirectCast(Find(HLayouts), DBDictionary)
        End Function
        Friend Function FindLayout(name As String) As Layout
            Dim d = LayoutDict()
            If d Is Nothing OrElse Not d.Contains(name) Then Return Nothing
            Return TryCast(Find(d.GetAt(name).H), Layout)
        End Function

        ''' <summary>Finds an object by handle (src reaches it by reflection).</summary>
        Public Function TryGetObjectId(h As Handle, ByRef id As ObjectId) As Boolean
            If Objs.ContainsKey(h.Value) Then id = IdOf(h.Value) : Return True
            id = ObjectId.Null
            Return False
        End Function

        Public Function GetObjectId(createIfNotFound As Boolean, objHandle As Handle, xRefId As Integer) As ObjectId
            ' createIfNotFound and xRefId are ignored, so an unknown handle always gives
            ' ObjectId.Null. The real call with createIfNotFound set makes a new id for that
            ' handle instead.
            Dim r As ObjectId
            Return If(TryGetObjectId(objHandle, r), r, ObjectId.Null)
        End Function

        ' ---------------- files ----------------
        Public Sub ReadDwgFile(fileName As String, mode As FileOpenMode, allowCPConversion As Boolean, password As String)
            ReadDwgFile(fileName, mode, allowCPConversion, password, False)
        End Sub
        ''' <summary>
        ''' The open mode, the code-page flag, the password and partialLoad are all ignored, and the
        ''' whole file is read into memory. The real call opens the file with the requested sharing,
        ''' and uses the password for an encrypted drawing.
        ''' </summary>
        Public Sub ReadDwgFile(fileName As String, mode As FileOpenMode, allowCPConversion As Boolean, password As String, partialLoad As Boolean)
            ReadCore(fileName)
        End Sub
        Public Sub ReadDwgFile(fileName As String, share As FileShare, allowCPConversion As Boolean, password As String)
            ReadCore(fileName)
        End Sub
        Private Sub ReadCore(fileName As String)
            Dim full As String
            Try
                full = Path.GetFullPath(fileName)
            Catch ex As System.Exception
                Throw New Teigha.Runtime.Exception(ErrorStatus.FileNotFound, "eFileNotFound: " & fileName)
            End Try
            If Not File.Exists(full) Then Throw New Teigha.Runtime.Exception(ErrorStatus.FileNotFound, "eFileNotFound: " & fileName)
            Dim lines As String()
            Try
                lines = File.ReadAllLines(full, System.Text.Encoding.UTF8)
            Catch ex As System.Exception
                Throw New Teigha.Runtime.Exception(ErrorStatus.FileAccessErr, ex.Message)
            End Try
            Store.Load(Me, lines)
            _fileName = full
        End Sub
        ''' <summary>The whole drawing is read at once; the file is never kept open.</summary>
        Public Sub CloseInput(closeFile As Boolean)
        End Sub
        Public Sub Save()
            If String.IsNullOrEmpty(_fileName) Then Throw New Teigha.Runtime.Exception(ErrorStatus.FileAccessErr, "eNoFileName")
            WriteTo(_fileName)
        End Sub
        ''' <summary>A name without folder goes to the current folder, a name without extension gets .dwg.</summary>
        Public Sub SaveAs(fileName As String, version As DwgVersion)
            Dim full = Path.GetFullPath(fileName)
            If Path.GetExtension(full) = "" Then full &= ".dwg"
            Dim before = _version
            _version = version
            Try
                WriteTo(full)
            Catch
                _version = before
                Throw
            End Try
            _fileName = full
        End Sub
        Private Sub WriteTo(full As String)
            Try
                File.WriteAllLines(full, Store.Save(Me), New System.Text.UTF8Encoding(False))
            Catch ex As System.Exception
                Throw New Teigha.Runtime.Exception(ErrorStatus.FileAccessErr, ex.Message)
            End Try
        End Sub
        Friend Property Version As DwgVersion
            Get
                Return _version
            End Get
            Set(value As DwgVersion)
                _version = value
            End Set
        End Property

        Public Sub DxfOut(fileName As String, precision As Integer, saveThumbnail As Boolean)
            Try
                File.WriteAllLines(fileName, Dxf.Write(Me, precision), System.Text.Encoding.ASCII)
            Catch ex As System.Exception
                Throw New Teigha.Runtime.Exception(ErrorStatus.FileAccessErr, ex.Message)
            End Try
        End Sub

        ' ---------------- cloning and purge ----------------
        ''' <summary>
        ''' Clones objects of this database under ownerId (in this or another database).
        ''' Owner BlockTable: block records with their entities (a layout's record brings its Layout and
        ''' dictionary entry); owner DBDictionary: entries under the same key (layouts by name);
        ''' owner BlockTableRecord: entities. Replace reuses the target record of the same name.
        ''' </summary>
        Public Sub WblockCloneObjects(ids As ObjectIdCollection, ownerId As ObjectId, mapping As IdMapping, cloning As DuplicateRecordCloning, deferTranslation As Boolean)
            Dim ctx As New CloneContext(Me, ownerId.Db, mapping, cloning)
            Dim owner = ownerId.Db.Open(ownerId.H, False)
            For Each id In ids
                ctx.CloneInto(id, owner)
            Next
        End Sub

        ''' <summary>Keeps in ids only the records that nothing references.</summary>
        Public Sub Purge(ids As ObjectIdCollection)
            Dim used As New HashSet(Of Long)
            Dim layers As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"0", CLayer}
            For Each o In Objs.Values
                If o.Erased Then Continue For
                Dim e = TryCast(o, Entity)
                If e IsNot Nothing Then
                    Dim owner = Find(e.OwnerH)
                    If owner Is Nothing OrElse owner.Erased Then Continue For
                    layers.Add(e.Layer)
                    Dim br = TryCast(e, BlockReference)
                    If br IsNot Nothing Then used.Add(br.BtrH) : used.Add(br.DynH)
                    Dim t = TryCast(e, DBText)
                    If t IsNot Nothing Then used.Add(t.StyleH)
                    Dim mt = TryCast(e, MText)
                    If mt IsNot Nothing Then used.Add(mt.StyleH)
                End If
                Dim btr = TryCast(o, BlockTableRecord)
                If btr IsNot Nothing AndAlso (btr.IsLayout OrElse btr.IsDynamicBlock) Then used.Add(btr.H)
            Next
            For Each id In ids.L.ToArray()
                Dim o = Find(id.H)
                Dim rec = TryCast(o, SymbolTableRecord)
                Dim keep As Boolean = rec Is Nothing OrElse used.Contains(id.H)
                If TypeOf o Is LayerTableRecord AndAlso layers.Contains(rec.Name) Then keep = True
                If TypeOf o Is LinetypeTableRecord AndAlso {"ByBlock", "ByLayer", "Continuous"}.Contains(rec.Name, StringComparer.OrdinalIgnoreCase) Then keep = True
                If TypeOf o Is DimStyleTableRecord AndAlso String.Equals(rec.Name, "Standard", StringComparison.OrdinalIgnoreCase) Then keep = True
                If TypeOf o Is TextStyleTableRecord AndAlso String.Equals(rec.Name, "Standard", StringComparison.OrdinalIgnoreCase) Then keep = True
                If keep Then ids.L.Remove(id)
            Next
        End Sub

        ''' <summary>
        ''' Nothing is released here, and the database stays usable after Dispose. The real Database
        ''' frees its underlying native drawing when disposed.
        ''' </summary>
        Public Overrides Sub Dispose()
        End Sub
    End Class

    ''' <summary>Work of one WblockCloneObjects call.</summary>
    Friend Class CloneContext
        Friend ReadOnly Src, Dst As Database
        Friend ReadOnly Map As IdMapping
        Friend ReadOnly Cloning As DuplicateRecordCloning
        Friend Sub New(src As Database, dst As Database, map As IdMapping, cloning As DuplicateRecordCloning)
            Me.Src = src : Me.Dst = dst : Me.Map = If(map, New IdMapping()) : Me.Cloning = cloning
        End Sub

        Friend Sub CloneInto(id As ObjectId, owner As DBObject)
            Dim o = Src.Find(id.H)
            If o Is Nothing OrElse o.Erased OrElse Map.Contains(id) Then Return
            If TypeOf owner Is BlockTable AndAlso TypeOf o Is BlockTableRecord Then
                Dim btr = DirectCast(o, BlockTableRecord)
                If btr.IsLayout AndAlso Not String.Equals(btr.Name, BlockTableRecord.ModelSpace, StringComparison.OrdinalIgnoreCase) Then
                    Dim lay = TryCast(Src.Find(btr.LayoutH), Layout)
                    If lay IsNot Nothing Then CloneLayout(lay, Nothing) : Return
                End If
                Block(btr, True)
            ElseIf TypeOf owner Is DBDictionary Then
                Dim d = DirectCast(owner, DBDictionary)
                If TypeOf o Is Layout Then CloneLayout(DirectCast(o, Layout), d) : Return
                Dim key = KeyOf(o)
                Dim c = Store.CloneObject(o)
                c.Remap(Me)
                If d.Contains(key) AndAlso Cloning <> DuplicateRecordCloning.Replace Then Map.Map(id) = d.GetAt(key) : Return
                Map.Map(id) = d.SetAt(key, c)
            ElseIf TypeOf owner Is BlockTableRecord AndAlso TypeOf o Is Entity Then
                Map.Map(id) = DirectCast(owner, BlockTableRecord).AppendEntity(Entity(DirectCast(o, Entity)))
            ElseIf TypeOf owner Is SymbolTable AndAlso TypeOf o Is SymbolTableRecord Then
                Map.Map(id) = Record(DirectCast(o, SymbolTableRecord), DirectCast(owner, SymbolTable))
            End If
        End Sub

        Private Function KeyOf(o As DBObject) As String
            Dim sd = TryCast(Src.Find(o.OwnerH), DBDictionary)
            If sd IsNot Nothing Then
                Dim i = sd.Vals.IndexOf(o.ObjectId)
                If i >= 0 Then Return sd.Keys(i)
            End If
            Return o.Handle.ToString()
        End Function

        ''' <summary>Clone of an entity for the target database (its references remapped).</summary>
        Friend Function Entity(e As Entity) As Entity
            Dim c = DirectCast(Store.CloneObject(e), Entity)
            c.Remap(Me)
            Return c
        End Function

        ''' <summary>Target record of the same name (cloned when missing) for a symbol table record of Src.</summary>
        Friend Function Record(rec As SymbolTableRecord, table As SymbolTable) As ObjectId
            If Map.Contains(rec.ObjectId) Then Return Map.Map(rec.ObjectId)
            Dim existing = table.Find(rec.Name)
            Dim r As ObjectId
            If existing IsNot Nothing Then
                r = existing.ObjectId
            Else
                Dim c = Store.CloneObject(rec)
                c.Remap(Me)
                r = table.Add(DirectCast(c, SymbolTableRecord))
            End If
            Map.Map(rec.ObjectId) = r
            Return r
        End Function

        Friend Function LayerName(name As String) As String
            If Src Is Dst Then Return name
            Dim sl = Src.Layers().Find(name)
            If sl IsNot Nothing AndAlso Not Dst.Layers().Has(name) Then Record(sl, Dst.Layers())
            Return name
        End Function

        Friend Function MapStyle(h As Long) As Long
            If Src Is Dst OrElse h = 0 Then Return h
            Dim s = TryCast(Src.Find(h), SymbolTableRecord)
            If s Is Nothing Then Return 0
            Return Record(s, Dst.Styles()).H
        End Function

        ''' <summary>Target block record for a Src block record: primary (replace contents) or referenced (by name).</summary>
        Friend Function Block(btr As BlockTableRecord, primary As Boolean) As ObjectId
            If Src Is Dst Then Return btr.ObjectId
            If Map.Contains(btr.ObjectId) Then Return Map.Map(btr.ObjectId)
            Dim bt = Dst.Blocks()
            Dim existing = DirectCast(bt.Find(btr.Name), BlockTableRecord)
            If existing IsNot Nothing AndAlso Not btr.IsAnonymous AndAlso (Not primary OrElse Cloning <> DuplicateRecordCloning.Replace) Then
                Map.Map(btr.ObjectId) = existing.ObjectId
                Return existing.ObjectId
            End If
            Dim target As BlockTableRecord
            If existing IsNot Nothing AndAlso Not btr.IsAnonymous Then
                target = existing
                target.Touch()
                For Each eid In target.Ents
                    Dim old = Dst.Find(eid.H)
                    If old IsNot Nothing Then old.Touch() : old.Erased = True
                Next
                target.Ents.Clear()
                Store.CopyFieldsOf(GetType(BlockTableRecord), btr, target, {"Ents", "LayoutH", "DrawOrderH"})
            Else
                target = DirectCast(Store.CloneObject(btr), BlockTableRecord)
                target.Ents.Clear() : target.LayoutH = 0 : target.DrawOrderH = 0
                If btr.IsAnonymous OrElse btr.IsLayout Then target.Name = UniqueName(bt, If(btr.IsLayout, BlockTableRecord.PaperSpace, Left(btr.Name, 2)))
                bt.Add(target)
            End If
            Map.Map(btr.ObjectId) = target.ObjectId
            For Each eid In btr.Ents
                Dim e = TryCast(Src.Find(eid.H), Entity)
                If e Is Nothing OrElse e.Erased Then Continue For
                Map.Map(eid) = target.AppendEntity(Entity(e))
            Next
            Return target.ObjectId
        End Function

        Friend Shared Function UniqueName(bt As BlockTable, prefix As String) As String
            Dim i = 0
            Do
                Dim n = prefix & i
                If Not bt.Has(n) Then Return n
                i += 1
            Loop
        End Function

        ''' <summary>Brings a paper layout (Layout object, its record and entities) under the same name; an existing one is replaced in place.</summary>
        Friend Sub CloneLayout(lay As Layout, dict As DBDictionary)
            If Map.Contains(lay.ObjectId) Then Return
            Dim d = If(dict, Dst.LayoutDict())
            Dim existing As Layout = If(d.Contains(lay.LayoutName), TryCast(Dst.Find(d.GetAt(lay.LayoutName).H), Layout), Nothing)
            Dim srcBtr = TryCast(Src.Find(lay.BtrH), BlockTableRecord)
            If existing IsNot Nothing AndAlso Cloning <> DuplicateRecordCloning.Replace Then
                Map.Map(lay.ObjectId) = existing.ObjectId : Return
            End If
            Dim target As Layout = existing
            If target Is Nothing Then
                target = New Layout() With {.LayoutName = lay.LayoutName, .TabOrder = NextTab(d)}
                d.SetAt(lay.LayoutName, target)
            Else
                target.Touch()
            End If
            Map.Map(lay.ObjectId) = target.ObjectId
            target.CopyFrom(lay)
            If srcBtr Is Nothing Then Return
            ' the Layout object itself cloned into a dictionary: an existing layout keeps its record
            If dict IsNot Nothing AndAlso existing IsNot Nothing AndAlso TypeOf Dst.Find(existing.BtrH) Is BlockTableRecord AndAlso Not Dst.Find(existing.BtrH).Erased Then Return
            If Map.Contains(srcBtr.ObjectId) AndAlso Dst.Find(Map.Map(srcBtr.ObjectId).H) IsNot Nothing Then
                target.BlockTableRecordId = Map.Map(srcBtr.ObjectId) : Return
            End If
            ' a new paper space record with copies of the entities; the replaced one is erased
            Dim old = TryCast(Dst.Find(target.BtrH), BlockTableRecord)
            Dim bt = Dst.Blocks()
            Dim nb = DirectCast(Store.CloneObject(srcBtr), BlockTableRecord)
            nb.Ents.Clear() : nb.LayoutH = 0 : nb.DrawOrderH = 0
            nb.Name = UniqueName(bt, BlockTableRecord.PaperSpace)
            bt.Add(nb)
            Map.Map(srcBtr.ObjectId) = nb.ObjectId
            For Each eid In srcBtr.Ents
                Dim e = TryCast(Src.Find(eid.H), Entity)
                If e Is Nothing OrElse e.Erased Then Continue For
                Map.Map(eid) = nb.AppendEntity(Entity(e))
            Next
            target.BlockTableRecordId = nb.ObjectId
            If old IsNot Nothing AndAlso old IsNot nb Then
                If String.Equals(old.Name, BlockTableRecord.PaperSpace, StringComparison.OrdinalIgnoreCase) Then
                    ' *Paper_Space keeps its name: the new record takes its place
                    old.Touch() : nb.Touch()
                    Dim tmp = old.Name : old.Name = nb.Name : nb.Name = tmp
                End If
                old.EraseWithContents()
            End If
        End Sub

        Friend Shared Function NextTab(d As DBDictionary) As Integer
            Dim m = 0
            For Each v In d.Vals
                Dim l = TryCast(d.Db.Find(v.H), Layout)
                If l IsNot Nothing AndAlso Not l.Erased Then m = Math.Max(m, l.TabOrder)
            Next
            Return m + 1
        End Function
    End Class

End Namespace
