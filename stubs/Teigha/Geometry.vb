' Stand-in for Teigha.Geometry (see the header of Database.vb).
Imports System.Globalization
Namespace Teigha.Geometry

    Public Structure Point3d
        Private _x, _y, _z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            _x = x : _y = y : _z = z
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return _x
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return _y
            End Get
        End Property
        Public ReadOnly Property Z As Double
            Get
                Return _z
            End Get
        End Property
        Public Shared ReadOnly Property Origin As Point3d
            Get
                Return New Point3d(0, 0, 0)
            End Get
        End Property
        Public Function Coordinate(i As Integer) As Double
            ' Any index other than 0 or 1, including a negative or out-of-range one, returns Z
            ' here, whereas the library's indexer accepts only 0 to 2.
            Return If(i = 0, _x, If(i = 1, _y, _z))
        End Function
        Default Public ReadOnly Property Item(i As Integer) As Double
            Get
                Return Coordinate(i)
            End Get
        End Property
        Public Function TransformBy(m As Matrix3d) As Point3d
            Return m.Apply(Me)
        End Function
        Public Function DistanceTo(p As Point3d) As Double
            Return Math.Sqrt((p._x - _x) ^ 2 + (p._y - _y) ^ 2 + (p._z - _z) ^ 2)
        End Function
        Public Shared Operator =(a As Point3d, b As Point3d) As Boolean
            Return a._x = b._x AndAlso a._y = b._y AndAlso a._z = b._z
        End Operator
        Public Shared Operator <>(a As Point3d, b As Point3d) As Boolean
            Return Not a = b
        End Operator
        Public Shared Operator +(a As Point3d, v As Vector3d) As Point3d
            Return New Point3d(a._x + v.X, a._y + v.Y, a._z + v.Z)
        End Operator
        Public Shared Operator -(a As Point3d, b As Point3d) As Vector3d
            Return New Vector3d(a._x - b._x, a._y - b._y, a._z - b._z)
        End Operator
        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "({0},{1},{2})", _x, _y, _z)
        End Function
    End Structure

    Public Structure Point2d
        Private _x, _y As Double
        Public Sub New(x As Double, y As Double)
            _x = x : _y = y
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return _x
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return _y
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return String.Format(CultureInfo.InvariantCulture, "({0},{1})", _x, _y)
        End Function
    End Structure

    Public Structure Vector3d
        Private _x, _y, _z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            _x = x : _y = y : _z = z
        End Sub
        Public ReadOnly Property X As Double
            Get
                Return _x
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return _y
            End Get
        End Property
        Public ReadOnly Property Z As Double
            Get
                Return _z
            End Get
        End Property
        Public ReadOnly Property Length As Double
            Get
                Return Math.Sqrt(_x * _x + _y * _y + _z * _z)
            End Get
        End Property
        Public Shared ReadOnly Property XAxis As Vector3d
            Get
                Return New Vector3d(1, 0, 0)
            End Get
        End Property
        Public Shared ReadOnly Property YAxis As Vector3d
            Get
                Return New Vector3d(0, 1, 0)
            End Get
        End Property
        Public Shared ReadOnly Property ZAxis As Vector3d
            Get
                Return New Vector3d(0, 0, 1)
            End Get
        End Property
    End Structure

    Public Structure Scale3d
        Private _x, _y, _z As Double
        Private _set As Boolean
        Public Sub New(x As Double, y As Double, z As Double)
            _x = x : _y = y : _z = z : _set = True
        End Sub
        Public Sub New(f As Double)
            Me.New(f, f, f)
        End Sub
        ' A default Scale3d is the unit scale.
        Public ReadOnly Property X As Double
            Get
                Return If(_set, _x, 1.0)
            End Get
        End Property
        Public ReadOnly Property Y As Double
            Get
                Return If(_set, _y, 1.0)
            End Get
        End Property
        Public ReadOnly Property Z As Double
            Get
                Return If(_set, _z, 1.0)
            End Get
        End Property
    End Structure

    ''' <summary>Affine 3D transform (row-major 3x4 part of a 4x4 matrix).</summary>
    Public Structure Matrix3d
        ''' <summary>
        ''' Only the top three rows are stored, so the product and Apply always treat the bottom row
        ''' as 0 0 0 1; the library's Matrix3d keeps all sixteen entries of a full 4x4 matrix.
        ''' </summary>
        Private _m() As Double ' 12 values; Nothing = identity
        Private Sub New(m() As Double)
            _m = m
        End Sub
        Private ReadOnly Property M As Double()
            Get
                Return If(_m, New Double() {1, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 0})
            End Get
        End Property
        Public Shared ReadOnly Property Identity As Matrix3d
            Get
                Return New Matrix3d(Nothing)
            End Get
        End Property
        Public Shared Function Displacement(v As Vector3d) As Matrix3d
            Return New Matrix3d(New Double() {1, 0, 0, v.X, 0, 1, 0, v.Y, 0, 0, 1, v.Z})
        End Function
        Public Shared Function Scaling(f As Double, center As Point3d) As Matrix3d
            Return New Matrix3d(New Double() {f, 0, 0, center.X * (1 - f), 0, f, 0, center.Y * (1 - f), 0, 0, f, center.Z * (1 - f)})
        End Function
        ''' <summary>Rotation around an axis through center (axis is taken as Z unless it is X or Y).</summary>
        Public Shared Function Rotation(angle As Double, axis As Vector3d, center As Point3d) As Matrix3d
            Dim c = Math.Cos(angle), s = Math.Sin(angle)
            Dim l = axis.Length
            Dim ux = axis.X / l, uy = axis.Y / l, uz = axis.Z / l
            Dim r() As Double = {c + ux * ux * (1 - c), ux * uy * (1 - c) - uz * s, ux * uz * (1 - c) + uy * s, 0,
                                 uy * ux * (1 - c) + uz * s, c + uy * uy * (1 - c), uy * uz * (1 - c) - ux * s, 0,
                                 uz * ux * (1 - c) - uy * s, uz * uy * (1 - c) + ux * s, c + uz * uz * (1 - c), 0}
            Dim m As New Matrix3d(r)
            Return Displacement(center - Point3d.Origin) * m * Displacement(Point3d.Origin - center)
        End Function
        Friend Shared Function FromInsert(pos As Point3d, sc As Scale3d, rot As Double) As Matrix3d
            Dim c = Math.Cos(rot), s = Math.Sin(rot)
            Return New Matrix3d(New Double() {c * sc.X, -s * sc.Y, 0, pos.X, s * sc.X, c * sc.Y, 0, pos.Y, 0, 0, sc.Z, pos.Z})
        End Function
        Public Shared Operator *(a As Matrix3d, b As Matrix3d) As Matrix3d
            Dim x = a.M, y = b.M, r(11) As Double
            For i = 0 To 2
                For j = 0 To 3
                    r(i * 4 + j) = x(i * 4) * y(j) + x(i * 4 + 1) * y(4 + j) + x(i * 4 + 2) * y(8 + j) + If(j = 3, x(i * 4 + 3), 0)
                Next
            Next
            Return New Matrix3d(r)
        End Operator
        Friend Function Apply(p As Point3d) As Point3d
            Dim x = M
            Return New Point3d(x(0) * p.X + x(1) * p.Y + x(2) * p.Z + x(3), x(4) * p.X + x(5) * p.Y + x(6) * p.Z + x(7), x(8) * p.X + x(9) * p.Y + x(10) * p.Z + x(11))
        End Function
        Friend Function ApplyV(v As Vector3d) As Vector3d
            Dim x = M
            Return New Vector3d(x(0) * v.X + x(1) * v.Y + x(2) * v.Z, x(4) * v.X + x(5) * v.Y + x(6) * v.Z, x(8) * v.X + x(9) * v.Y + x(10) * v.Z)
        End Function
    End Structure

    Public Class BoundBlock3d
        Implements IDisposable
        Private _min, _max As Point3d
        Public Sub New()
        End Sub
        Public Function [Set](min As Point3d, max As Point3d) As BoundBlock3d
            _min = min : _max = max
            Return Me
        End Function
        Public Function GetMinimumPoint() As Point3d
            Return _min
        End Function
        Public Function GetMaximumPoint() As Point3d
            Return _max
        End Function
        ''' <summary>
        ''' Dispose does nothing in this stub, which holds no native object; the library's
        ''' BoundBlock3d is a disposable wrapper whose Dispose releases the native object behind it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Tolerance
        Private ReadOnly _eqPoint As Double
        Private Sub New(eq As Double)
            _eqPoint = eq
        End Sub
        Public Shared ReadOnly Property [Global] As Tolerance
            Get
                Return New Tolerance(0.0000000001)
            End Get
        End Property
        Public ReadOnly Property EqualPoint As Double
            Get
                Return _eqPoint
            End Get
        End Property
    End Class

End Namespace
