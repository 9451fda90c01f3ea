''' <summary>
''' Provides three-component vector arithmetic on Double arrays, where elements 0, 1 and 2 hold x, y
''' and z and any further elements are ignored. Most routines write into a caller-supplied Dest
''' array or change the argument in place rather than returning a new array, so callers must
''' allocate every array with at least three elements first. VectorFreeRotate builds a 3x3 rotation
''' matrix and passes it to TransFormVectorByMatrix, which applies any row-major nine-element
''' matrix. Functions without a declared type return Object, and those that fill Dest or change Vec
''' always return 0.
''' </summary>
Module modVectors
    '===================================================================
    ' Calculate the Scalarproduct of V1 und V2
    '===================================================================
    Public Function VectorScalarProduct(ByRef V1() As Double, ByRef V2() As Double)
        ' Dot product: perpendicular vectors such as (1,0,0) and (0,1,0) give 0, and a vector with
        ' itself gives its squared length.
        Return V1(0) * V2(0) + V1(1) * V2(1) + V1(2) * V2(2)

    End Function

    '===================================================================
    ' Calculate the Length of one Vectors
    '===================================================================
    Public Function VectorGetLength(ByRef Vec() As Double)
        ' Euclidean norm, for example (3,4,0) gives Sqrt(9+16+0) = 5.
        Return Math.Sqrt(Vec(0) * Vec(0) + Vec(1) * Vec(1) + Vec(2) * Vec(2))

    End Function
    '===================================================================
    ' Calculate Distance between two Vectors
    '===================================================================
    Public Function VectorGetDistance(ByRef V1() As Double, ByRef V2() As Double)
        ' Same as the length of V1 minus V2, with each component difference squared through
        ' Math.Pow.
        Return Math.Sqrt(Math.Pow(V1(0) - V2(0), 2) + Math.Pow(V1(1) - V2(1), 2) + Math.Pow(V1(2) - V2(2), 2))

    End Function
    '===================================================================
    ' Multiply one Vector with 1/Length / Normalize
    '===================================================================
    Public Function VectorNormalize(ByRef Vec() As Double)
        Dim length As Double
        ' A zero vector has length 0, so the divisions below yield NaN components rather than
        ' raising an error.
        length = CDbl(VectorGetLength(Vec))
        ' Scales the caller's array in place, so (3,4,0) becomes (0.6,0.8,0).
        Vec(0) = Vec(0) / length
        Vec(1) = Vec(1) / length
        Vec(2) = Vec(2) / length
        Return 0

    End Function

    '===================================================================
    ' Calculate Vector product (cross product) of vectors src1 and src2
    ' the result is copied in dest
    '===================================================================
    Public Function VectorProduct(ByRef src1() As Double, ByRef src2() As Double, ByRef dest() As Double)
        ' Dest must be a different array from src1 and src2, because dest(0) is written before
        ' src1(0) and src2(0) are read for the later rows. Example: (1,0,0) x (0,1,0) gives
        ' dest(2) = 1*1 - 0*0 = 1, so dest = (0,0,1).
        dest(0) = src1(1) * src2(2) - src1(2) * src2(1)
        dest(1) = src1(2) * src2(0) - src1(0) * src2(2)
        dest(2) = src1(0) * src2(1) - src1(1) * src2(0)
        Return 0
    End Function
    '===================================================================
    ' Adds Src1 and Src2 and copies result in Dest
    '===================================================================
    Public Sub VectorAdd(ByRef Src1() As Double, ByRef Src2() As Double, ByRef Dest() As Double)
        ' Each component is computed from the same index only, so Dest may be the same array as
        ' Src1 or Src2.
        Dest(0) = Src1(0) + Src2(0)
        Dest(1) = Src1(1) + Src2(1)
        Dest(2) = Src1(2) + Src2(2)
    End Sub

    '===================================================================
    ' Subtracts Src2 from Src1 and copies result in Dest
    '===================================================================
    Public Sub VectorSubtract(ByRef Src1() As Double, ByRef Src2() As Double, ByRef Dest() As Double)
        Dest(0) = Src1(0) - Src2(0)
        Dest(1) = Src1(1) - Src2(1)
        Dest(2) = Src1(2) - Src2(2)
    End Sub

    '===================================================================
    ' Multiply vector with factor and copy resultingvector in Dest
    '===================================================================
    Public Sub VectorMultiply(ByRef Src1() As Double, ByVal Factor As Double, ByRef Dest() As Double)
        Dest(0) = Factor * Src1(0)
        Dest(1) = Factor * Src1(1)
        Dest(2) = Factor * Src1(2)
    End Sub

    '===================================================================
    ' Multiply vector with factor in place
    '===================================================================
    Public Sub VectorMultiply(ByRef Src1() As Double, ByVal Factor As Double)
        Src1(0) = Factor * Src1(0)
        Src1(1) = Factor * Src1(1)
        Src1(2) = Factor * Src1(2)
    End Sub

    '===================================================================
    ' Copy Vector Source to Dest
    '===================================================================
    Public Sub VectorCopy(ByRef Source() As Double, ByRef Dest() As Double)
        Dest(0) = Source(0)
        Dest(1) = Source(1)
        Dest(2) = Source(2)
    End Sub

    '===================================================================
    ' Rotate vector Src at angle alfa around free vector Axis and copy 
    ' result in Dest
    '===================================================================
    Public Function VectorFreeRotate(ByRef Src() As Double, ByRef Dest() As Double, ByRef Axis() As Double, ByVal Angle As Double)
        Dim CosofAngle As Double
        Dim SinofAngle As Double
        Dim TmpMatrix(8) As Double

        CosofAngle = Math.Cos(Angle)
        SinofAngle = Math.Sin(Angle)
        ' Rodrigues rotation matrix in row-major order. It describes a true rotation only when
        ' Axis has unit length, and Angle is in radians because Math.Cos and Math.Sin take
        ' radians. Example: Axis (0,0,1) and Angle Pi/2 give the rows (0,-1,0), (1,0,0) and
        ' (0,0,1), which turn (1,0,0) into (0,1,0).
        TmpMatrix(0) = CosofAngle + Axis(0) * Axis(0) * (1 - CosofAngle)
        TmpMatrix(1) = Axis(0) * Axis(1) * (1 - CosofAngle) - Axis(2) * SinofAngle
        TmpMatrix(2) = Axis(0) * Axis(2) * (1 - CosofAngle) + Axis(1) * SinofAngle
        TmpMatrix(3) = Axis(1) * Axis(0) * (1 - CosofAngle) + Axis(2) * SinofAngle
        TmpMatrix(4) = CosofAngle + Axis(1) * Axis(1) * (1 - CosofAngle)
        TmpMatrix(5) = Axis(1) * Axis(2) * (1 - CosofAngle) - Axis(0) * SinofAngle
        TmpMatrix(6) = Axis(2) * Axis(0) * (1 - CosofAngle) - Axis(1) * SinofAngle
        TmpMatrix(7) = Axis(2) * Axis(1) * (1 - CosofAngle) + Axis(0) * SinofAngle
        TmpMatrix(8) = CosofAngle + Axis(2) * Axis(2) * (1 - CosofAngle)

        ' Dest must not be the same array as Src, for the reason given in TransFormVectorByMatrix.
        TransFormVectorByMatrix(Src, Dest, TmpMatrix)
        Return 0
    End Function

    '===================================================================
    ' Transform vector Src with matrix and copy resulting vector in Dest
    '===================================================================
    Public Function TransFormVectorByMatrix(ByRef Src() As Double, ByRef Dest() As Double, ByRef Matrix() As Double)
        ' Matrix is read row by row, with elements 0-2 as the first row, so each Dest component is
        ' the dot product of one row with Src. Dest(0) is written before Src(0) is read for the
        ' next rows, so Src and Dest must be different arrays.
        Dest(0) = Matrix(0) * Src(0) + Matrix(1) * Src(1) + Matrix(2) * Src(2)
        Dest(1) = Matrix(3) * Src(0) + Matrix(4) * Src(1) + Matrix(5) * Src(2)
        Dest(2) = Matrix(6) * Src(0) + Matrix(7) * Src(1) + Matrix(8) * Src(2)
        Return 0
    End Function
    Public Function CreateVectorFromCoords(ByVal X As Double, ByVal Y As Double, ByVal Z As Double) As Double()
        ' Dim Vector(2) gives upper bound 2, so the new array has exactly three elements and fits
        ' every routine above.
        Dim Vector(2) As Double
        Vector(0) = X
        Vector(1) = Y
        Vector(2) = Z
        Return Vector
    End Function
End Module
