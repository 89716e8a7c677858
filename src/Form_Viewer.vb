Imports System.Globalization
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsSystem

''' <summary>
''' Visionneuse du dessin ouvert (DWG1) : affiche l'espace objet, centre et zoome sur le bloc dont le handle
''' est donné (ligne sélectionnée dans la fenêtre appelante) et signale par HandlePicked le bloc cliqué.
''' Le dessin est peint par le moteur de rendu simple du stand-in (Teigha.GraphicsSystem.PlainRenderer).
''' </summary>
Public Class Form_Viewer

    ''' <summary>Handle (hexadécimal) du bloc cliqué dans la visionneuse.</summary>
    Public Event HandlePicked(handleHex As String)

    Friend Dessin As Database          ' le dessin affiché
    Friend Espace As ObjectId          ' l'espace affiché (espace objet, ou celui du dernier bloc zoomé)
    Friend Vue As Extents3d            ' le rectangle du dessin affiché

    Private Sub Form_Viewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dessin = Form_Plugins_CAD_V2.DWG1
        If Dessin Is Nothing Then Exit Sub
        Using tr = Dessin.TransactionManager.StartTransaction()
            Dim bt As BlockTable = tr.GetObject(Dessin.BlockTableId, OpenMode.ForRead)
            Espace = bt(BlockTableRecord.ModelSpace)
        End Using
        ' tout le dessin
        Dim ext = PlainRenderer.Extents(Espace)
        Vue = If(ext.HasValue, Avec_marge(ext.Value), New Extents3d(New Point3d(0, 0, 0), New Point3d(100, 100, 0)))
    End Sub

    ''' <summary>Donne le focus au dessin.</summary>
    Public Sub FocusPanel()
        Panel_dessin.Focus()
    End Sub

    ''' <summary>Centre et zoome la vue sur l'étendue du bloc dont le handle (hexadécimal) est donné.</summary>
    Public Sub ZoomToHandle(db As Database, handle As String)
        If db Is Nothing Then Exit Sub
        Dim valeur As Long
        ' un handle qui n'est pas hexadécimal ne désigne rien dans le dessin
        If Not Long.TryParse(handle.Trim(), NumberStyles.HexNumber, CultureInfo.InvariantCulture, valeur) Then Exit Sub
        Dim id As ObjectId
        If Not db.TryGetObjectId(New Handle(valeur), id) Then Exit Sub
        Using tr = db.TransactionManager.StartTransaction()
            Dim ent = TryCast(tr.GetObject(id, OpenMode.ForRead), Entity)
            If ent Is Nothing Then Exit Sub
            Dim ext As Extents3d
            Try
                ext = ent.GeometricExtents
            Catch ex As Teigha.Runtime.Exception
                ' bloc sans étendue : centré sur son point d'insertion
                Dim br = TryCast(ent, BlockReference)
                If br Is Nothing Then Exit Sub
                ext = New Extents3d(br.Position, br.Position)
            End Try
            Dessin = db
            Espace = ent.OwnerId
            Vue = Avec_marge(ext)
        End Using
        Panel_dessin.Invalidate()
    End Sub

    ''' <summary>L'étendue agrandie d'une marge de 10 % de son plus grand côté (au moins une unité).</summary>
    Private Shared Function Avec_marge(ext As Extents3d) As Extents3d
        Dim marge = Math.Max(Math.Max(ext.MaxPoint.X - ext.MinPoint.X, ext.MaxPoint.Y - ext.MinPoint.Y) * 0.1, 1)
        Return New Extents3d(New Point3d(ext.MinPoint.X - marge, ext.MinPoint.Y - marge, 0), New Point3d(ext.MaxPoint.X + marge, ext.MaxPoint.Y + marge, 0))
    End Function

    Private Sub Panel_dessin_Paint(sender As Object, e As PaintEventArgs) Handles Panel_dessin.Paint
        e.Graphics.Clear(Color.White)
        If Dessin Is Nothing OrElse Espace.IsNull Then Exit Sub
        PlainRenderer.Draw(e.Graphics, Espace, Vue, Panel_dessin.ClientRectangle)
    End Sub

    Private Sub Panel_dessin_MouseClick(sender As Object, e As MouseEventArgs) Handles Panel_dessin.MouseClick
        Panel_dessin.Focus()
        If Dessin Is Nothing OrElse Espace.IsNull Then Exit Sub
        Dim id = PlainRenderer.HitTest(Espace, Vue, Panel_dessin.ClientRectangle, e.Location)
        If id.IsNull Then Exit Sub
        RaiseEvent HandlePicked(id.Handle.ToString())
    End Sub

End Class

''' <summary>Panneau peint en double tampon (sans scintillement) et repeint à chaque redimensionnement.</summary>
Public Class Panel_Double_Tampon
    Inherits Panel
    Public Sub New()
        DoubleBuffered = True
        ResizeRedraw = True
    End Sub
End Class
