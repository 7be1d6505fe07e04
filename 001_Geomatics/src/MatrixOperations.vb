''' <summary>
''' Dense matrix arithmetic for the least-squares fit in HelmertTransformation. Matrices are
''' zero-based Double(,) arrays and vectors are zero-based Double() arrays.
''' </summary>
Public Class MatrixOperations

    ''' <summary>
    ''' Row i of A becomes column i of the result, so a 2×3 input gives a 3×2 output.
    ''' </summary>
    Public Shared Function Transpose(ByVal A As Double(,)) As Double(,)
        Dim res(A.GetUpperBound(1), A.GetUpperBound(0)) As Double
        For i As Integer = 0 To A.GetUpperBound(0)
            For j As Integer = 0 To A.GetUpperBound(1)
                res(j, i) = A(i, j)
            Next
        Next
        Return res
    End Function

    ''' <summary>
    ''' A's column count must match B's row count. k runs over A's columns, so a B with fewer rows
    ''' throws IndexOutOfRangeException.
    ''' </summary>
    Public Shared Function Multiply(ByVal A As Double(,), ByVal B As Double(,)) As Double(,)
        Dim res(A.GetUpperBound(0), B.GetUpperBound(1)) As Double
        For i As Integer = 0 To A.GetUpperBound(0)
            For j As Integer = 0 To B.GetUpperBound(1)
                For k As Integer = 0 To A.GetUpperBound(1)
                    res(i, j) += A(i, k) * B(k, j)
                Next
            Next
        Next
        Return res
    End Function

    ''' <summary>
    ''' v needs at least as many items as A has columns, and the result has one item per row of A.
    ''' </summary>
    Public Shared Function Multiply(ByVal A As Double(,), ByVal v As Double()) As Double()
        Dim res(A.GetUpperBound(0)) As Double
        For i As Integer = 0 To A.GetUpperBound(0)
            For k As Integer = 0 To A.GetUpperBound(1)
                res(i) += A(i, k) * v(k)
            Next
        Next
        Return res
    End Function

    ''' <summary>
    ''' The result takes a's length, so b must be at least as long.
    ''' </summary>
    Public Shared Function Subtract(ByVal a As Double(), ByVal b As Double()) As Double()
        Dim res(a.GetUpperBound(0)) As Double
        For i As Integer = 0 To a.GetUpperBound(0)
            res(i) = a(i) - b(i)
        Next
        Return res
    End Function

    ''' <summary>
    ''' Gauss-Jordan elimination with partial pivoting. A singular matrix throws.
    ''' </summary>
    Public Shared Function Inv(ByVal A As Double(,)) As Double(,)
        Dim n As Integer = A.GetLength(0)
        ' A is taken as square. m holds A on the left and the identity on the right, and the right
        ' half ends up as the inverse. For A = [[2]], the row [2, 1] divides to [1, 0.5].
        Dim m(n - 1, 2 * n - 1) As Double
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                m(i, j) = A(i, j)
            Next
            m(i, n + i) = 1
        Next
        For c As Integer = 0 To n - 1
            Dim p As Integer = c
            For r As Integer = c + 1 To n - 1
                If Math.Abs(m(r, c)) > Math.Abs(m(p, c)) Then p = r
            Next
            ' Only an exact zero counts as singular, so a tiny pivot passes and the row is divided
            ' by it.
            If m(p, c) = 0 Then Throw New ArithmeticException("Matris tekil, tersi alınamaz.")
            For j As Integer = 0 To 2 * n - 1
                Dim t As Double = m(c, j) : m(c, j) = m(p, j) : m(p, j) = t
            Next
            ' d is kept before the loop because dividing row c turns m(c, c) into 1 partway
            ' through; f below is kept for the same reason.
            Dim d As Double = m(c, c)
            For j As Integer = 0 To 2 * n - 1
                m(c, j) /= d
            Next
            For r As Integer = 0 To n - 1
                If r <> c AndAlso m(r, c) <> 0 Then
                    Dim f As Double = m(r, c)
                    For j As Integer = 0 To 2 * n - 1
                        m(r, j) -= f * m(c, j)
                    Next
                End If
            Next
        Next
        Dim res(n - 1, n - 1) As Double
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                res(i, j) = m(i, n + j)
            Next
        Next
        Return res
    End Function
End Class
