' Stand-in for Teigha.DatabaseServices: entities (see the header of Database.vb).
' Geometry is kept only as far as callers read it: points, extents, transforms, explode.
Imports System.Text.RegularExpressions
Imports Teigha.Geometry
Imports Teigha.Runtime
Imports Teigha.Colors

Namespace Teigha.DatabaseServices

    Public Structure Extents3d
        Private _min, _max As Point3d
        Public Sub New(min As Point3d, max As Point3d)
            _min = min : _max = max
        End Sub
        Public ReadOnly Property MinPoint As Point3d
            Get
                Return _min
            End Get
        End Property
        Public ReadOnly Property MaxPoint As Point3d
            Get
                Return _max
            End Get
        End Property
        Public Sub AddPoint(p As Point3d)
            _min = New Point3d(Math.Min(_min.X, p.X), Math.Min(_min.Y, p.Y), Math.Min(_min.Z, p.Z))
            _max = New Point3d(Math.Max(_max.X, p.X), Math.Max(_max.Y, p.Y), Math.Max(_max.Z, p.Z))
        End Sub
        Public Sub AddExtents(e As Extents3d)
            AddPoint(e._min) : AddPoint(e._max)
        End Sub
        ''' <summary>Transforms the box in place (box of the transformed corners).</summary>
        Public Sub TransformBy(m As Matrix3d)
            Dim l As New List(Of Point3d)
            For Each x In {_min.X, _max.X}
                For Each y In {_min.Y, _max.Y}
                    For Each z In {_min.Z, _max.Z}
                        l.Add(m.Apply(New Point3d(x, y, z)))
                    Next
                Next
            Next
            Dim e = [Of](l)
            _min = e._min : _max = e._max
        End Sub
        Friend Shared Function [Of](pts As IEnumerable(Of Point3d)) As Extents3d
            Dim f = pts.First()
            Dim e As New Extents3d(f, f)
            For Each p In pts
                e.AddPoint(p)
            Next
            Return e
        End Function
    End Structure

    Public MustInherit Class Entity
        Inherits DBObject
        Friend Lay As String = "0"
        Friend Col As Color = Color.FromColorIndex(ColorMethod.ByLayer, 256)
        Friend LW As LineWeight = LineWeight.ByLayer
        Friend Pts As New List(Of Point3d)

        ''' <summary>Layer name; on an entity in a drawing the layer must exist.</summary>
        Public Property Layer As String
            Get
                Return Lay
            End Get
            Set(value As String)
                If Db IsNot Nothing Then
                    Dim rec = Db.Layers().Find(value)
                    If rec Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.KeyNotFound, "eKeyNotFound: layer " & value)
                    value = rec.Name
                End If
                Touch() : Lay = value
            End Set
        End Property
        Public Property Color As Color
            Get
                Return Col
            End Get
            Set(value As Color)
                If value Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput, "eNullColor")
                Touch() : Col = value
            End Set
        End Property
        Public Property ColorIndex As Integer
            Get
                Return Col.ColorIndex
            End Get
            Set(value As Integer)
                Color = Color.FromColorIndex(ColorMethod.ByAci, CShort(value))
            End Set
        End Property
        Public Property LineWeight As LineWeight
            Get
                Return LW
            End Get
            Set(value As LineWeight)
                Touch() : LW = value
            End Set
        End Property
        ''' <summary>
        ''' Only the layer comes from the drawing here (its current layer, or "0" with no drawing).
        ''' Colour and line weight are reset to ByLayer whatever the drawing's current settings are,
        ''' whereas the library takes them, with linetype and linetype scale, from the drawing's
        ''' current values.
        ''' </summary>
        Public Sub SetDatabaseDefaults()
            Dim d = If(Db, HostApplicationServices.WorkingDatabase)
            Touch()
            Lay = If(d Is Nothing, "0", d.CLayer)
            Col = Color.FromColorIndex(ColorMethod.ByLayer, 256)
            LW = LineWeight.ByLayer
        End Sub
        ''' <summary>Characteristic points of the entity (its extents are their box).</summary>
        Friend Overridable Function ExtPoints() As List(Of Point3d)
            Return Pts
        End Function
        Public ReadOnly Property GeometricExtents As Extents3d
            Get
                Dim p = ExtPoints()
                If p.Count = 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidExtents, "eInvalidExtents")
                Return Extents3d.Of(p)
            End Get
        End Property
        Public ReadOnly Property Bounds As Extents3d?
            Get
                Dim p = ExtPoints()
                If p.Count = 0 Then Return Nothing
                Return Extents3d.Of(p)
            End Get
        End Property
        Public Sub TransformBy(matrix As Matrix3d)
            Touch()
            Transform(matrix)
        End Sub
        Friend Overridable Sub Transform(m As Matrix3d)
            For i = 0 To Pts.Count - 1
                Pts(i) = m.Apply(Pts(i))
            Next
        End Sub
        ''' <summary>Adds to entitySet the non-resident pieces this entity breaks into.</summary>
        Public Overridable Sub Explode(entitySet As DBObjectCollection)
            Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable, "eNotApplicable")
        End Sub
        Friend Function LinesOf(closed As Boolean) As List(Of Entity)
            Dim r As New List(Of Entity)
            For i = 0 To Pts.Count - If(closed, 1, 2)
                r.Add(Copy(New Line(Pts(i), Pts((i + 1) Mod Pts.Count))))
            Next
            Return r
        End Function
        ''' <summary>Gives a new piece the layer, colour and line weight of this entity.</summary>
        Friend Function Copy(Of T As Entity)(e As T) As T
            e.Lay = Lay : e.Col = Col : e.LW = LW
            Return e
        End Function
        ''' <summary>Explodes into the owner block record (the pieces are appended there).</summary>
        Public Sub ExplodeGeometryToOwnerSpace()
            Dim c As New DBObjectCollection()
            Explode(c)
            Dim owner = TryCast(Db.Find(OwnerH), BlockTableRecord)
            If owner Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable, "eNoOwner")
            For Each o In c
                owner.AppendEntity(DirectCast(o, Entity))
            Next
        End Sub
        ''' <summary>
        ''' Does nothing in this stub, whereas the library flags the entity's graphics as modified.
        ''' </summary>
        Public Sub RecordGraphicsModified(setModifiedFlag As Boolean)
        End Sub
        Friend Overrides Sub Remap(ctx As CloneContext)
            Lay = ctx.LayerName(Lay)
        End Sub
    End Class

    Public MustInherit Class Curve
        Inherits Entity
    End Class

    Public Class Line
        Inherits Curve
        Friend P1, P2 As Point3d
        Friend Nrm As Vector3d = Vector3d.ZAxis
        Public Sub New()
        End Sub
        Public Sub New(pointer1 As Point3d, pointer2 As Point3d)
            P1 = pointer1 : P2 = pointer2
        End Sub
        Public Property StartPoint As Point3d
            Get
                Return P1
            End Get
            Set(value As Point3d)
                Touch() : P1 = value
            End Set
        End Property
        Public Property EndPoint As Point3d
            Get
                Return P2
            End Get
            Set(value As Point3d)
                Touch() : P2 = value
            End Set
        End Property
        Public Property Normal As Vector3d
            Get
                Return Nrm
            End Get
            Set(value As Vector3d)
                Touch() : Nrm = value
            End Set
        End Property
        Friend Overrides Function ExtPoints() As List(Of Point3d)
            Return New List(Of Point3d) From {P1, P2}
        End Function
        Friend Overrides Sub Transform(m As Matrix3d)
            P1 = m.Apply(P1) : P2 = m.Apply(P2)
        End Sub
    End Class

    Public Class Circle
        Inherits Curve
        Friend C As Point3d
        Friend R As Double
        Friend Nrm As Vector3d = Vector3d.ZAxis
        Public Sub New()
        End Sub
        Public Sub New(center As Point3d, normal As Vector3d, radius As Double)
            C = center : Nrm = normal : R = radius
        End Sub
        Public Property Center As Point3d
            Get
                Return C
            End Get
            Set(value As Point3d)
                Touch() : C = value
            End Set
        End Property
        Public Property Radius As Double
            Get
                Return R
            End Get
            Set(value As Double)
                Touch() : R = value
            End Set
        End Property
        Public Property Normal As Vector3d
            Get
                Return Nrm
            End Get
            Set(value As Vector3d)
                Touch() : Nrm = value
            End Set
        End Property
        Friend Overrides Function ExtPoints() As List(Of Point3d)
            ' The box is the square around the centre in the XY plane whatever Normal is, unlike
            ' the library, whose extents follow the circle's own plane. For example, centre
            ' (0,0,0) and radius 2 give (-2,-2,0) to (2,2,0) even with a normal along X.
            Return New List(Of Point3d) From {New Point3d(C.X - R, C.Y - R, C.Z), New Point3d(C.X + R, C.Y + R, C.Z)}
        End Function
        Friend Overrides Sub Transform(m As Matrix3d)
            Dim e = m.Apply(New Point3d(C.X + R, C.Y, C.Z))
            C = m.Apply(C)
            R = C.DistanceTo(e)
        End Sub
    End Class

    ''' <summary>Lightweight polyline (2D vertices with bulges).</summary>
    Public Class Polyline
        Inherits Curve
        Friend V As New List(Of Point2d)
        Friend Bulges As New List(Of Double)
        Friend IsClosed As Boolean
        Friend Elev As Double
        Public Sub New()
        End Sub
        ''' <summary>
        ''' startWidth and endWidth are ignored here, while the library stores them as the widths of
        ''' the segment that starts at this vertex.
        ''' </summary>
        Public Sub AddVertexAt(index As Integer, pt As Point2d, bulge As Double, startWidth As Double, endWidth As Double)
            Touch()
            V.Insert(index, pt) : Bulges.Insert(index, bulge)
        End Sub
        Public ReadOnly Property NumberOfVertices As Integer
            Get
                Return V.Count
            End Get
        End Property
        Public Function GetPoint2dAt(index As Integer) As Point2d
            Return V(index)
        End Function
        Public Function GetPoint3dAt(index As Integer) As Point3d
            Return New Point3d(V(index).X, V(index).Y, Elev)
        End Function
        Public Property Closed As Boolean
            Get
                Return IsClosed
            End Get
            Set(value As Boolean)
                Touch() : IsClosed = value
            End Set
        End Property
        Friend Overrides Function ExtPoints() As List(Of Point3d)
            Return V.Select(Function(p) New Point3d(p.X, p.Y, Elev)).ToList()
        End Function
        Friend Overrides Sub Transform(m As Matrix3d)
            For i = 0 To V.Count - 1
                Dim p = m.Apply(New Point3d(V(i).X, V(i).Y, Elev))
                V(i) = New Point2d(p.X, p.Y)
            Next
        End Sub
        ''' <summary>
        ''' Every segment becomes a straight Line through LinesOf, including bulged ones, whereas
        ''' the library gives an Arc for each segment with a nonzero bulge. Pts is filled only for
        ''' this call and emptied afterwards.
        ''' </summary>
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            Pts = ExtPoints()
            For Each l In LinesOf(IsClosed)
                entitySet.Add(l)
            Next
            Pts = New List(Of Point3d)
        End Sub
    End Class

    Public Class DBText
        Inherits Entity
        Friend Pos As Point3d
        Friend Txt As String = ""
        Friend Ht As Double = 2.5
        Friend Rot As Double
        Friend StyleH As Long
        Public Sub New()
        End Sub
        Public Property Position As Point3d
            Get
                Return Pos
            End Get
            Set(value As Point3d)
                Touch() : Pos = value
            End Set
        End Property
        Public Property TextString As String
            Get
                Return Txt
            End Get
            Set(value As String)
                Touch() : Txt = If(value, "")
            End Set
        End Property
        Public Property Height As Double
            Get
                Return Ht
            End Get
            Set(value As Double)
                Touch() : Ht = value
            End Set
        End Property
        Public Property Rotation As Double
            Get
                Return Rot
            End Get
            Set(value As Double)
                Touch() : Rot = value
            End Set
        End Property
        Public Property TextStyleId As ObjectId
            Get
                If Db Is Nothing Then Return ObjectId.Null
                If StyleH = 0 Then Return Db.Styles().Item("Standard")
                Return New ObjectId(Db, StyleH)
            End Get
            Set(value As ObjectId)
                Touch() : StyleH = value.H
            End Set
        End Property
        Friend Overrides Function ExtPoints() As List(Of Point3d)
            ' Width is estimated at 0.6 of the height per character instead of being measured from
            ' the font as in the library. For example, "abcd" at height 2.5 and rotation 0 spans 6
            ' by 2.5 from Position.
            Dim w = Math.Max(1, Txt.Length) * Ht * 0.6
            Dim c = Math.Cos(Rot), s = Math.Sin(Rot)
            Return New List(Of Point3d) From {Pos, New Point3d(Pos.X + w * c, Pos.Y + w * s, Pos.Z),
                New Point3d(Pos.X - Ht * s, Pos.Y + Ht * c, Pos.Z), New Point3d(Pos.X + w * c - Ht * s, Pos.Y + w * s + Ht * c, Pos.Z)}
        End Function
        Friend Overrides Sub Transform(m As Matrix3d)
            Dim x = m.ApplyV(New Vector3d(Math.Cos(Rot), Math.Sin(Rot), 0))
            Ht *= m.ApplyV(New Vector3d(0, 1, 0)).Length
            Pos = m.Apply(Pos)
            Rot = Math.Atan2(x.Y, x.X)
        End Sub
        Friend Overrides Sub Remap(ctx As CloneContext)
            MyBase.Remap(ctx)
            StyleH = ctx.MapStyle(StyleH)
        End Sub
    End Class

    Public Class AttributeDefinition
        Inherits DBText
        Friend TagS As String = ""
        Friend PromptS As String = ""
        Friend Invis, Const1 As Boolean
        Public Sub New()
        End Sub
        Public Property Tag As String
            Get
                Return TagS
            End Get
            Set(value As String)
                Touch() : TagS = value
            End Set
        End Property
        Public Property Prompt As String
            Get
                Return PromptS
            End Get
            Set(value As String)
                Touch() : PromptS = value
            End Set
        End Property
        Public Property Invisible As Boolean
            Get
                Return Invis
            End Get
            Set(value As Boolean)
                Touch() : Invis = value
            End Set
        End Property
        Public Property Constant As Boolean
            Get
                Return Const1
            End Get
            Set(value As Boolean)
                Touch() : Const1 = value
            End Set
        End Property
    End Class

    Public Class AttributeReference
        Inherits DBText
        Friend TagS As String = ""
        Friend Invis As Boolean
        Friend IsMText As Boolean
        Public Sub New()
        End Sub
        Public Property Tag As String
            Get
                Return TagS
            End Get
            Set(value As String)
                Touch() : TagS = value
            End Set
        End Property
        Public Property Invisible As Boolean
            Get
                Return Invis
            End Get
            Set(value As Boolean)
                Touch() : Invis = value
            End Set
        End Property
        Public ReadOnly Property IsMTextAttribute As Boolean
            Get
                Return IsMText
            End Get
        End Property
        Public Property MTextAttributeContent As String
            Get
                Return Txt
            End Get
            Set(value As String)
                TextString = value
            End Set
        End Property
        ''' <summary>Takes tag, text, height, style, layer, colour and visibility of the definition, placed by blockTransform.</summary>
        Public Sub SetAttributeFromBlock(attDef As AttributeDefinition, blockTransform As Matrix3d)
            Touch()
            TagS = attDef.TagS : Txt = attDef.Txt : Ht = attDef.Ht : Rot = attDef.Rot : StyleH = attDef.StyleH
            Lay = attDef.Lay : Col = attDef.Col : LW = attDef.LW : Invis = attDef.Invis : Pos = attDef.Pos
            Transform(blockTransform)
        End Sub
        Friend Overrides Function ExtPoints() As List(Of Point3d)
            Return If(Invis, New List(Of Point3d), MyBase.ExtPoints())
        End Function
    End Class

    Public Class MText
        Inherits Entity
        Friend Loc As Point3d
        Friend Cont As String = ""
        Friend Ht As Double = 2.5
        Friend W As Double
        Friend Rot As Double
        Friend StyleH As Long
        Public Sub New()
        End Sub
        Public Property Location As Point3d
            Get
                Return Loc
            End Get
            Set(value As Point3d)
                Touch() : Loc = value
            End Set
        End Property
        ''' <summary>Raw contents with the format codes.</summary>
        Public Property Contents As String
            Get
                Return Cont
            End Get
            Set(value As String)
                Touch() : Cont = If(value, "")
            End Set
        End Property
        ''' <summary>Plain text (format codes removed, \P as a line break).</summary>
        Public ReadOnly Property Text As String
            Get
                Dim s = Cont.Replace("\\", ChrW(1)).Replace("\{", ChrW(2)).Replace("\}", ChrW(3))
                s = Regex.Replace(s, "\\[PpNn]", vbCrLf)
                s = s.Replace("\~", " ")
                s = Regex.Replace(s, "\\[fFHhWwCcQqTtAapS][^;]*;", "")
                s = Regex.Replace(s, "\\[LlOoKkXx]", "")
                s = s.Replace("{", "").Replace("}", "")
                Return s.Replace(ChrW(1), "\").Replace(ChrW(2), "{").Replace(ChrW(3), "}")
            End Get
        End Property
        Public Property TextHeight As Double
            Get
                Return Ht
            End Get
            Set(value As Double)
                Touch() : Ht = value
            End Set
        End Property
        Public Property Width As Double
            Get
                Return W
            End Get
            Set(value As Double)
                Touch() : W = value
            End Set
        End Property
        Public Property Rotation As Double
            Get
                Return Rot
            End Get
            Set(value As Double)
                Touch() : Rot = value
            End Set
        End Property
        Public Property TextStyleId As ObjectId
            Get
                If Db Is Nothing Then Return ObjectId.Null
                If StyleH = 0 Then Return Db.Styles().Item("Standard")
                Return New ObjectId(Db, StyleH)
            End Get
            Set(value As ObjectId)
                Touch() : StyleH = value.H
            End Set
        End Property
        Friend Overrides Function ExtPoints() As List(Of Point3d)
            Dim lines = Text.Split({vbCrLf}, StringSplitOptions.None)
            ' Size is estimated, not measured from the font as in the library: lines are 1.6
            ' heights apart, each character is 0.6 height wide unless Width is set, and Rotation
            ' is not applied. For example, two lines with the longest of 5 characters, height 2.5
            ' and Width 0 give a box 7.5 wide and 8 high hanging below Location.
            Dim w1 = If(W > 0, W, Math.Max(1, lines.Max(Function(l) l.Length)) * Ht * 0.6)
            Dim h = lines.Length * Ht * 1.6
            Return New List(Of Point3d) From {New Point3d(Loc.X, Loc.Y - h, Loc.Z), New Point3d(Loc.X + w1, Loc.Y, Loc.Z)}
        End Function
        ''' <summary>
        ''' Only height, width and location change here, and Rotation stays as it was, whereas the
        ''' library also turns the text direction with the matrix.
        ''' </summary>
        Friend Overrides Sub Transform(m As Matrix3d)
            Dim f = m.ApplyV(New Vector3d(0, 1, 0)).Length
            Ht *= f : W *= f : Loc = m.Apply(Loc)
        End Sub
        Friend Overrides Sub Remap(ctx As CloneContext)
            MyBase.Remap(ctx)
            StyleH = ctx.MapStyle(StyleH)
        End Sub
    End Class

    Public Class DynamicBlockReferenceProperty
        Private ReadOnly _n As String
        Private ReadOnly _v As Object
        Friend Sub New(n As String, v As Object)
            _n = n : _v = v
        End Sub
        Public ReadOnly Property PropertyName As String
            Get
                Return _n
            End Get
        End Property
        ''' <summary>
        ''' Read-only here, holding a Double when the stored text parses as an invariant-culture
        ''' number and the String otherwise. In the library, the property can be written and carries
        ''' a value of its own type.
        ''' </summary>
        Public ReadOnly Property Value As Object
            Get
                Return _v
            End Get
        End Property
    End Class

    Public Class DynamicBlockReferencePropertyCollection
        Inherits DisposableWrapper
        Implements IEnumerable(Of DynamicBlockReferenceProperty)
        Private ReadOnly _l As New List(Of DynamicBlockReferenceProperty)
        Friend Sub New(names As List(Of String), values As List(Of String))
            For i = 0 To names.Count - 1
                Dim d As Double
                Dim v As Object = values(i)
                If Double.TryParse(values(i), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then v = d
                _l.Add(New DynamicBlockReferenceProperty(names(i), v))
            Next
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return _l.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(i As Integer) As DynamicBlockReferenceProperty
            Get
                Return _l(i)
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator(Of DynamicBlockReferenceProperty) Implements IEnumerable(Of DynamicBlockReferenceProperty).GetEnumerator
            Return _l.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _l.GetEnumerator()
        End Function
    End Class

    Public Class AttributeCollection
        Implements IEnumerable(Of ObjectId)
        Private ReadOnly _br As BlockReference
        Friend Sub New(br As BlockReference)
            _br = br
        End Sub
        Private Function Live() As List(Of ObjectId)
            Return _br.Atts.Where(Function(i) Not i.IsErased).ToList()
        End Function
        Public ReadOnly Property Count As Integer
            Get
                Return Live().Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As ObjectId
            Get
                Return Live()(index)
            End Get
        End Property
        ''' <summary>Makes the attribute resident, owned by the reference (kept pending until the reference is in a drawing).</summary>
        Public Function AppendAttribute(attributeReference As AttributeReference) As ObjectId
            If _br.Db Is Nothing Then
                _br.Pending.Add(attributeReference)
                Return ObjectId.Null
            End If
            _br.Touch()
            Dim id = _br.Db.AddObject(attributeReference, _br)
            _br.Atts.Add(id)
            Return id
        End Function
        Public Function GetEnumerator() As IEnumerator(Of ObjectId) Implements IEnumerable(Of ObjectId).GetEnumerator
            Return Live().GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class BlockReference
        Inherits Entity
        Friend Pos As Point3d
        Friend Scl As New Scale3d(1, 1, 1)
        Friend Rot As Double
        Friend BtrH As Long
        Friend DynH As Long                      ' dynamic definition (0: the block record itself)
        Friend Atts As New List(Of ObjectId)
        Friend DynNames As New List(Of String)   ' dynamic properties: names and values
        Friend DynValues As New List(Of String)
        <Transient> Friend Pending As New List(Of AttributeReference)
        <Transient> Private _btrDb As Database

        Friend Sub New()
        End Sub
        Public Sub New(position As Point3d, blockTableRecord As ObjectId)
            Pos = position : BtrH = blockTableRecord.H : _btrDb = blockTableRecord.Db
        End Sub
        Friend Overrides Sub OnResident()
            For Each a In Pending
                AttributeCollection.AppendAttribute(a)
            Next
            Pending.Clear()
        End Sub
        Private Function Btr(h As Long) As BlockTableRecord
            Dim d = If(Db, _btrDb)
            Return If(d Is Nothing, Nothing, TryCast(d.Find(h), BlockTableRecord))
        End Function
        Public Property Position As Point3d
            Get
                Return Pos
            End Get
            Set(value As Point3d)
                Touch()
                MoveAttributes(Matrix3d.Displacement(value - Pos))
                Pos = value
            End Set
        End Property
        Public Property ScaleFactors As Scale3d
            Get
                Return Scl
            End Get
            Set(value As Scale3d)
                If value.X = 0 OrElse value.Y = 0 OrElse value.Z = 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput, "eInvalidInput: scale 0")
                Touch()
                Dim old = BlockTransform
                Scl = value
                MoveAttributes(BlockTransform * Invert(old))
            End Set
        End Property
        Public Property Rotation As Double
            Get
                Return Rot
            End Get
            Set(value As Double)
                Touch()
                Dim old = BlockTransform
                Rot = value
                MoveAttributes(BlockTransform * Invert(old))
            End Set
        End Property
        Private Shared Function Invert(m As Matrix3d) As Matrix3d
            ' inverse of an insert transform, through its basis
            Dim o = m.Apply(Point3d.Origin)
            Dim x = m.ApplyV(Vector3d.XAxis), y = m.ApplyV(Vector3d.YAxis), z = m.ApplyV(Vector3d.ZAxis)
            Dim sx = x.Length, sy = y.Length, sz = z.Length
            Dim rot = Math.Atan2(x.Y, x.X)
            Dim sgnY = If(x.X * y.Y - x.Y * y.X < 0, -1, 1)
            Dim inv = Matrix3d.FromInsert(Point3d.Origin, New Scale3d(1 / sx, sgnY / sy, 1 / sz), 0) * Matrix3d.Rotation(-rot, Vector3d.ZAxis, Point3d.Origin)
            Return inv * Matrix3d.Displacement(Point3d.Origin - o)
        End Function
        Private Sub MoveAttributes(m As Matrix3d)
            If Db Is Nothing Then Return
            For Each a In Atts
                Dim ar = TryCast(Db.Find(a.H), AttributeReference)
                If ar IsNot Nothing Then ar.Touch() : ar.Transform(m)
            Next
        End Sub
        Public Property BlockTableRecord As ObjectId
            Get
                Dim d = If(Db, _btrDb)
                Return If(d Is Nothing, ObjectId.Null, New ObjectId(d, BtrH))
            End Get
            Set(value As ObjectId)
                Touch() : BtrH = value.H : _btrDb = value.Db
            End Set
        End Property
        Public ReadOnly Property DynamicBlockTableRecord As ObjectId
            Get
                Dim d = If(Db, _btrDb)
                Return If(d Is Nothing, ObjectId.Null, New ObjectId(d, If(DynH <> 0, DynH, BtrH)))
            End Get
        End Property
        Public ReadOnly Property IsDynamicBlock As Boolean
            Get
                Dim b = Btr(If(DynH <> 0, DynH, BtrH))
                Return b IsNot Nothing AndAlso b.IsDynamicBlock
            End Get
        End Property
        ''' <summary>Name of the referenced block record (e.g. "*U12" for a dynamic insert).</summary>
        Public ReadOnly Property Name As String
            Get
                Dim b = Btr(BtrH)
                Return If(b Is Nothing, "", b.Name)
            End Get
        End Property
        Public ReadOnly Property BlockTransform As Matrix3d
            Get
                Return Matrix3d.FromInsert(Pos, Scl, Rot)
            End Get
        End Property
        Public ReadOnly Property AttributeCollection As AttributeCollection
            Get
                Return New AttributeCollection(Me)
            End Get
        End Property
        Public ReadOnly Property DynamicBlockReferencePropertyCollection As DynamicBlockReferencePropertyCollection
            Get
                Return New DynamicBlockReferencePropertyCollection(DynNames, DynValues)
            End Get
        End Property
        ''' <summary>Block contents (attribute definitions left out) placed by BlockTransform, plus the visible attributes.</summary>
        Friend Overrides Function ExtPoints() As List(Of Point3d)
            Dim r As New List(Of Point3d)
            Dim b = Btr(BtrH)
            If b IsNot Nothing Then r.AddRange(b.ContentPoints(BlockTransform, True))
            If Db IsNot Nothing Then
                For Each a In Atts
                    Dim ar = TryCast(Db.Find(a.H), AttributeReference)
                    If ar IsNot Nothing AndAlso Not ar.Erased Then r.AddRange(ar.ExtPoints())
                Next
            End If
            Return r
        End Function
        Friend Overrides Sub Transform(m As Matrix3d)
            Dim old = BlockTransform
            Dim x = m.ApplyV(New Vector3d(Math.Cos(Rot), Math.Sin(Rot), 0))
            Dim y = m.ApplyV(New Vector3d(-Math.Sin(Rot), Math.Cos(Rot), 0))
            Dim mirrored = x.X * y.Y - x.Y * y.X < 0
            Pos = m.Apply(Pos)
            Rot = Math.Atan2(x.Y, x.X)
            Scl = New Scale3d(Scl.X * x.Length, Scl.Y * y.Length * If(mirrored, -1, 1), Scl.Z * m.ApplyV(Vector3d.ZAxis).Length)
            MoveAttributes(BlockTransform * Invert(old))
        End Sub
        ''' <summary>Copies of the block contents placed by BlockTransform (attribute definitions included, attribute references not).</summary>
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            Dim b = Btr(BtrH)
            If b Is Nothing Then Throw New Teigha.Runtime.Exception(ErrorStatus.NotApplicable, "eNotApplicable")
            Dim ctx As New CloneContext(b.Db, b.Db, New IdMapping(), DuplicateRecordCloning.Ignore)
            Dim m = BlockTransform
            For Each i In b.Ents
                Dim e = TryCast(b.Db.Find(i.H), Entity)
                If e Is Nothing OrElse e.Erased Then Continue For
                Dim c = ctx.Entity(e)
                c.Transform(m)
                entitySet.Add(c)
            Next
        End Sub
        Public Overrides Sub [Erase](eraseIt As Boolean)
            MyBase.Erase(eraseIt)
            If Db Is Nothing Then Return
            For Each a In Atts
                Dim ar = Db.Find(a.H)
                If ar IsNot Nothing Then ar.Touch() : ar.Erased = eraseIt
            Next
        End Sub
        Friend Overrides Sub Remap(ctx As CloneContext)
            MyBase.Remap(ctx)
            ' attributes are copied with the reference and appended with it
            For Each a In Atts
                Dim ar = TryCast(ctx.Src.Find(a.H), AttributeReference)
                If ar IsNot Nothing AndAlso Not ar.Erased Then Pending.Add(DirectCast(ctx.Entity(ar), AttributeReference))
            Next
            Atts = New List(Of ObjectId)
            If ctx.Src IsNot ctx.Dst Then
                Dim b = TryCast(ctx.Src.Find(BtrH), BlockTableRecord)
                BtrH = If(b Is Nothing, 0, ctx.Block(b, False).H)
                Dim dn = TryCast(ctx.Src.Find(DynH), BlockTableRecord)
                DynH = If(dn Is Nothing, 0, ctx.Block(dn, False).H)
            End If
            _btrDb = ctx.Dst
        End Sub
    End Class

    ''' <summary>Entities kept as a list of points (their kind is all callers test).</summary>
    Public Class Hatch
        Inherits Entity
        Friend Pattern As String = "SOLID"
        Public Sub New()
        End Sub
        Public ReadOnly Property PatternName As String
            Get
                Return Pattern
            End Get
        End Property
    End Class

    Public Class Solid
        Inherits Entity
        Public Sub New()
        End Sub
        Public Sub New(pointer1 As Point3d, pointer2 As Point3d, pointer3 As Point3d, pointer4 As Point3d)
            Pts.AddRange({pointer1, pointer2, pointer3, pointer4})
        End Sub
    End Class

    Public Class DBPoint
        Inherits Entity
        Public Sub New()
            Pts.Add(Point3d.Origin)
        End Sub
        Public Sub New(position As Point3d)
            Pts.Add(position)
        End Sub
        Public Property Position As Point3d
            Get
                Return Pts(0)
            End Get
            Set(value As Point3d)
                Touch() : Pts(0) = value
            End Set
        End Property
    End Class

    Public Class Wipeout
        Inherits Entity
    End Class
    Public Class Face
        Inherits Entity
    End Class
    Public Class Solid3d
        Inherits Entity
    End Class
    Public Class Surface
        Inherits Entity
    End Class
    Public Class Spline
        Inherits Curve
    End Class
    Public Class Polyline2d
        Inherits Curve
        ''' <summary>
        ''' There is no closed flag or bulge here, so the result is always an open chain of Lines.
        ''' The library adds the closing segment for a closed polyline and gives arcs for bulged
        ''' segments.
        ''' </summary>
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            For Each l In LinesOf(False)
                entitySet.Add(l)
            Next
        End Sub
    End Class
    Public Class Polyline3d
        Inherits Curve
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            For Each l In LinesOf(False)
                entitySet.Add(l)
            Next
        End Sub
    End Class
    ''' <summary>Meshes explode into 3D faces of up to four consecutive points.</summary>
    Public Class PolyFaceMesh
        Inherits Entity
        ''' <summary>
        ''' Points are grouped four at a time in order, with the last group possibly shorter,
        ''' whereas the library builds each face from the mesh's own face records. For example, 10
        ''' points give faces of 4, 4 and 2 points.
        ''' </summary>
        Public Overrides Sub Explode(entitySet As DBObjectCollection)
            For i = 0 To Pts.Count - 1 Step 4
                Dim f = Copy(New Face())
                f.Pts.AddRange(Pts.Skip(i).Take(4))
                entitySet.Add(f)
            Next
        End Sub
    End Class
    Public Class SubDMesh
        Inherits PolyFaceMesh
    End Class

    Public MustInherit Class Dimension
        Inherits Entity
        Friend ClrD As Color = Color.FromColorIndex(ColorMethod.ByBlock, 0)
        Friend ClrE As Color = Color.FromColorIndex(ColorMethod.ByBlock, 0)
        Friend ClrT As Color = Color.FromColorIndex(ColorMethod.ByBlock, 0)
        Public Property Dimclrd As Color
            Get
                Return ClrD
            End Get
            Set(value As Color)
                Touch() : ClrD = value
            End Set
        End Property
        Public Property Dimclre As Color
            Get
                Return ClrE
            End Get
            Set(value As Color)
                Touch() : ClrE = value
            End Set
        End Property
        Public Property Dimclrt As Color
            Get
                Return ClrT
            End Get
            Set(value As Color)
                Touch() : ClrT = value
            End Set
        End Property
    End Class
    Public Class RotatedDimension
        Inherits Dimension
    End Class
    Public Class AlignedDimension
        Inherits Dimension
    End Class

    ''' <summary>Paper-space viewport: paper centre and size, model view centre and height.</summary>
    Public Class Viewport
        Inherits Entity
        Friend CenterP As Point3d
        Friend W As Double = 100
        Friend Ht As Double = 100
        Friend VCenter As Point2d
        Friend VHeight As Double      ' 0: the paper height (scale 1)
        Friend Lck As Boolean
        Public Sub New()
        End Sub
        ''' <summary>1-based rank among the viewports of its layout (1 = the overall paper viewport).</summary>
        Public ReadOnly Property Number As Integer
            Get
                Dim owner = If(Db Is Nothing, Nothing, TryCast(Db.Find(OwnerH), BlockTableRecord))
                If owner Is Nothing Then Return -1
                Dim n = 0
                For Each i In owner.Ents
                    If TypeOf Db.Find(i.H) Is Viewport AndAlso Not i.IsErased Then n += 1
                    If i.H = H Then Return n
                Next
                Return -1
            End Get
        End Property
        Public Property CenterPoint As Point3d
            Get
                Return CenterP
            End Get
            Set(value As Point3d)
                Touch() : CenterP = value
            End Set
        End Property
        Public Property Width As Double
            Get
                Return W
            End Get
            Set(value As Double)
                Touch() : W = value
            End Set
        End Property
        Public Property Height As Double
            Get
                Return Ht
            End Get
            Set(value As Double)
                Touch() : Ht = value
            End Set
        End Property
        Public Property ViewCenter As Point2d
            Get
                Return VCenter
            End Get
            Set(value As Point2d)
                Touch() : VCenter = value
            End Set
        End Property
        Public Property ViewHeight As Double
            Get
                Return If(VHeight = 0, Ht, VHeight)
            End Get
            Set(value As Double)
                Touch() : VHeight = value
            End Set
        End Property
        ''' <summary>Paper units per model unit (Height / ViewHeight).</summary>
        Public Property CustomScale As Double
            Get
                Return If(ViewHeight = 0, 1, Ht / ViewHeight)
            End Get
            Set(value As Double)
                If value <= 0 Then Throw New Teigha.Runtime.Exception(ErrorStatus.InvalidInput, "eInvalidInput: scale")
                Touch() : VHeight = Ht / value
            End Set
        End Property
        Public Property Locked As Boolean
            Get
                Return Lck
            End Get
            Set(value As Boolean)
                Touch() : Lck = value
            End Set
        End Property
        Friend Overrides Function ExtPoints() As List(Of Point3d)
            Return New List(Of Point3d) From {New Point3d(CenterP.X - W / 2, CenterP.Y - Ht / 2, 0), New Point3d(CenterP.X + W / 2, CenterP.Y + Ht / 2, 0)}
        End Function
        Friend Overrides Sub Transform(m As Matrix3d)
            Dim f = m.ApplyV(Vector3d.XAxis).Length
            CenterP = m.Apply(CenterP) : W *= f : Ht *= f
        End Sub
    End Class

End Namespace
