' Stand-in for Teigha.Runtime (see the header of Database.vb).
Namespace Teigha.Runtime

    Public Enum ErrorStatus
        OK = 0
        InvalidInput = 5
        KeyNotFound = 10
        InvalidExtents = 16
        FileAccessErr = 48
        NotApplicable = 3
        WasErased = 84
        DuplicateRecordName = 76
        InvalidSymbolTableName = 74
        CannotBeErasedByCaller = 60
        FileNotFound = 70
    End Enum

    ''' <summary>Exception raised by the stand-in, as Teigha raises its own.</summary>
    Public Class Exception
        Inherits System.Exception
        Private ReadOnly _status As ErrorStatus
        Public Sub New(status As ErrorStatus)
            MyBase.New(status.ToString())
            _status = status
        End Sub
        Public Sub New(status As ErrorStatus, message As String)
            MyBase.New(message)
            _status = status
        End Sub
        Public ReadOnly Property ErrorStatus As ErrorStatus
            Get
                Return _status
            End Get
        End Property
    End Class

    ''' <summary>Base of the wrapped objects; supplies = and &lt;&gt; (reference comparison, Nothing included).</summary>
    Public MustInherit Class DisposableWrapper
        Implements IDisposable
        ''' <summary>
        ''' The body is empty here, whereas Teigha's Dispose releases the native object that the
        ''' wrapper holds.
        ''' </summary>
        Public Overridable Sub Dispose() Implements IDisposable.Dispose
        End Sub
        Public Shared Operator =(a As DisposableWrapper, b As DisposableWrapper) As Boolean
            Return Object.ReferenceEquals(a, b)
        End Operator
        Public Shared Operator <>(a As DisposableWrapper, b As DisposableWrapper) As Boolean
            Return Not Object.ReferenceEquals(a, b)
        End Operator
        Public Overrides Function Equals(obj As Object) As Boolean
            Return Object.ReferenceEquals(Me, obj)
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return System.Runtime.CompilerServices.RuntimeHelpers.GetHashCode(Me)
        End Function
    End Class

    Public MustInherit Class RXObject
        Inherits DisposableWrapper
        Public Overridable Function GetRXClass() As RXClass
            ' A new RXClass is built on every call from the .NET type name, whereas Teigha returns
            ' the one descriptor registered for the class.
            Return New RXClass(Me.GetType().Name)
        End Function
    End Class

    Public Class RXClass
        Private ReadOnly _name As String
        Friend Sub New(className As String)
            _name = className
        End Sub
        Public ReadOnly Property Name As String
            Get
                ' The .NET type name is prefixed as it stands, so DBText gives AcDbDBText and
                ' DBPoint gives AcDbDBPoint, unlike Teigha, where these classes are named AcDbText
                ' and AcDbPoint.
                Return "AcDb" & _name
            End Get
        End Property
        ''' <summary>DXF name of the class (DBPoint gives POINT, DBText gives TEXT...).</summary>
        Public ReadOnly Property DxfName As String
            Get
                Select Case _name
                    Case "DBPoint" : Return "POINT"
                    Case "DBText" : Return "TEXT"
                    Case "AttributeReference" : Return "ATTRIB"
                    Case "AttributeDefinition" : Return "ATTDEF"
                    Case "BlockReference" : Return "INSERT"
                    Case "Polyline" : Return "LWPOLYLINE"
                    Case "Polyline2d", "Polyline3d", "PolyFaceMesh" : Return "POLYLINE"
                    Case "Face" : Return "3DFACE"
                    Case "Solid3d" : Return "3DSOLID"
                    Case "SubDMesh" : Return "MESH"
                    Case "RotatedDimension", "AlignedDimension" : Return "DIMENSION"
                    Case "BlockTableRecord" : Return "BLOCK_RECORD"
                    Case "DBDictionary" : Return "DICTIONARY"
                    Case Else : Return _name.ToUpperInvariant()
                End Select
            End Get
        End Property
    End Class

    ''' <summary>Start-up of the library; the stand-in needs nothing, Dispose ends it.</summary>
    Public Class Services
        Inherits DisposableWrapper
        Public Sub New()
        End Sub
    End Class

End Namespace
