' Stand-in for Teigha: object state copies (transactions, cloning) and the stand-in's own
' plain text drawing file described at the top of Database.vb (not the DWG format), plus DXF output.
Imports System.Globalization
Imports System.Reflection
Imports Teigha.Geometry
Imports Teigha.Colors

Namespace Teigha.DatabaseServices

    ''' <summary>Marks a field that is not written to the drawing file.</summary>
    <AttributeUsage(AttributeTargets.Field)>
    Friend NotInheritable Class TransientAttribute
        Inherits Attribute
    End Class

    Friend NotInheritable Class Store
        Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        Private Shared Iterator Function Fields(t As Type) As IEnumerable(Of FieldInfo)
            Do While t IsNot Nothing AndAlso t IsNot GetType(Teigha.Runtime.RXObject)
                For Each f In t.GetFields(Flags)
                    Yield f
                Next
                t = t.BaseType
            Loop
        End Function

        Private Shared Function CopyValue(v As Object) As Object
            If v Is Nothing Then Return Nothing
            Dim t = v.GetType()
            If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(List(Of )) Then Return Activator.CreateInstance(t, v)
            Return v
        End Function

        ''' <summary>Copies every field (lists copied) from src to dst.</summary>
        Friend Shared Sub CopyState(src As DBObject, dst As DBObject)
            For Each f In Fields(src.GetType())
                f.SetValue(dst, CopyValue(f.GetValue(src)))
            Next
        End Sub

        Friend Shared Sub CopyFieldsOf(t As Type, src As Object, dst As Object, exclude As String())
            For Each f In t.GetFields(Flags)
                If exclude IsNot Nothing AndAlso exclude.Contains(f.Name) Then Continue For
                f.SetValue(dst, CopyValue(f.GetValue(src)))
            Next
        End Sub

        Friend Shared Function CloneState(o As DBObject) As DBObject
            Dim c = DirectCast(System.Runtime.Serialization.FormatterServices.GetUninitializedObject(o.GetType()), DBObject)
            CopyState(o, c)
            Return c
        End Function

        ''' <summary>Non-resident copy of an object (no database, handle or owner).</summary>
        Friend Shared Function CloneObject(o As DBObject) As DBObject
            Dim c = CloneState(o)
            c.Db = Nothing : c.H = 0 : c.OwnerH = 0 : c.Erased = False
            Dim br = TryCast(c, BlockReference)
            If br IsNot Nothing Then br.Pending = New List(Of AttributeReference)
            Return c
        End Function

        ' ---------------- text file ----------------
        Friend Shared Function Esc(s As String) As String
            If s Is Nothing Then Return "~"
            Return s.Replace("%", "%25").Replace(vbTab, "%09").Replace(vbLf, "%0A").Replace(vbCr, "%0D").Replace(",", "%2C").
                Replace(";", "%3B").Replace(":", "%3A").Replace("=", "%3D").Replace("~", "%7E")
        End Function
        Friend Shared Function Unesc(s As String) As String
            If s = "~" Then Return Nothing
            Return Uri.UnescapeDataString(s)
        End Function
        Private Shared Function D(x As Double) As String
            Return x.ToString("R", Inv)
        End Function
        Private Shared Function P(s As String) As Double()
            Return s.Split(","c).Select(Function(x) Double.Parse(x, Inv)).ToArray()
        End Function

        Private Shared Function Enc(v As Object, t As Type) As String
            If t Is GetType(String) Then Return Esc(CStr(v))
            If v Is Nothing Then Return "~"
            If t Is GetType(Double) Then Return D(CDbl(v))
            If t.IsEnum Then Return Convert.ToInt64(v).ToString(Inv)
            If t Is GetType(Long) Then Return CLng(v).ToString("X")
            If t.IsPrimitive Then Return Convert.ToString(v, Inv)
            If t Is GetType(Point3d) Then Dim q = DirectCast(v, Point3d) : Return D(q.X) & "," & D(q.Y) & "," & D(q.Z)
            If t Is GetType(Vector3d) Then Dim q = DirectCast(v, Vector3d) : Return D(q.X) & "," & D(q.Y) & "," & D(q.Z)
            If t Is GetType(Scale3d) Then Dim q = DirectCast(v, Scale3d) : Return D(q.X) & "," & D(q.Y) & "," & D(q.Z)
            If t Is GetType(Point2d) Then Dim q = DirectCast(v, Point2d) : Return D(q.X) & "," & D(q.Y)
            If t Is GetType(ObjectId) Then Return DirectCast(v, ObjectId).H.ToString("X")
            If t Is GetType(Color) Then Return DirectCast(v, Color).Encode()
            If t Is GetType(TypedValue) Then
                Dim tv = DirectCast(v, TypedValue)
                Dim k = "S", s As String
                Select Case True
                    Case TypeOf tv.Value Is Double : k = "D" : s = D(CDbl(tv.Value))
                    Case TypeOf tv.Value Is Integer : k = "I" : s = CStr(tv.Value)
                    Case TypeOf tv.Value Is Short : k = "H" : s = CStr(tv.Value)
                    Case TypeOf tv.Value Is Long : k = "L" : s = CStr(tv.Value)
                    Case TypeOf tv.Value Is Point3d : k = "P" : s = Enc(tv.Value, GetType(Point3d))
                    Case tv.Value Is Nothing : k = "N" : s = ""
                    Case Else : s = Convert.ToString(tv.Value, Inv)
                End Select
                Return tv.TypeCode & ";" & k & ";" & Esc(s)
            End If
            If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(List(Of )) Then
                Dim it = t.GetGenericArguments()(0)
                Dim items = DirectCast(v, IEnumerable).Cast(Of Object)().Select(Function(x) Esc(Enc(x, it))).ToList()
                Return items.Count & ":" & String.Join(",", items)
            End If
            Return Nothing
        End Function

        Private Shared Function Dec(s As String, t As Type, db As Database) As Object
            If t Is GetType(String) Then Return Unesc(s)
            If s = "~" Then Return Nothing
            If t Is GetType(Double) Then Return Double.Parse(s, Inv)
            If t.IsEnum Then Return [Enum].ToObject(t, Long.Parse(s, Inv))
            If t Is GetType(Long) Then Return Convert.ToInt64(s, 16)
            If t.IsPrimitive Then Return Convert.ChangeType(s, t, Inv)
            If t Is GetType(Point3d) Then Dim a = P(s) : Return New Point3d(a(0), a(1), a(2))
            If t Is GetType(Vector3d) Then Dim a = P(s) : Return New Vector3d(a(0), a(1), a(2))
            If t Is GetType(Scale3d) Then Dim a = P(s) : Return New Scale3d(a(0), a(1), a(2))
            If t Is GetType(Point2d) Then Dim a = P(s) : Return New Point2d(a(0), a(1))
            If t Is GetType(ObjectId) Then Return New ObjectId(db, Convert.ToInt64(s, 16))
            If t Is GetType(Color) Then Return Color.Decode(s)
            If t Is GetType(TypedValue) Then
                Dim parts = s.Split(";"c)
                Dim v = Unesc(parts(2))
                Dim o As Object = v
                Select Case parts(1)
                    Case "D" : o = Double.Parse(v, Inv)
                    Case "I" : o = Integer.Parse(v, Inv)
                    Case "H" : o = Short.Parse(v, Inv)
                    Case "L" : o = Long.Parse(v, Inv)
                    Case "P" : o = Dec(v, GetType(Point3d), db)
                    Case "N" : o = Nothing
                End Select
                Return New TypedValue(Integer.Parse(parts(0), Inv), o)
            End If
            If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(List(Of )) Then
                Dim it = t.GetGenericArguments()(0)
                Dim l = DirectCast(Activator.CreateInstance(t), IList)
                Dim i = s.IndexOf(":"c)
                Dim n = Integer.Parse(s.Substring(0, i), Inv)
                If n > 0 Then
                    For Each x In s.Substring(i + 1).Split(","c)
                        l.Add(Dec(Unesc(x), it, db))
                    Next
                End If
                Return l
            End If
            Return Nothing
        End Function

        Private Shared Iterator Function Header(db As Database) As IEnumerable(Of KeyValuePair(Of String, String))
            For Each n In {"NextH", "HBlocks", "HLayers", "HStyles", "HLinetypes", "HDimStyles", "HVports", "HNod", "HLayouts", "HActiveVport"}
                Yield New KeyValuePair(Of String, String)(n, CLng(GetType(Database).GetField(n, Flags).GetValue(db)).ToString("X"))
            Next
        End Function

        Friend Shared Function Save(db As Database) As List(Of String)
            Dim r As New List(Of String) From {"TDSTANDIN" & vbTab & "1"}
            Dim h = String.Join(vbTab, Header(db).Select(Function(kv) kv.Key & "=" & kv.Value))
            r.Add("DB" & vbTab & h & vbTab & "CurLayout=" & Esc(db.CurLayout) & vbTab & "CLayer=" & Esc(db.CLayer) & vbTab & "Version=" & CInt(db.Version))
            For Each kv In db.Objs.OrderBy(Function(x) x.Key)
                Dim o = kv.Value
                If o.Erased Then Continue For
                Dim sb As New Text.StringBuilder()
                sb.Append(kv.Key.ToString("X")).Append(vbTab).Append(o.GetType().Name)
                For Each f In Fields(o.GetType())
                    If f.IsDefined(GetType(TransientAttribute), False) Then Continue For
                    Dim s = Enc(f.GetValue(o), f.FieldType)
                    If s Is Nothing Then Continue For
                    sb.Append(vbTab).Append(f.Name).Append("=").Append(s)
                Next
                r.Add(sb.ToString())
            Next
            Return r
        End Function

        Friend Shared Sub Load(db As Database, lines As String())
            If lines.Length < 2 OrElse Not lines(0).StartsWith("TDSTANDIN") OrElse Not lines(1).StartsWith("DB" & vbTab) Then
                Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput, "eNotDrawing: not a drawing of the Teigha stand-in")
            End If
            Dim objs As New Dictionary(Of Long, DBObject)
            Dim asm = GetType(Database).Assembly
            For li = 2 To lines.Length - 1
                If lines(li).Trim() = "" Then Continue For
                Dim parts = lines(li).Split(ChrW(9))
                Dim t = asm.GetType("Teigha.DatabaseServices." & parts(1))
                If t Is Nothing OrElse Not GetType(DBObject).IsAssignableFrom(t) Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput, "Unknown class " & parts(1))
                Dim o = DirectCast(Activator.CreateInstance(t, True), DBObject)
                o.H = Convert.ToInt64(parts(0), 16)
                o.Db = db
                Dim all = Fields(t).ToList()
                For i = 2 To parts.Length - 1
                    Dim k = parts(i).IndexOf("="c)
                    Dim name = parts(i).Substring(0, k)
                    Dim f = all.FirstOrDefault(Function(x) x.Name = name)
                    If f IsNot Nothing Then f.SetValue(o, Dec(parts(i).Substring(k + 1), f.FieldType, db))
                Next
                objs(o.H) = o
            Next
            db.Txs.Clear()
            db.Objs = objs
            For Each kv In lines(1).Split(ChrW(9)).Skip(1).Select(Function(x) x.Split({"="c}, 2))
                Select Case kv(0)
                    Case "CurLayout" : db.CurLayout = Unesc(kv(1))
                    Case "CLayer" : db.CLayer = Unesc(kv(1))
                    Case "Version" : db.Version = CType(CInt(kv(1)), DwgVersion)
                    Case Else : GetType(Database).GetField(kv(0), Flags)?.SetValue(db, Convert.ToInt64(kv(1), 16))
                End Select
            Next
            ' references to objects that are not in the file are dropped
            For Each o In objs.Values
                Dim dd = TryCast(o, DBDictionary)
                If dd IsNot Nothing Then
                    For i = dd.Vals.Count - 1 To 0 Step -1
                        If Not objs.ContainsKey(dd.Vals(i).H) Then dd.Vals.RemoveAt(i) : dd.Keys.RemoveAt(i)
                    Next
                    Continue For
                End If
                For Each f In Fields(o.GetType())
                    Dim l = TryCast(f.GetValue(o), List(Of ObjectId))
                    If l IsNot Nothing Then l.RemoveAll(Function(x) Not objs.ContainsKey(x.H))
                Next
            Next
        End Sub
    End Class

    ''' <summary>Plain ASCII DXF (R12-like) of the layers, block definitions and model space entities.</summary>
    Friend NotInheritable Class Dxf
        Private Shared _prec As Integer
        Private Shared Function N(x As Double) As String
            Return Math.Round(x, Math.Min(15, Math.Max(0, _prec))).ToString("0.###############", CultureInfo.InvariantCulture)
        End Function
        Private Shared Sub G(r As List(Of String), code As Integer, v As String)
            r.Add(code.ToString().PadLeft(3)) : r.Add(If(v, ""))
        End Sub
        Private Shared Sub Pt(r As List(Of String), baseCode As Integer, p As Point3d)
            G(r, baseCode, N(p.X)) : G(r, baseCode + 10, N(p.Y)) : G(r, baseCode + 20, N(p.Z))
        End Sub
        Private Shared Sub Ent(r As List(Of String), db As Database, e As Entity)
            Dim head = Sub(kind As String)
                           G(r, 0, kind) : G(r, 5, e.Handle.ToString()) : G(r, 8, e.Layer)
                           If Not e.Color.IsByLayer Then G(r, 62, e.Color.ColorIndex.ToString())
                       End Sub
            Select Case True
                Case TypeOf e Is Line
                    Dim l = DirectCast(e, Line) : head("LINE") : Pt(r, 10, l.StartPoint) : Pt(r, 11, l.EndPoint)
                Case TypeOf e Is Circle
                    Dim c = DirectCast(e, Circle) : head("CIRCLE") : Pt(r, 10, c.Center) : G(r, 40, N(c.Radius))
                Case TypeOf e Is Polyline
                    Dim p = DirectCast(e, Polyline) : head("LWPOLYLINE") : G(r, 90, p.NumberOfVertices.ToString()) : G(r, 70, If(p.Closed, "1", "0"))
                    For i = 0 To p.NumberOfVertices - 1
                        G(r, 10, N(p.V(i).X)) : G(r, 20, N(p.V(i).Y))
                        If p.Bulges(i) <> 0 Then G(r, 42, N(p.Bulges(i)))
                    Next
                Case TypeOf e Is AttributeDefinition
                    Dim t = DirectCast(e, AttributeDefinition) : head("ATTDEF") : Pt(r, 10, t.Position) : G(r, 40, N(t.Height)) : G(r, 1, t.TextString)
                    G(r, 3, t.Prompt) : G(r, 2, t.Tag) : G(r, 70, If(t.Invisible, "1", "0"))
                Case TypeOf e Is AttributeReference
                    Dim t = DirectCast(e, AttributeReference) : head("ATTRIB") : Pt(r, 10, t.Position) : G(r, 40, N(t.Height)) : G(r, 1, t.TextString)
                    G(r, 2, t.Tag) : G(r, 70, If(t.Invisible, "1", "0"))
                Case TypeOf e Is DBText
                    Dim t = DirectCast(e, DBText) : head("TEXT") : Pt(r, 10, t.Position) : G(r, 40, N(t.Height)) : G(r, 1, t.TextString)
                    If t.Rotation <> 0 Then G(r, 50, N(t.Rotation * 180 / Math.PI))
                Case TypeOf e Is MText
                    Dim t = DirectCast(e, MText) : head("MTEXT") : Pt(r, 10, t.Location) : G(r, 40, N(t.TextHeight)) : G(r, 1, t.Contents)
                Case TypeOf e Is DBPoint
                    head("POINT") : Pt(r, 10, DirectCast(e, DBPoint).Position)
                Case TypeOf e Is BlockReference
                    Dim b = DirectCast(e, BlockReference)
                    Dim atts = b.Atts.Select(Function(i) TryCast(db.Find(i.H), AttributeReference)).Where(Function(a) a IsNot Nothing AndAlso Not a.Erased).ToList()
                    head("INSERT") : If atts.Count > 0 Then G(r, 66, "1")
                    G(r, 2, b.Name) : Pt(r, 10, b.Position)
                    G(r, 41, N(b.ScaleFactors.X)) : G(r, 42, N(b.ScaleFactors.Y)) : G(r, 43, N(b.ScaleFactors.Z)) : G(r, 50, N(b.Rotation * 180 / Math.PI))
                    If atts.Count > 0 Then
                        For Each a In atts
                            Ent(r, db, a)
                        Next
                        G(r, 0, "SEQEND") : G(r, 8, e.Layer)
                    End If
                Case TypeOf e Is Solid
                    head("SOLID")
                    For i = 0 To Math.Min(3, e.Pts.Count - 1)
                        Pt(r, 10 + i, e.Pts(i))
                    Next
                Case Else
                    ' other kinds: their outline as a polyline of their points
                    Dim pts = e.ExtPoints()
                    If pts.Count = 0 Then Return
                    head("POLYLINE") : G(r, 66, "1") : G(r, 70, "8")
                    For Each q In pts
                        G(r, 0, "VERTEX") : G(r, 8, e.Layer) : Pt(r, 10, q) : G(r, 70, "32")
                    Next
                    G(r, 0, "SEQEND") : G(r, 8, e.Layer)
            End Select
        End Sub

        Friend Shared Function Write(db As Database, precision As Integer) As List(Of String)
            _prec = precision
            Dim r As New List(Of String)
            ' The header always declares AC1009, the R12 format, whatever db.Version holds,
            ' whereas Teigha writes DXF in the drawing version it is asked for.
            G(r, 0, "SECTION") : G(r, 2, "HEADER") : G(r, 9, "$ACADVER") : G(r, 1, "AC1009") : G(r, 9, "$HANDLING") : G(r, 70, "1") : G(r, 0, "ENDSEC")
            G(r, 0, "SECTION") : G(r, 2, "TABLES") : G(r, 0, "TABLE") : G(r, 2, "LAYER") : G(r, 70, db.Layers().Recs.Count.ToString())
            For Each id In db.Layers().Recs
                Dim l = TryCast(db.Find(id.H), LayerTableRecord)
                If l Is Nothing OrElse l.Erased Then Continue For
                G(r, 0, "LAYER") : G(r, 2, l.Name) : G(r, 70, If(l.IsFrozen, "1", "0"))
                ' The linetype is always written as CONTINUOUS, ignoring the layer's own linetype,
                ' which Teigha would write instead.
                G(r, 62, If(l.IsOff, -l.Color.ColorIndex, l.Color.ColorIndex).ToString()) : G(r, 6, "CONTINUOUS")
            Next
            G(r, 0, "ENDTAB") : G(r, 0, "ENDSEC")
            G(r, 0, "SECTION") : G(r, 2, "BLOCKS")
            Dim ms As BlockTableRecord = Nothing
            For Each id In db.Blocks().Recs
                Dim b = TryCast(db.Find(id.H), BlockTableRecord)
                If b Is Nothing OrElse b.Erased Then Continue For
                If String.Equals(b.Name, BlockTableRecord.ModelSpace, StringComparison.OrdinalIgnoreCase) Then ms = b : Continue For
                ' Layout blocks are skipped here, and only model space entities reach the ENTITIES
                ' section, so paper space content is lost, whereas Teigha's DXF output keeps it.
                If b.IsLayout Then Continue For
                G(r, 0, "BLOCK") : G(r, 8, "0") : G(r, 2, b.Name) : G(r, 70, If(b.HasAttributeDefinitions, "2", "0")) : Pt(r, 10, Point3d.Origin)
                For Each i In b.Ents
                    Dim e = TryCast(db.Find(i.H), Entity)
                    If e IsNot Nothing AndAlso Not e.Erased Then Ent(r, db, e)
                Next
                G(r, 0, "ENDBLK") : G(r, 8, "0")
            Next
            G(r, 0, "ENDSEC")
            G(r, 0, "SECTION") : G(r, 2, "ENTITIES")
            If ms IsNot Nothing Then
                For Each i In ms.Ents
                    Dim e = TryCast(db.Find(i.H), Entity)
                    If e IsNot Nothing AndAlso Not e.Erased Then Ent(r, db, e)
                Next
            End If
            G(r, 0, "ENDSEC") : G(r, 0, "EOF")
            Return r
        End Function
    End Class

End Namespace
