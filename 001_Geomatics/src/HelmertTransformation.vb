''' <summary>
''' Fits a four-parameter 2D similarity (Helmert) transformation by least squares from matched
''' source and target points, then applies it to other points. CreateMatrixA and CreateMatrixl build
''' the design matrix and the observation vector with two rows per point, northing first and then
''' easting. Both collections must therefore list the same points in the same order.
''' CalculateTransformationOutput solves the normal equations, derives scale and rotation from the
''' result, and reports residuals and an RMS error. TranslatePoints applies the returned parameters.
''' </summary>
Public Class HelmertTransformation
    Public Class TransformationParameters
        Public ShiftX As Double
        Public ShiftY As Double
        Public ScaleFactor As Double
        Public Rotation As Double
        ''' <summary>
        ''' a and b are scale times the cosine and sine of the rotation, which is how ScaleFactor
        ''' and Rotation are later recovered from them.
        ''' </summary>
        Public a As Double
        Public b As Double
    End Class
    Public Class TransformationOutput
        Public TransformationParameters As TransformationParameters
        Public Matrixv() As Double
        Public mo As Double
        Public TranslatedPoints As Collection
    End Class

    'Create an array of required format for the "A" matrix
    Private Function CreateMatrixA(ByVal mpntSourcePoints As Collection) As Double(,)
        Dim i As Long
        ' The four columns are the unknowns ShiftX, ShiftY, a and b, in the order SI returns them.
        Dim MatrixA As Double(,) = New Double(mpntSourcePoints.Count * 2 - 1, 3) {}
        For Each mpnt As GeodeticPoint In mpntSourcePoints
            MatrixA(i * 2, 0) = 1
            MatrixA(i * 2, 1) = 0
            ' The even row models N' = ShiftX + a·N − b·E and the odd row models E' = ShiftY + b·N
            ' + a·E, the same equations TranslatePoints uses.
            MatrixA(i * 2, 2) = mpnt.Northing
            MatrixA(i * 2, 3) = -mpnt.Easting
            MatrixA(i * 2 + 1, 0) = 0
            MatrixA(i * 2 + 1, 1) = 1
            MatrixA(i * 2 + 1, 2) = mpnt.Easting
            MatrixA(i * 2 + 1, 3) = mpnt.Northing
            i = i + 1
        Next mpnt
        CreateMatrixA = MatrixA
    End Function
    'Create an array of required format for the "l" matrix
    Private Function CreateMatrixl(ByVal mpntTargetPoints As Collection) As Double()
        Dim i As Long
        Dim Matrixl(mpntTargetPoints.Count * 2 - 1) As Double
        For Each mpnt As GeodeticPoint In mpntTargetPoints
            Matrixl(i * 2) = mpnt.Northing
            Matrixl(i * 2 + 1) = mpnt.Easting
            i = i + 1
        Next mpnt
        CreateMatrixl = Matrixl
    End Function
    Public Function CalculateTransformationOutput(ByVal SourcePoints As Collection, ByVal TargetPoints As Collection) As TransformationOutput
        'We use SI to calculate the translation parameters which relates points in the source system to points in the target system
        'v = A SI - l

        Dim i As Long
        Dim A(,) As Double = CreateMatrixA(SourcePoints)
        Dim l() As Double = CreateMatrixl(TargetPoints)
        ' Solves the normal equations. AᵀA is only invertible with at least two distinct source
        ' points, which give four equations for four unknowns.
        Dim AAinv(,) As Double = MatrixOperations.Inv(MatrixOperations.Multiply(MatrixOperations.Transpose(A), A))
        Dim Nty() As Double = MatrixOperations.Multiply(MatrixOperations.Transpose(A), l)
        'SI = AAinv Nty
        Dim SI() As Double = MatrixOperations.Multiply(AAinv, Nty)
        'v = ASI - l
        Dim Matrixv() As Double = MatrixOperations.Subtract(MatrixOperations.Multiply(A, SI), l)

        ' Compute with the results obtained for the translation parameters and residuals
        Dim mpntTarget As GeodeticPoint
        Dim parTrans As New TransformationParameters
        'Here we're also computing rotation angle, and scale factor for the historical record
        parTrans.ShiftX = SI(0)
        parTrans.ShiftY = SI(1)
        parTrans.a = SI(2)
        parTrans.b = SI(3)
        parTrans.ScaleFactor = Math.Sqrt((parTrans.a ^ 2) + (parTrans.b ^ 2))
        parTrans.Rotation = Math.Atan2(parTrans.b, parTrans.a)

        Dim RMSError As Double = 0
        Dim mpntTransformedPoints As New Collection

        For Each mpntTarget In TargetPoints
            ' Accumulates each point's squared northing and easting residuals.
            RMSError = RMSError + Math.Abs(Matrixv(i * 2) ^ 2 + Matrixv(i * 2 + 1) ^ 2)
            ' Adding the residual to the target gives A·SI, so each stored point is the fitted
            ' position of the matching source point.
            mpntTransformedPoints.Add(New GeodeticPoint With {.Northing = mpntTarget.Northing + Matrixv(i * 2), _
                                                  .Easting = mpntTarget.Easting + Matrixv(i * 2 + 1)})
            i = i + 1
        Next mpntTarget
        ' Divides by the redundancy, 2n − 4. For example, 3 points give 2. With exactly two points
        ' the divisor is zero and mo is not a finite number.
        RMSError = Math.Sqrt(RMSError / (2 * SourcePoints.Count - 4))

        Dim out As New TransformationOutput
        out.TransformationParameters = parTrans
        out.Matrixv = Matrixv
        out.mo = RMSError
        out.TranslatedPoints = mpntTransformedPoints
        Return out
    End Function
    Public Function TranslatePoints(ByVal SourcePoints As Collection, _
                                ByVal mTransformationParameters As HelmertTransformation.TransformationParameters) As Collection
        Dim TranslatedPoints As New Collection
        For Each SourcePoint As GeodeticPoint In SourcePoints
            ' Because this uses the same formula as the rows of A, passing the fitted parameters
            ' and the original source points reproduces TranslatedPoints.
            Dim TransformedPoint As GeodeticPoint = New GeodeticPoint With {
                .Northing = mTransformationParameters.ShiftX + (mTransformationParameters.a * SourcePoint.Northing) - (mTransformationParameters.b * SourcePoint.Easting), _
                .Easting = mTransformationParameters.ShiftY + (mTransformationParameters.b * SourcePoint.Northing) + (mTransformationParameters.a * SourcePoint.Easting)}
            TranslatedPoints.Add(TransformedPoint)
        Next SourcePoint
        TranslatePoints = TranslatedPoints
    End Function
End Class
