' Stand-in for Teigha.DatabaseServices: non-graphical objects (see the header of Database.vb).
Imports Teigha.Geometry
Imports Teigha.Runtime

Namespace Teigha.DatabaseServices

    Public MustInherit Class DBObject
        Inherits RXObject
        <Transient> Friend Db As Database
        <Transient> Friend H As Long
        <Transient> Friend Erased As Boolean
        Friend OwnerH As Long
        Friend XD As List(Of TypedValue)

        Public ReadOnly Property ObjectId As ObjectId
            Get
                Return If(Db Is Nothing, ObjectId.Null, New ObjectId(Db, H))
            End Get
        End Property
        Public ReadOnly Property OwnerId As ObjectId
            Get
                Return If(Db Is Nothing, ObjectId.Null, New ObjectId(Db, OwnerH))
            End Get
        End Property
        Public ReadOnly Property Handle As Handle
            Get
                Return New Handle(If(Db Is Nothing, 0, H))
            End Get
        End Property
        Public ReadOnly Property Database As Database
            Get
                Return Db
            End Get
        End Property
        Public ReadOnly Property IsErased As Boolean
            Get
                Return Erased
            End Get
        End Property
        ''' <summary>XData: a copy (Nothing when there is none); setting replaces the groups of the same application (1001).</summary>
        Public Property XData As ResultBuffer
            Get
                If XD Is Nothing OrElse XD.Count = 0 Then Return Nothing
                Return New ResultBuffer(XD.ToArray())
            End Get
            Set(value As ResultBuffer)
                Touch()
                Dim groups = Split(XD)
                For Each g In Split(If(value Is Nothing, Nothing, value.L))
                    Dim app = g.Key
                    groups.RemoveAll(Function(x) String.Equals(x.Key, app, StringComparison.OrdinalIgnoreCase))
                    If g.Value.Count > 1 Then groups.Add(g)
                Next
                XD = New List(Of TypedValue)
                For Each g In groups
                    XD.AddRange(g.Value)
                Next
            End Set
        End Property
        Private Shared Function Split(l As List(Of TypedValue)) As List(Of KeyValuePair(Of String, List(Of TypedValue)))
            Dim r As New List(Of KeyValuePair(Of String, List(Of TypedValue)))
            If l Is Nothing Then Return r
            For Each tv In l
                If tv.TypeCode = 1001 OrElse r.Count = 0 Then r.Add(New KeyValuePair(Of String, List(Of TypedValue))(If(tv.TypeCode = 1001, CStr(tv.Value), ""), New List(Of TypedValue)))
                r(r.Count - 1).Value.Add(tv)
            Next
            Return r
        End Function

        ''' <summary>
        ''' Only marks the object as changed. This stub keeps no open mode, so writes to an object
        ''' opened for read succeed here. The library throws eNotOpenForWrite for such writes.
        ''' </summary>
        Public Sub UpgradeOpen()
            Touch()
        End Sub
        Public Sub [Erase]()
            [Erase](True)
        End Sub
        Public Overridable Sub [Erase](eraseIt As Boolean)
            Touch()
            Erased = eraseIt
        End Sub
        Friend Sub Touch()
            If Db IsNot Nothing Then Db.Touch(Me)
        End Sub
        ''' <summary>Called when the object becomes resident (appended, added, set).</summary>
        Friend Overridable Sub OnResident()
        End Sub
        ''' <summary>Points the references of a clone made for ctx.Dst at objects of ctx.Dst.</summary>
        Friend Overridable Sub Remap(ctx As CloneContext)
        End Sub
    End Class

    ' ---------------- symbol tables ----------------

    Public MustInherit Class SymbolTable
        Inherits DBObject
        Implements IEnumerable(Of ObjectId)
        Friend Recs As New List(Of ObjectId)

        Friend Function Find(name As String) As SymbolTableRecord
            For Each id In Recs
                Dim r = TryCast(Db.Find(id.H), SymbolTableRecord)
                If r IsNot Nothing AndAlso Not r.Erased AndAlso String.Equals(r.Name, name, StringComparison.OrdinalIgnoreCase) Then Return r
            Next
            Return Nothing
        End Function
        Public Function Has(name As String) As Boolean
            Return Find(name) IsNot Nothing
        End Function
        Public Function Has(id As ObjectId) As Boolean
            Return Recs.Contains(id) AndAlso Not id.IsErased
        End Function
        ''' <summary>Id of the record of that name (ignoring case); throws when there is none.</summary>
        Default Public ReadOnly Property Item(name As String) As ObjectId
            Get
                Dim r = Find(name)
                If r Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound, "eKeyNotFound: " & name)
                Return r.ObjectId
            End Get
        End Property
        Protected Overridable Function ValidName(n As String) As Boolean
            If String.IsNullOrWhiteSpace(n) OrElse n.Length > 255 OrElse n <> n.Trim() Then Return False
            Return n.IndexOfAny("<>/\"":;?*|,=`".ToCharArray()) < 0
        End Function
        Public Function Add(record As SymbolTableRecord) As ObjectId
            ' an anonymous block named "*U" (or "*X"...) gets the next free number, e.g. "*U3"
            If TypeOf Me Is BlockTable AndAlso record.Name IsNot Nothing AndAlso record.Name.Length = 2 AndAlso record.Name.StartsWith("*") Then
                record.Nm = CloneContext.UniqueName(DirectCast(Me, BlockTable), record.Name.ToUpperInvariant())
            End If
            If Not ValidName(record.Name) Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidSymbolTableName, "eInvalidSymbolTableName: " & record.Name)
            If Has(record.Name) Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateRecordName, "eDuplicateRecordName: " & record.Name)
            Touch()
            Dim id = Db.AddObject(record, Me)
            Recs.Add(id)
            Return id
        End Function
        Public Function GetEnumerator() As SymbolTableEnumerator
            Return New SymbolTableEnumerator(Recs)
        End Function
        Private Function GetEnumerator1() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return GetEnumerator()
        End Function
        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>Enumerates the ids present when it was made, skipping the erased ones.</summary>
    Public Class IdEnumerator
        Implements IEnumerator(Of ObjectId)
        Private ReadOnly _ids As List(Of ObjectId)
        Private _i As Integer = -1
        Friend Sub New(ids As IEnumerable(Of ObjectId))
            _ids = New List(Of ObjectId)(ids)
        End Sub
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            Do
                _i += 1
            Loop While _i < _ids.Count AndAlso _ids(_i).IsErased
            Return _i < _ids.Count
        End Function
        Public ReadOnly Property Current As ObjectId Implements IEnumerator(Of ObjectId).Current
            Get
                Return _ids(_i)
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

    Public Class SymbolTableEnumerator
        Inherits IdEnumerator
        Friend Sub New(ids As IEnumerable(Of ObjectId))
            MyBase.New(ids)
        End Sub
    End Class

    Public Class BlockTableRecordEnumerator
        Inherits IdEnumerator
        Friend Sub New(ids As IEnumerable(Of ObjectId))
            MyBase.New(ids)
        End Sub
    End Class

    Public MustInherit Class SymbolTableRecord
        Inherits DBObject
        Friend Nm As String = ""
        Public Property Name As String
            Get
                Return Nm
            End Get
            Set(value As String)
                Touch()
                Nm = value
            End Set
        End Property
    End Class

    Public Class BlockTable
        Inherits SymbolTable
        Protected Overrides Function ValidName(n As String) As Boolean
            If n IsNot Nothing AndAlso n.StartsWith("*") Then n = n.Substring(1)
            Return MyBase.ValidName(n)
        End Function
    End Class
    Public Class LayerTable
        Inherits SymbolTable
    End Class
    Public Class TextStyleTable
        Inherits SymbolTable
    End Class
    Public Class LinetypeTable
        Inherits SymbolTable
    End Class
    Public Class DimStyleTable
        Inherits SymbolTable
    End Class
    Public Class ViewportTable
        Inherits SymbolTable
        Protected Overrides Function ValidName(n As String) As Boolean
            Return Not String.IsNullOrEmpty(n)
        End Function
    End Class

    Public Class LayerTableRecord
        Inherits SymbolTableRecord
        Friend Col As Teigha.Colors.Color = Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, 7)
        Friend Off, Frozen, Locked As Boolean
        Friend Plot As Boolean = True
        Public Sub New()
        End Sub
        Public Property Color As Teigha.Colors.Color
            Get
                Return Col
            End Get
            Set(value As Teigha.Colors.Color)
                If value Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
                Touch() : Col = value
            End Set
        End Property
        Public Property IsOff As Boolean
            Get
                Return Off
            End Get
            Set(value As Boolean)
                Touch() : Off = value
            End Set
        End Property
        Public Property IsFrozen As Boolean
            Get
                Return Frozen
            End Get
            Set(value As Boolean)
                Touch() : Frozen = value
            End Set
        End Property
        Public Property IsLocked As Boolean
            Get
                Return Locked
            End Get
            Set(value As Boolean)
                Touch() : Locked = value
            End Set
        End Property
        Public Property IsPlottable As Boolean
            Get
                Return Plot
            End Get
            Set(value As Boolean)
                Touch() : Plot = value
            End Set
        End Property
    End Class

    Public Class TextStyleTableRecord
        Inherits SymbolTableRecord
        Friend FontFile As String = ""
        Friend BigFont As String = ""
        Friend Typeface As String = ""
        Friend FBold, FItalic As Boolean
        Friend FCharset, FPitch As Integer
        Friend ShapeFile As Boolean
        Public Sub New()
        End Sub
        Public Property FileName As String
            Get
                Return FontFile
            End Get
            Set(value As String)
                Touch() : FontFile = value
            End Set
        End Property
        Public Property BigFontFileName As String
            Get
                Return BigFont
            End Get
            Set(value As String)
                Touch() : BigFont = value
            End Set
        End Property
        Public ReadOnly Property IsShapeFile As Boolean
            Get
                Return ShapeFile
            End Get
        End Property
        Public Property Font As Teigha.GraphicsInterface.FontDescriptor
            Get
                Return New Teigha.GraphicsInterface.FontDescriptor(Typeface, FBold, FItalic, FCharset, FPitch)
            End Get
            Set(value As Teigha.GraphicsInterface.FontDescriptor)
                Touch()
                Typeface = value.TypeFace : FBold = value.Bold : FItalic = value.Italic : FCharset = value.CharacterSet : FPitch = value.PitchAndFamily
            End Set
        End Property
    End Class

    Public Class LinetypeTableRecord
        Inherits SymbolTableRecord
    End Class
    Public Class DimStyleTableRecord
        Inherits SymbolTableRecord
    End Class
    ''' <summary>
    ''' Center and VHeight are reachable only inside the stub. The library's record exposes them
    ''' publicly as CenterPoint and Height.
    ''' </summary>
    Public Class ViewportTableRecord
        Inherits SymbolTableRecord
        Friend Center As Point2d
        Friend VHeight As Double
    End Class

    Public Class BlockTableRecord
        Inherits SymbolTableRecord
        Implements IEnumerable(Of ObjectId)
        Public Const ModelSpace As String = "*Model_Space"
        Public Const PaperSpace As String = "*Paper_Space"
        Friend Ents As New List(Of ObjectId)
        Friend LayoutH As Long
        Friend DrawOrderH As Long
        Friend Dyn As Boolean          ' definition of a dynamic block
        Friend Xref, Overlay As Boolean
        Friend Cmts As String = ""
        Friend Origin As Point3d

        Public Sub New()
        End Sub
        Public ReadOnly Property IsLayout As Boolean
            Get
                Return Nm.StartsWith(ModelSpace, StringComparison.OrdinalIgnoreCase) OrElse Nm.StartsWith(PaperSpace, StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        Public ReadOnly Property IsAnonymous As Boolean
            Get
                Return Nm.StartsWith("*") AndAlso Not IsLayout
            End Get
        End Property
        Public ReadOnly Property IsFromExternalReference As Boolean
            Get
                Return Xref OrElse Overlay
            End Get
        End Property
        Public ReadOnly Property IsFromOverlayReference As Boolean
            Get
                Return Overlay
            End Get
        End Property
        Public ReadOnly Property IsDynamicBlock As Boolean
            Get
                Return Dyn
            End Get
        End Property
        Public ReadOnly Property HasAttributeDefinitions As Boolean
            Get
                Return Ents.Any(Function(i) TypeOf Db.Find(i.H) Is AttributeDefinition AndAlso Not i.IsErased)
            End Get
        End Property
        Public Property Comments As String
            Get
                Return Cmts
            End Get
            Set(value As String)
                Touch() : Cmts = value
            End Set
        End Property
        Public Property LayoutId As ObjectId
            Get
                Return If(Db Is Nothing, ObjectId.Null, New ObjectId(Db, LayoutH))
            End Get
            Set(value As ObjectId)
                Touch() : LayoutH = value.H
            End Set
        End Property
        Public ReadOnly Property DrawOrderTableId As ObjectId
            Get
                Return If(Db Is Nothing, ObjectId.Null, New ObjectId(Db, DrawOrderH))
            End Get
        End Property
        ''' <summary>Extents of the contents; no value when nothing in it has extents.</summary>
        Public ReadOnly Property Bounds As Extents3d?
            Get
                Dim pts = ContentPoints(Matrix3d.Identity, False)
                If pts.Count = 0 Then Return Nothing
                Return Extents3d.Of(pts)
            End Get
        End Property
        Friend Function ContentPoints(m As Matrix3d, skipAttDefs As Boolean) As List(Of Point3d)
            Dim r As New List(Of Point3d)
            If Db Is Nothing Then Return r
            For Each i In Ents
                Dim e = TryCast(Db.Find(i.H), Entity)
                If e Is Nothing OrElse e.Erased OrElse (skipAttDefs AndAlso TypeOf e Is AttributeDefinition) Then Continue For
                For Each p In e.ExtPoints()
                    r.Add(m.Apply(p))
                Next
            Next
            Return r
        End Function

        Public Function AppendEntity(entity As Entity) As ObjectId
            If Db Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable, "eNoDatabase")
            Touch()
            Dim id = Db.AddObject(entity, Me)
            Ents.Add(id)
            Return id
        End Function
        ''' <summary>The block references whose record is this one (erased ones and those of erased owners left out).</summary>
        Public Function GetBlockReferenceIds(directOnly As Boolean, forceValidity As Boolean) As ObjectIdCollection
            Dim r As New ObjectIdCollection()
            If Db Is Nothing Then Return r
            For Each o In Db.Objs.Values.ToList()
                Dim br = TryCast(o, BlockReference)
                If br Is Nothing OrElse br.Erased OrElse br.BtrH <> H Then Continue For
                Dim owner = Db.Find(br.OwnerH)
                If owner Is Nothing OrElse owner.Erased Then Continue For
                r.Add(br.ObjectId)
            Next
            Return r
        End Function
        Public Function GetEnumerator() As BlockTableRecordEnumerator
            Return New BlockTableRecordEnumerator(Ents)
        End Function
        Private Function GetEnumerator1() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return GetEnumerator()
        End Function
        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        Friend Sub EraseWithContents()
            For Each i In Ents
                Dim e = Db.Find(i.H)
                If e IsNot Nothing AndAlso Not e.Erased Then e.Erase()
            Next
            [Erase]()
        End Sub
    End Class

    ' ---------------- dictionaries and layouts ----------------

    Public Structure DBDictionaryEntry
        Private ReadOnly _k As String
        Private ReadOnly _v As ObjectId
        Public Sub New(key As String, value As ObjectId)
            _k = key : _v = value
        End Sub
        Public ReadOnly Property Key As String
            Get
                Return _k
            End Get
        End Property
        Public ReadOnly Property Value As ObjectId
            Get
                Return _v
            End Get
        End Property
    End Structure

    Public Class DbDictionaryEnumerator
        Implements IEnumerator(Of DBDictionaryEntry)
        Private ReadOnly _l As List(Of DBDictionaryEntry)
        Private _i As Integer = -1
        Friend Sub New(l As List(Of DBDictionaryEntry))
            _l = l
        End Sub
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            Do
                _i += 1
            Loop While _i < _l.Count AndAlso _l(_i).Value.IsErased
            Return _i < _l.Count
        End Function
        Public ReadOnly Property Current As DBDictionaryEntry Implements IEnumerator(Of DBDictionaryEntry).Current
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

    ''' <summary>Named entries (keys compared ignoring case), in insertion order.</summary>
    Public Class DBDictionary
        Inherits DBObject
        Implements IEnumerable(Of DBDictionaryEntry)
        Friend Keys As New List(Of String)
        Friend Vals As New List(Of ObjectId)
        Public Sub New()
        End Sub
        Private Function IndexOf(key As String) As Integer
            For i = 0 To Keys.Count - 1
                If String.Equals(Keys(i), key, StringComparison.OrdinalIgnoreCase) AndAlso Not Vals(i).IsErased Then Return i
            Next
            Return -1
        End Function
        Public Function Contains(key As String) As Boolean
            Return IndexOf(key) >= 0
        End Function
        Public Function Contains(id As ObjectId) As Boolean
            Return Vals.Contains(id) AndAlso Not id.IsErased
        End Function
        Public Function GetAt(key As String) As ObjectId
            Dim i = IndexOf(key)
            If i < 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound, "eKeyNotFound: " & key)
            Return Vals(i)
        End Function
        ''' <summary>Adds (or replaces, erasing the old object) the entry key; makes value resident.</summary>
        Public Function SetAt(key As String, value As DBObject) As ObjectId
            Touch()
            Dim id = Db.AddObject(value, Me)
            Dim i = IndexOf(key)
            If i >= 0 Then
                Dim old = Db.Find(Vals(i).H)
                If old IsNot Nothing AndAlso old IsNot value Then old.Erase()
                Vals(i) = id : Keys(i) = key
            Else
                Keys.Add(key) : Vals.Add(id)
            End If
            Return id
        End Function
        ''' <summary>
        ''' Returns nothing here. The library's Remove(key) returns the id of the removed entry.
        ''' </summary>
        Public Sub Remove(key As String)
            Dim i = IndexOf(key)
            If i < 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound, "eKeyNotFound: " & key)
            Touch()
            Keys.RemoveAt(i) : Vals.RemoveAt(i)
        End Sub
        Friend Sub Rename(oldKey As String, newKey As String)
            Dim i = IndexOf(oldKey)
            Touch()
            Keys(i) = newKey
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return Vals.Where(Function(v) Not v.IsErased).Count()
            End Get
        End Property
        Public Function GetEnumerator() As DbDictionaryEnumerator
            Dim l As New List(Of DBDictionaryEntry)
            For i = 0 To Keys.Count - 1
                l.Add(New DBDictionaryEntry(Keys(i), Vals(i)))
            Next
            Return New DbDictionaryEnumerator(l)
        End Function
        Private Function GetEnumerator1() As IEnumerator(Of DBDictionaryEntry) Implements IEnumerable(Of DBDictionaryEntry).GetEnumerator
            Return GetEnumerator()
        End Function
        Private Function GetEnumerator2() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>Page setup (plot settings); CopyFrom copies these settings only.</summary>
    Public Class PlotSettings
        Inherits DBObject
        Friend PsName As String = ""
        Friend Media As String = ""
        Friend PlotConfig As String = "None"
        Friend PlotRot As Integer
        ''' <summary>
        ''' The modelType argument is ignored and no model flag is kept. In the library, this
        ''' argument sets the settings' ModelType.
        ''' </summary>
        Public Sub New(modelType As Boolean)
        End Sub
        Friend Sub New()
        End Sub
        Public Sub CopyFrom(other As DBObject)
            If Not TypeOf other Is PlotSettings Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput)
            Touch()
            Store.CopyFieldsOf(GetType(PlotSettings), other, Me, Nothing)
        End Sub
    End Class

    ''' <summary>
    ''' Has no members beyond Current, so none of the library validator's setters, such as
    ''' SetPlotConfigurationName, exist here.
    ''' </summary>
    Public Class PlotSettingsValidator
        Private Shared ReadOnly _cur As New PlotSettingsValidator()
        Public Shared ReadOnly Property Current As PlotSettingsValidator
            Get
                Return _cur
            End Get
        End Property
    End Class

    Public Class Layout
        Inherits PlotSettings
        Friend LName As String = ""
        Friend Tab As Integer
        Friend BtrH As Long
        Public Sub New()
        End Sub
        Public Property LayoutName As String
            Get
                Return LName
            End Get
            Set(value As String)
                Touch() : LName = value
            End Set
        End Property
        Public Property TabOrder As Integer
            Get
                Return Tab
            End Get
            Set(value As Integer)
                Touch() : Tab = value
            End Set
        End Property
        ''' <summary>The space record of the layout (setting it also points the record back at the layout).</summary>
        Public Property BlockTableRecordId As ObjectId
            Get
                Return If(Db Is Nothing, ObjectId.Null, New ObjectId(Db, BtrH))
            End Get
            Set(value As ObjectId)
                Touch() : BtrH = value.H
                Dim b = If(value.IsNull, Nothing, TryCast(value.Db.Find(value.H), BlockTableRecord))
                If b IsNot Nothing AndAlso Db IsNot Nothing Then b.LayoutId = ObjectId
            End Set
        End Property
        Public ReadOnly Property ModelType As Boolean
            Get
                Dim b = If(Db Is Nothing, Nothing, TryCast(Db.Find(BtrH), BlockTableRecord))
                Return b IsNot Nothing AndAlso String.Equals(b.Name, BlockTableRecord.ModelSpace, StringComparison.OrdinalIgnoreCase)
            End Get
        End Property
        Private Function Space() As BlockTableRecord
            Return If(Db Is Nothing, Nothing, TryCast(Db.Find(BtrH), BlockTableRecord))
        End Function
        ''' <summary>Viewport entities of the layout, in drawing order (the first is the overall one).</summary>
        Public Function GetViewports() As ObjectIdCollection
            Dim r As New ObjectIdCollection()
            Dim b = Space()
            If b Is Nothing Then Return r
            For Each i In b.Ents
                If TypeOf Db.Find(i.H) Is Viewport AndAlso Not i.IsErased Then r.Add(i)
            Next
            Return r
        End Function
        Public ReadOnly Property CurrentViewportId As ObjectId
            Get
                Dim v = GetViewports()
                Return If(v.Count = 0, ObjectId.Null, v(0))
            End Get
        End Property
        Public ReadOnly Property Extents As Extents3d
            Get
                Dim b = Space()
                Dim pts = If(b Is Nothing, New List(Of Point3d), b.ContentPoints(Matrix3d.Identity, False))
                Return If(pts.Count = 0, New Extents3d(), Extents3d.Of(pts))
            End Get
        End Property
        Friend Overrides Sub Remap(ctx As CloneContext)
            BtrH = 0
        End Sub
    End Class

    ''' <summary>Layout operations on the database that was the working database when Current was read.</summary>
    Public Class LayoutManager
        Inherits DisposableWrapper
        Private ReadOnly _db As Database
        Friend Sub New(db As Database)
            _db = db
        End Sub
        ''' <summary>
        ''' Builds a new manager on each read, bound to the working database of that moment. A
        ''' manager kept across a change of working database goes on acting on the old database. The
        ''' library's manager acts on the current working database.
        ''' </summary>
        Public Shared ReadOnly Property Current As LayoutManager
            Get
                Return New LayoutManager(HostApplicationServices.WorkingDatabase)
            End Get
        End Property
        Private Function Db() As Database
            If _db Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable, "eNoDatabase")
            Return _db
        End Function
        Private Function Get1(name As String) As Layout
            Dim l = Db().FindLayout(name)
            If l Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound, "Layout not found: " & name)
            Return l
        End Function
        Public Property CurrentLayout As String
            Get
                Dim l = Db().FindLayout(Db().CurLayout)
                Return If(l Is Nothing, "Model", l.LayoutName)
            End Get
            Set(value As String)
                Dim l = Get1(value)
                Db().CurLayout = l.LayoutName
            End Set
        End Property
        Public Function LayoutExists(name As String) As Boolean
            Return Db().FindLayout(name) IsNot Nothing
        End Function
        Public Function GetLayoutId(name As String) As ObjectId
            Dim l = Db().FindLayout(name)
            Return If(l Is Nothing, ObjectId.Null, l.ObjectId)
        End Function
        ''' <summary>New paper layout with its own empty *Paper_SpaceN record.</summary>
        Public Function CreateLayout(name As String) As ObjectId
            Dim d = Db()
            Dim dict = d.LayoutDict()
            If dict.Contains(name) Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateRecordName, "Layout exists: " & name)
            If String.IsNullOrWhiteSpace(name) OrElse name.IndexOfAny("<>/\"":;?*|,=`".ToCharArray()) >= 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput, "Invalid layout name: " & name)
            Dim bt = d.Blocks()
            Dim b As New BlockTableRecord() With {.Name = CloneContext.UniqueName(bt, BlockTableRecord.PaperSpace)}
            bt.Add(b)
            Dim l As New Layout() With {.LayoutName = name, .TabOrder = CloneContext.NextTab(dict)}
            Dim id = dict.SetAt(name, l)
            l.BlockTableRecordId = b.ObjectId
            Return id
        End Function
        ''' <summary>Copy of a layout (settings, record and entities) under a new name.</summary>
        Public Sub CopyLayout(copyName As String, newName As String)
            Dim src = Get1(copyName)
            Dim d = Db()
            Dim id = CreateLayout(newName)
            Dim dst = DirectCast(d.Find(id.H), Layout)
            dst.CopyFrom(src)
            Dim sb = TryCast(d.Find(src.BtrH), BlockTableRecord), nb = TryCast(d.Find(dst.BtrH), BlockTableRecord)
            If sb Is Nothing Then Return
            Dim ctx As New CloneContext(d, d, New IdMapping(), DuplicateRecordCloning.Replace)
            For Each i In sb.Ents
                Dim e = TryCast(d.Find(i.H), Entity)
                If e IsNot Nothing AndAlso Not e.Erased Then nb.AppendEntity(ctx.Entity(e))
            Next
        End Sub
        ''' <summary>Removes a paper layout and its record; Model and a missing name throw.</summary>
        Public Sub DeleteLayout(name As String)
            Dim l = Get1(name)
            If l.ModelType Then Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable, "The Model layout cannot be deleted")
            Dim d = Db()
            Dim b = TryCast(d.Find(l.BtrH), BlockTableRecord)
            Dim dict = d.LayoutDict()
            dict.Remove(l.LayoutName)
            l.Erase()
            If b IsNot Nothing Then
                If String.Equals(b.Name, BlockTableRecord.PaperSpace, StringComparison.OrdinalIgnoreCase) Then
                    ' *Paper_Space passes to the first remaining paper layout
                    Dim nextL = dict.Vals.Select(Function(v) TryCast(d.Find(v.H), Layout)).Where(Function(x) x IsNot Nothing AndAlso Not x.Erased AndAlso Not x.ModelType).OrderBy(Function(x) x.TabOrder).FirstOrDefault()
                    If nextL IsNot Nothing Then
                        Dim nb = DirectCast(d.Find(nextL.BtrH), BlockTableRecord)
                        nb.Touch() : b.Touch()
                        Dim tmp = nb.Name : nb.Name = b.Name : b.Name = tmp
                    End If
                End If
                b.EraseWithContents()
            End If
            If String.Equals(d.CurLayout, name, StringComparison.OrdinalIgnoreCase) Then d.CurLayout = "Model"
        End Sub
        Public Sub RenameLayout(oldName As String, newName As String)
            Dim l = Get1(oldName)
            Dim dict = Db().LayoutDict()
            If dict.Contains(newName) AndAlso Not String.Equals(oldName, newName, StringComparison.OrdinalIgnoreCase) Then Throw New Teigha.Runtime.Exception(ErrorStatus.DuplicateRecordName, "Layout exists: " & newName)
            dict.Rename(oldName, newName)
            l.LayoutName = newName
            If String.Equals(Db().CurLayout, oldName, StringComparison.OrdinalIgnoreCase) Then Db().CurLayout = newName
        End Sub
    End Class

    Public Class DrawOrderTable
        Inherits DBObject
        Friend Order As New List(Of ObjectId)
        Public Sub New()
        End Sub
        ''' <summary>Puts the ids first in the drawing order (drawn under the others).</summary>
        Public Sub MoveToBottom(ids As ObjectIdCollection)
            Touch()
            Order.RemoveAll(Function(x) ids.Contains(x))
            Order.InsertRange(0, ids.L)
        End Sub
    End Class

    Public Class DBObjectCollection
        Inherits DisposableWrapper
        Implements IEnumerable(Of DBObject)
        Friend ReadOnly L As New List(Of DBObject)
        Public Sub New()
        End Sub
        Public Function Add(o As DBObject) As Integer
            L.Add(o)
            Return L.Count - 1
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return L.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(i As Integer) As DBObject
            Get
                Return L(i)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator(Of DBObject) Implements IEnumerable(Of DBObject).GetEnumerator
            Return New List(Of DBObject)(L).GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

End Namespace
