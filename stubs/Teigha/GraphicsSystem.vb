' Stand-in for Teigha.GraphicsSystem / Teigha.GraphicsInterface (see the header of Database.vb):
' plain headless types that src declares or passes through. No drawing is rendered here.
Imports Teigha.Geometry
Imports Teigha.DatabaseServices

Namespace Teigha.GraphicsSystem

    ''' <summary>A view of a device: keeps its viewing matrix and the extents it was zoomed to.</summary>
    Public Class View
        Inherits Teigha.Runtime.RXObject
        Private _ext As BoundBlock3d
        Public ReadOnly Property ViewingMatrix As Matrix3d
            Get
                ' Always the identity matrix here, whatever extents the view was zoomed to. In the
                ' library, a view's viewing matrix follows its camera.
                Return Matrix3d.Identity
            End Get
        End Property
        Friend Property ZoomedExtents As BoundBlock3d
            Get
                Return _ext
            End Get
            Set(value As BoundBlock3d)
                _ext = value
            End Set
        End Property
    End Class

    Public Class LayoutHelperDevice
        Inherits Teigha.Runtime.DisposableWrapper
        Private ReadOnly _view As New View()
        Public ReadOnly Property ActiveView As View
            Get
                Return _view
            End Get
        End Property
    End Class

    ''' <summary>View protocol extension: the headless view has no extents of its own.</summary>
    Public Class AbstractViewPE
        Inherits Teigha.Runtime.DisposableWrapper
        Private ReadOnly _view As View
        Public Sub New(view As View)
            _view = view
        End Sub
        Public Function GetViewExtents(ext As BoundBlock3d) As Boolean
            If _view Is Nothing OrElse _view.ZoomedExtents Is Nothing Then Return False
            ext.Set(_view.ZoomedExtents.GetMinimumPoint(), _view.ZoomedExtents.GetMaximumPoint())
            Return True
        End Function
        Public Sub ZoomExtents(ext As BoundBlock3d)
            If _view IsNot Nothing Then _view.ZoomedExtents = New BoundBlock3d().Set(ext.GetMinimumPoint(), ext.GetMaximumPoint())
        End Sub
    End Class

    ''' <summary>Viewport protocol extension: SetView writes the view's zoomed extents into the viewport (entity or active table record).</summary>
    Public Class AbstractViewportData
        Inherits Teigha.Runtime.DisposableWrapper
        Private ReadOnly _vp As DBObject
        Public Sub New(viewport As DBObject)
            _vp = viewport
        End Sub
        ''' <summary>
        ''' Only the centre and height of the view's zoomed extents reach the viewport here. The
        ''' library copies the view's full viewing parameters into the viewport.
        ''' </summary>
        Public Sub SetView(view As Teigha.Runtime.RXObject)
            Dim v = TryCast(view, View)
            If v Is Nothing OrElse v.ZoomedExtents Is Nothing Then Return
            Dim a = v.ZoomedExtents.GetMinimumPoint(), b = v.ZoomedExtents.GetMaximumPoint()
            Dim c As New Point2d((a.X + b.X) / 2, (a.Y + b.Y) / 2)
            Dim vp = TryCast(_vp, Viewport)
            If vp IsNot Nothing Then
                vp.ViewCenter = c
                If b.Y > a.Y Then vp.ViewHeight = b.Y - a.Y
            End If
            Dim vr = TryCast(_vp, ViewportTableRecord)
            If vr IsNot Nothing Then
                vr.UpgradeOpen()
                vr.Center = c : vr.VHeight = b.Y - a.Y
            End If
        End Sub
    End Class

End Namespace

Namespace Teigha.GraphicsInterface

    Public Structure FontDescriptor
        Private _typeface As String
        Private _bold, _italic As Boolean
        Private _charset, _pitch As Integer
        Public Sub New(typeface As String, bold As Boolean, italic As Boolean, characterSet As Integer, pitchAndFamily As Integer)
            _typeface = typeface : _bold = bold : _italic = italic : _charset = characterSet : _pitch = pitchAndFamily
        End Sub
        Public ReadOnly Property TypeFace As String
            Get
                Return If(_typeface, "")
            End Get
        End Property
        Public ReadOnly Property Bold As Boolean
            Get
                Return _bold
            End Get
        End Property
        Public ReadOnly Property Italic As Boolean
            Get
                Return _italic
            End Get
        End Property
        Public ReadOnly Property CharacterSet As Integer
            Get
                Return _charset
            End Get
        End Property
        Public ReadOnly Property PitchAndFamily As Integer
            Get
                Return _pitch
            End Get
        End Property
    End Structure

End Namespace
