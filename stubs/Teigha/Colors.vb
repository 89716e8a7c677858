' Stand-in for Teigha.Colors (see the header of Database.vb).
Namespace Teigha.Colors

    Public Enum ColorMethod
        ByLayer = 192
        ByBlock = 193
        ByColor = 194
        ByAci = 195
        None = 200
    End Enum

    ''' <summary>Immutable colour: ACI index (0 ByBlock, 256 ByLayer, 1..255) or an RGB true colour.</summary>
    Public NotInheritable Class Color
        Private ReadOnly _method As ColorMethod
        Private ReadOnly _index As Short
        Private ReadOnly _r, _g, _b As Byte
        Private Shared ReadOnly Aci() As Integer = {&H0, &HFF0000, &HFFFF00, &HFF00, &HFFFF, &HFF, &HFF00FF, &HFFFFFF, &H808080, &HC0C0C0}
        Private Sub New(m As ColorMethod, i As Short, r As Byte, g As Byte, b As Byte)
            _method = m : _index = i : _r = r : _g = g : _b = b
        End Sub
        Public Shared Function FromColorIndex(method As ColorMethod, index As Short) As Color
            If method = ColorMethod.ByBlock OrElse index = 0 Then Return New Color(ColorMethod.ByBlock, 0, 0, 0, 0)
            If method = ColorMethod.ByLayer OrElse index = 256 Then Return New Color(ColorMethod.ByLayer, 256, 0, 0, 0)
            If index < 0 OrElse index > 256 Then Throw New Teigha.Runtime.Exception(Teigha.Runtime.ErrorStatus.InvalidInput)
            ' Index 10 and above all fall back to one fixed RGB value here. In the real ACI
            ' palette, each index from 1 to 255 has its own colour, so ColorValue differs from the
            ' real class for those indices.
            Dim rgb = If(index < Aci.Length, Aci(index), &H808080)
            Return New Color(ColorMethod.ByAci, index, CByte((rgb >> 16) And 255), CByte((rgb >> 8) And 255), CByte(rgb And 255))
        End Function
        Public Shared Function FromRgb(r As Byte, g As Byte, b As Byte) As Color
            ' The nearest of the first ACI colours stands for ColorIndex.
            Dim best As Short = 7, bestD = Double.MaxValue
            For i = 1 To Aci.Length - 1
                Dim d = (((Aci(i) >> 16) And 255) - r) ^ 2 + (((Aci(i) >> 8) And 255) - g) ^ 2 + ((Aci(i) And 255) - b) ^ 2
                If d < bestD Then bestD = d : best = CShort(i)
            Next
            Return New Color(ColorMethod.ByColor, best, r, g, b)
        End Function
        Public ReadOnly Property ColorMethod As ColorMethod
            Get
                Return _method
            End Get
        End Property
        Public ReadOnly Property ColorIndex As Short
            Get
                Return _index
            End Get
        End Property
        Public ReadOnly Property Red As Byte
            Get
                Return _r
            End Get
        End Property
        Public ReadOnly Property Green As Byte
            Get
                Return _g
            End Get
        End Property
        Public ReadOnly Property Blue As Byte
            Get
                Return _b
            End Get
        End Property
        Public ReadOnly Property IsByLayer As Boolean
            Get
                Return _method = ColorMethod.ByLayer
            End Get
        End Property
        Public ReadOnly Property IsByBlock As Boolean
            Get
                Return _method = ColorMethod.ByBlock
            End Get
        End Property
        Public ReadOnly Property ColorValue As System.Drawing.Color
            Get
                Return System.Drawing.Color.FromArgb(_r, _g, _b)
            End Get
        End Property
        Friend Function Encode() As String
            Return CInt(_method) & "," & _index & "," & _r & "," & _g & "," & _b
        End Function
        Friend Shared Function Decode(s As String) As Color
            Dim p = s.Split(","c)
            Return New Color(CType(CInt(p(0)), ColorMethod), CShort(p(1)), CByte(p(2)), CByte(p(3)), CByte(p(4)))
        End Function
        Public Overrides Function ToString() As String
            If _method = ColorMethod.ByColor Then Return _r & "," & _g & "," & _b
            If _method = ColorMethod.ByLayer Then Return "BYLAYER"
            If _method = ColorMethod.ByBlock Then Return "BYBLOCK"
            Return _index.ToString()
        End Function
    End Class

End Namespace
