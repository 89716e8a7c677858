' Stand-in for Teigha's renderer (the GraphicsSystem devices and views, which are not rebuilt here):
' a plain renderer that paints the entities of a space (lines, polylines, circles, texts, attributes,
' point lists, block references with their contents, viewports of a paper space) for a view rectangle
' onto a System.Drawing surface, and finds the block reference under a point. Usage: /work/notes/renderer_api.md.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Teigha.Geometry
Imports Teigha.DatabaseServices

Namespace Teigha.GraphicsSystem

    Public Class PlainRenderer

        ''' <summary>Passage du dessin à l'écran : la vue est centrée dans la cible, à l'échelle qui la fait tenir entière.</summary>
        Private Class Ecran
            Public Cx, Cy, Ex, Ey, S As Double
            Public Sub New(view As Extents3d, target As Rectangle)
                Dim w = Math.Max(view.MaxPoint.X - view.MinPoint.X, 0.000001), h = Math.Max(view.MaxPoint.Y - view.MinPoint.Y, 0.000001)
                S = Math.Min(target.Width / w, target.Height / h)
                Cx = (view.MinPoint.X + view.MaxPoint.X) / 2 : Cy = (view.MinPoint.Y + view.MaxPoint.Y) / 2
                Ex = target.X + target.Width / 2.0 : Ey = target.Y + target.Height / 2.0
            End Sub
            Public Function P(x As Double, y As Double) As PointF
                Return New PointF(CSng(Ex + (x - Cx) * S), CSng(Ey - (y - Cy) * S))
            End Function
            Public Function P(pt As Point3d) As PointF
                Return P(pt.X, pt.Y)
            End Function
            Public Function Monde(pt As Point) As Point3d
                Return New Point3d(Cx + (pt.X - Ex) / S, Cy - (pt.Y - Ey) / S, 0)
            End Function
        End Class

        ''' <summary>Paints the entities of the space record spaceId seen through view into target (the background is left as it is).</summary>
        Public Shared Sub Draw(g As Graphics, spaceId As ObjectId, view As Extents3d, target As Rectangle)
            Dim space = TryCast(If(spaceId.IsNull, Nothing, spaceId.Db.Find(spaceId.H)), BlockTableRecord)
            If space Is Nothing OrElse target.Width <= 0 OrElse target.Height <= 0 Then Return
            Dim etat = g.Save()
            g.SetClip(target, CombineMode.Intersect)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dessiner_Bloc(g, New Ecran(view, target), space, Matrix3d.Identity, Nothing, 0)
            g.Restore(etat)
        End Sub

        ''' <summary>The block reference of the space whose extents hold the pixel pt (the smallest one), ObjectId.Null when none.</summary>
        Public Shared Function HitTest(spaceId As ObjectId, view As Extents3d, target As Rectangle, pt As Point) As ObjectId
            Dim space = TryCast(If(spaceId.IsNull, Nothing, spaceId.Db.Find(spaceId.H)), BlockTableRecord)
            If space Is Nothing Then Return ObjectId.Null
            Dim ec As New Ecran(view, target)
            Dim m = ec.Monde(pt)
            Dim tol = 3 / ec.S ' 3 pixels
            Dim trouve = ObjectId.Null, aire = Double.MaxValue
            For Each i In space.Ents
                Dim br = TryCast(space.Db.Find(i.H), BlockReference)
                If br Is Nothing OrElse br.Erased OrElse Not Visible(br) Then Continue For
                Dim b = br.Bounds
                If Not b.HasValue Then Continue For
                Dim a = b.Value.MinPoint, c = b.Value.MaxPoint
                If m.X < a.X - tol OrElse m.X > c.X + tol OrElse m.Y < a.Y - tol OrElse m.Y > c.Y + tol Then Continue For
                Dim s = (c.X - a.X) * (c.Y - a.Y)
                If s < aire Then aire = s : trouve = br.ObjectId
            Next
            Return trouve
        End Function

        ''' <summary>Extents of the contents of the space record (Nothing when it is empty).</summary>
        Public Shared Function Extents(spaceId As ObjectId) As Extents3d?
            Dim space = TryCast(If(spaceId.IsNull, Nothing, spaceId.Db.Find(spaceId.H)), BlockTableRecord)
            Return If(space Is Nothing, Nothing, space.Bounds)
        End Function

        Private Shared Function Visible(e As Entity) As Boolean
            If e.Db Is Nothing Then Return True
            Dim l = TryCast(e.Db.Layers().Find(e.Lay), LayerTableRecord)
            Return l Is Nothing OrElse Not (l.Off OrElse l.Frozen)
        End Function

        ''' <summary>Couleur d'affichage : ByLayer = couleur du calque, ByBlock = celle de la référence ; le blanc (ACI 7) est dessiné en noir.</summary>
        Private Shared Function Couleur(e As Entity, parent As Entity) As Color
            Dim c = e.Col
            Dim lay = e.Lay
            If parent IsNot Nothing AndAlso lay = "0" Then lay = parent.Lay
            If c.IsByBlock Then c = If(parent Is Nothing, Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, 7), parent.Col)
            If c.IsByLayer AndAlso e.Db IsNot Nothing Then
                Dim l = TryCast(e.Db.Layers().Find(lay), LayerTableRecord)
                c = If(l Is Nothing, Teigha.Colors.Color.FromColorIndex(Teigha.Colors.ColorMethod.ByAci, 7), l.Col)
            End If
            If c.IsByLayer OrElse c.IsByBlock Then Return Color.Black
            Dim r = c.ColorValue
            If r.R = 255 AndAlso r.G = 255 AndAlso r.B = 255 Then Return Color.Black
            Return r
        End Function

        Private Shared Sub Dessiner_Bloc(g As Graphics, ec As Ecran, btr As BlockTableRecord, m As Matrix3d, parent As BlockReference, profondeur As Integer)
            If profondeur > 16 Then Return
            For Each i In btr.Ents
                Dim e = TryCast(btr.Db.Find(i.H), Entity)
                If e Is Nothing OrElse e.Erased OrElse Not Visible(e) Then Continue For
                ' les définitions d'attributs ne se voient pas dans les références
                If parent IsNot Nothing AndAlso TypeOf e Is AttributeDefinition Then Continue For
                Dessiner(g, ec, e, m, parent, profondeur)
            Next
        End Sub

        Private Shared Sub Dessiner(g As Graphics, ec As Ecran, e As Entity, m As Matrix3d, parent As BlockReference, profondeur As Integer)
            Dim col = Couleur(e, parent)
            Using stylo As New Pen(col, 1)
                Select Case True
                    Case TypeOf e Is Line
                        Dim l = DirectCast(e, Line)
                        g.DrawLine(stylo, ec.P(m.Apply(l.P1)), ec.P(m.Apply(l.P2)))
                    Case TypeOf e Is Circle
                        Dim c = DirectCast(e, Circle)
                        Dim ctr = ec.P(m.Apply(c.C))
                        Dim r = CSng(c.R * m.ApplyV(Vector3d.XAxis).Length * ec.S)
                        g.DrawEllipse(stylo, ctr.X - r, ctr.Y - r, 2 * r, 2 * r)
                    Case TypeOf e Is Polyline
                        Dim pl = DirectCast(e, Polyline)
                        Dim pts = Points_Polyligne(pl).Select(Function(p) ec.P(m.Apply(p))).ToArray()
                        If pts.Length >= 2 Then
                            If pl.IsClosed Then g.DrawPolygon(stylo, pts) Else g.DrawLines(stylo, pts)
                        End If
                    Case TypeOf e Is DBText
                        Dim t = DirectCast(e, DBText)
                        If TypeOf t Is AttributeReference AndAlso DirectCast(t, AttributeReference).Invis Then Exit Select
                        Dim texte = If(TypeOf t Is AttributeDefinition, DirectCast(t, AttributeDefinition).TagS, t.Txt)
                        Texte_Ecran(g, ec, {texte}, m, t.Pos, t.Ht, t.Rot, col, False)
                    Case TypeOf e Is MText
                        Dim t = DirectCast(e, MText)
                        Texte_Ecran(g, ec, t.Text.Split({vbCrLf}, StringSplitOptions.None), m, t.Loc, t.Ht, t.Rot, col, True)
                    Case TypeOf e Is BlockReference
                        Dim br = DirectCast(e, BlockReference)
                        Dim def = TryCast(e.Db.Find(br.BtrH), BlockTableRecord)
                        If def IsNot Nothing Then Dessiner_Bloc(g, ec, def, m * br.BlockTransform, br, profondeur + 1)
                        ' les attributs sont déjà placés dans l'espace de la référence
                        For Each a In br.Atts
                            Dim ar = TryCast(e.Db.Find(a.H), AttributeReference)
                            If ar IsNot Nothing AndAlso Not ar.Erased AndAlso Visible(ar) Then Dessiner(g, ec, ar, m, br, profondeur)
                        Next
                    Case TypeOf e Is Viewport
                        Dessiner_Fenetre(g, ec, DirectCast(e, Viewport), m, stylo)
                    Case TypeOf e Is DBPoint
                        Dim p = ec.P(m.Apply(e.Pts(0)))
                        g.DrawRectangle(stylo, p.X - 1, p.Y - 1, 2, 2)
                    Case Else
                        ' entités gardées comme une liste de points (solides, hachures, faces...) : leur contour
                        Dim pts = e.Pts.Select(Function(p) ec.P(m.Apply(p))).ToArray()
                        ' Solids and hatches are only outlined here with a one-pixel pen, whereas
                        ' the Teigha graphics system paints solids and hatches filled.
                        If pts.Length >= 2 Then g.DrawPolygon(stylo, pts)
                End Select
            End Using
        End Sub

        ''' <summary>Sommets d'une polyligne, les arcs (bulges) remplacés par des segments.</summary>
        Private Shared Function Points_Polyligne(pl As Polyline) As List(Of Point3d)
            Dim r As New List(Of Point3d)
            Dim n = pl.V.Count
            For i = 0 To n - 1
                Dim a = pl.V(i)
                r.Add(New Point3d(a.X, a.Y, pl.Elev))
                Dim bulge = If(i < pl.Bulges.Count, pl.Bulges(i), 0)
                If bulge = 0 OrElse (i = n - 1 AndAlso Not pl.IsClosed) Then Continue For
                Dim b = pl.V((i + 1) Mod n)
                Dim ang = 4 * Math.Atan(bulge)
                Dim dx = b.X - a.X, dy = b.Y - a.Y
                Dim corde = Math.Sqrt(dx * dx + dy * dy)
                If corde = 0 Then Continue For
                Dim rayon = corde / (2 * Math.Sin(ang / 2))
                Dim mx = (a.X + b.X) / 2, my = (a.Y + b.Y) / 2
                Dim d = rayon * Math.Cos(ang / 2)
                Dim cx = mx - dy / corde * d, cy = my + dx / corde * d
                Dim a0 = Math.Atan2(a.Y - cy, a.X - cx)
                For k = 1 To 15
                    Dim t = a0 + ang * k / 16
                    r.Add(New Point3d(cx + Math.Abs(rayon) * Math.Cos(t), cy + Math.Abs(rayon) * Math.Sin(t), pl.Elev))
                Next
            Next
            Return r
        End Function

        Private Shared Sub Texte_Ecran(g As Graphics, ec As Ecran, lignes As String(), m As Matrix3d, pos As Point3d, ht As Double, rot As Double, col As Color, depuisLeHaut As Boolean)
            Dim x = m.ApplyV(New Vector3d(Math.Cos(rot), Math.Sin(rot), 0))
            Dim hPx = ht * m.ApplyV(Vector3d.YAxis).Length * ec.S
            If hPx < 1 OrElse hPx > 4000 Then Return
            Dim p = ec.P(m.Apply(pos))
            ' hauteur du texte = hauteur des capitales (environ 0,7 em)
            Using police As New Font(FontFamily.GenericSansSerif, CSng(hPx / 0.7), GraphicsUnit.Pixel), pinceau As New SolidBrush(col)
                Dim monte = police.FontFamily.GetCellAscent(FontStyle.Regular) / police.FontFamily.GetEmHeight(FontStyle.Regular) * police.Size
                Dim etat = g.Save()
                g.TranslateTransform(p.X, p.Y)
                g.RotateTransform(CSng(-Math.Atan2(x.Y, x.X) * 180 / Math.PI))
                For k = 0 To lignes.Length - 1
                    Dim y = If(depuisLeHaut, CSng(k * hPx * 1.6 + hPx - monte), CSng(-monte - (lignes.Length - 1 - k) * hPx * 1.6))
                    g.DrawString(lignes(k), police, pinceau, 0, y)
                Next
                g.Restore(etat)
            End Using
        End Sub

        ''' <summary>Fenêtre d'une présentation : son cadre et l'espace objet vu au travers (ViewCenter, ViewHeight), coupé au cadre.</summary>
        Private Shared Sub Dessiner_Fenetre(g As Graphics, ec As Ecran, vp As Viewport, m As Matrix3d, stylo As Pen)
            Dim a = ec.P(m.Apply(New Point3d(vp.CenterP.X - vp.W / 2, vp.CenterP.Y + vp.Ht / 2, 0)))
            Dim b = ec.P(m.Apply(New Point3d(vp.CenterP.X + vp.W / 2, vp.CenterP.Y - vp.Ht / 2, 0)))
            Dim cadre = Rectangle.Round(RectangleF.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y)))
            g.DrawRectangle(stylo, cadre)
            Dim ms = TryCast(vp.Db.Blocks().Find(BlockTableRecord.ModelSpace), BlockTableRecord)
            If ms Is Nothing OrElse vp.Ht <= 0 OrElse vp.VHeight <= 0 OrElse cadre.Width <= 0 OrElse cadre.Height <= 0 Then Return
            Dim vw = vp.VHeight * vp.W / vp.Ht
            Dim vue As New Extents3d(New Point3d(vp.VCenter.X - vw / 2, vp.VCenter.Y - vp.VHeight / 2, 0), New Point3d(vp.VCenter.X + vw / 2, vp.VCenter.Y + vp.VHeight / 2, 0))
            Dim etat = g.Save()
            g.SetClip(cadre, CombineMode.Intersect)
            Dessiner_Bloc(g, New Ecran(vue, cadre), ms, Matrix3d.Identity, Nothing, 0)
            g.Restore(etat)
        End Sub

    End Class

End Namespace
