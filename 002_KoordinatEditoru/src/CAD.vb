' Builds screen-space GraphicsPath objects from layered drawing data and holds the small state
' classes a CAD view works with: screen, world and device extents, cursors, user command state and
' layers. BuildPath takes the layer list from MyDataEnvironment.Ds and, for each visible layer,
' adds the matching point, line, ellipse, text and triangle rows of the passed DataSet to that
' layer's path. Every coordinate goes through Drawing.Point.ToScreenF, so MyScreen's minimum point
' and scale factor and MyDevice.Height must be set before any path is built. Contour draws level
' lines over a grid into MyLinePath through the same conversion. Delaunay triangulates its 1-based
' Vertex array inside MyWorld's extent, and Point.CalcArithmeticHeight interpolates a height from
' neighbouring points.
Imports System.Drawing.Drawing2D
Public Class CAD

    ''' <summary>
    ''' Rebuilds one GraphicsPath per row of the Layer table, so MyLayerPath(n) belongs to layer row
    ''' n. A DataSet with no tables leaves every existing path untouched. Shape rows come from the
    ''' DataEnvironment argument, but layer names and visibility come from MyDataEnvironment.Ds, so
    ''' both must use the same layer names for anything to appear.
    ''' </summary>
    Public Sub BuildPath(objHeight As Single, DataEnvironment As DataSet)
        If DataEnvironment.Tables.Count > 0 Then
            ' Using the row count as the upper bound leaves one slot past the last layer index.
            ' Preserve keeps the existing paths so the loop can dispose them before replacing
            ' them.
            ReDim Preserve MyLayerPath(MyDataEnvironment.Ds.Tables("Layer").Rows.Count)
            Dim LayerName As String
            Dim LayerVisible As Boolean
            Dim PointPos As PointF
            Dim LineStart As PointF, LineEnd As PointF
            Dim EllipsePos As PointF
            Dim TextPos As PointF
            Dim TrianglePoints() As PointF
            Dim T1 As PointF, T2 As PointF, T3 As PointF
            ' One font family serves every label in the pass and is disposed once the loop ends.
            Dim LabelFamily As New FontFamily("Arial")

            For LayerIndex As Short = 0 To MyDataEnvironment.Ds.Tables("Layer").Rows.Count - 1
                ' The previous path is disposed before it is replaced, which releases its GDI+
                ' resources. A hidden layer still gets a fresh empty path, so it draws nothing.
                If MyLayerPath(LayerIndex) IsNot Nothing Then MyLayerPath(LayerIndex).Dispose()
                MyLayerPath(LayerIndex) = New GraphicsPath
                MyLayerPath(LayerIndex).Reset()
                LayerName = CStr(MyDataEnvironment.Ds.Tables("Layer").Rows(LayerIndex)("Name"))
                LayerVisible = CBool(MyDataEnvironment.Ds.Tables("Layer").Rows(LayerIndex)("Visible"))
                If LayerVisible Then
                    If Not IsNothing(DataEnvironment.Tables("Point")) Then
                        ' The filter is a DataTable expression, so any single quote in the layer
                        ' name is doubled to keep the string literal intact. Column 2 is passed as
                        ' the X argument of Drawing.Point and column 1 as Y.
                        For Each PointRow As DataRow In DataEnvironment.Tables("Point").Select("Layer='" & Replace(LayerName, "'", "''") & "'")
                            PointPos = New Drawing.Point(CDbl(PointRow(2)), CDbl(PointRow(1))).ToScreenF
                            ' A point is marked by a rectangle of almost zero size, and its column
                            ' 0 value is drawn as a label at the same spot in regular style at
                            ' size 10.
                            MyLayerPath(LayerIndex).AddRectangle(New RectangleF(PointPos.X, PointPos.Y, 0.00002F, 0.00002F))
                            MyLayerPath(LayerIndex).AddString(PointRow(0).ToString, LabelFamily, 0, 10, PointPos, StringFormat.GenericTypographic)
                        Next
                    End If
                    If Not IsNothing(DataEnvironment.Tables("Line")) Then
                        For Each LineRow As DataRow In DataEnvironment.Tables("Line").Select("Layer='" & Replace(LayerName, "'", "''") & "'")
                            ' As with points, Y1 and Y2 feed the X argument and X1 and X2 feed the
                            ' Y argument.
                            LineStart = New Drawing.Point(CDbl(LineRow("Y1")), CDbl(LineRow("X1"))).ToScreenF
                            LineEnd = New Drawing.Point(CDbl(LineRow("Y2")), CDbl(LineRow("X2"))).ToScreenF
                            MyLayerPath(LayerIndex).AddLine(LineStart.X, LineStart.Y, LineEnd.X, LineEnd.Y)
                        Next
                    End If
                    If Not IsNothing(DataEnvironment.Tables("Ellipse")) Then
                        For Each EllipseRow As DataRow In DataEnvironment.Tables("Ellipse").Select("Layer='" & Replace(LayerName, "'", "''") & "'")
                            EllipsePos = New Drawing.Point(CDbl(EllipseRow(2)), CDbl(EllipseRow(1))).ToScreenF
                            ' The column 2/1 position becomes the top-left corner of the bounding
                            ' box. The column 3 value times MyScreen.m sets both width and height,
                            ' so the circle scales with zoom: a value of 5 at m = 2 gives a
                            ' 10-pixel box.
                            MyLayerPath(LayerIndex).AddEllipse(New RectangleF(EllipsePos.X, EllipsePos.Y, CSng(EllipseRow(3)) * MyScreen.m, CSng(EllipseRow(3)) * MyScreen.m))
                        Next
                    End If
                    If Not IsNothing(DataEnvironment.Tables("Text")) Then
                        For Each TextRow As DataRow In DataEnvironment.Tables("Text").Select("Layer='" & Replace(LayerName, "'", "''") & "'")
                            TextPos = New Drawing.Point(CDbl(TextRow(2)), CDbl(TextRow(1))).ToScreenF
                            MyLayerPath(LayerIndex).AddString(TextRow(0).ToString, LabelFamily, 0, 10, TextPos, StringFormat.GenericDefault)
                        Next
                    End If
                    If Not IsNothing(DataEnvironment.Tables("Triangle")) Then
                        For Each TriangleRow As DataRow In DataEnvironment.Tables("Triangle").Select("Layer='" & Replace(LayerName, "'", "''") & "'")
                            ' Each triangle row holds three corners, with X values in columns 2, 5
                            ' and 8 and Y values in columns 1, 4 and 7. AddPolygon closes the
                            ' figure back to the first corner.
                            T1 = New Drawing.Point(CDbl(TriangleRow(2)), CDbl(TriangleRow(1))).ToScreenF
                            T2 = New Drawing.Point(CDbl(TriangleRow(5)), CDbl(TriangleRow(4))).ToScreenF
                            T3 = New Drawing.Point(CDbl(TriangleRow(8)), CDbl(TriangleRow(7))).ToScreenF
                            TrianglePoints = New PointF() {T1, T2, T3}
                            MyLayerPath(LayerIndex).AddPolygon(TrianglePoints)
                        Next
                    End If
                End If
            Next
            LabelFamily.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' This is the visible window in world units. ToScreenF subtracts MinPoint and multiplies by m,
    ''' and ToWorld divides by m, so m must be nonzero.
    ''' </summary>
    Public Class Screen
        Public MinPoint As CAD.Drawing.Point
        Public MaxPoint As CAD.Drawing.Point
        Public CenPoint As CAD.Drawing.Point
        Public m As Double
    End Class
    ''' <summary>
    ''' Each cursor is loaded from a .cur file in the Resources folder beside the executable when an
    ''' instance is created, so a missing file makes that construction throw. Last can hold a cursor
    ''' to restore later.
    ''' </summary>
    Public Class Cursors                              '// Program Cursors *.cur Formatında
        Public Normal As New Cursor(My.Application.Info.DirectoryPath + "\Resources\Default.cur")
        Public Pan As New Cursor(My.Application.Info.DirectoryPath + "\Resources\Pan.cur")
        Public ZoomIn As New Cursor(My.Application.Info.DirectoryPath + "\Resources\zoomin.cur")
        Public ZoomOut As New Cursor(My.Application.Info.DirectoryPath + "\Resources\zoomout.cur")
        Public ZoomWindow As New Cursor(My.Application.Info.DirectoryPath + "\Resources\zoomwindow.cur")
        Public Pick As New Cursor(My.Application.Info.DirectoryPath + "\Resources\Pick.cur")
        Public Last As Cursor
    End Class
    ''' <summary>
    ''' ToScreenF and ToWorld read Height to flip the Y axis, so it must match the current height of
    ''' the drawing surface.
    ''' </summary>
    Public Class Device
        Public obj As System.Windows.Forms.PictureBox
        Public Height, Width As Integer
        Public Cursor As Cursor
    End Class
    ''' <summary>
    ''' Triangulate sizes its enclosing triangle from the larger of the X and Y extents here and
    ''' centres it on CenPoint.
    ''' </summary>
    Public Class World
        Public MinPoint As CAD.Drawing.Point
        Public MaxPoint As CAD.Drawing.Point
        Public CenPoint As CAD.Drawing.Point
        Public m As Double

    End Class
    Public Class User
        Public ActiveCommand As String
        Public CommandHistory() As String

        Public CurrentScreenPoint As CAD.Drawing.Point
        Public CurrentWorldPoint As CAD.Drawing.Point
    End Class
    ''' <summary>
    ''' This is separate from Drawing.Layer further down: this one carries a visibility flag, while
    ''' that one carries order and type numbers.
    ''' </summary>
    Public Class Layer
        Public Name As String
        Public Color As Color
        Public Visible As Boolean
        Public Sub New()
        End Sub
        Public Sub New(strName As String)
            Me.Name = strName
        End Sub
    End Class

    ''' <summary>
    ''' Level lines reach the screen only through AddLine, which appends them to MyLinePath.
    ''' </summary>
    Public Class Contour                   '//Bilinmeyen Noktaların Kotlarını Hesaplayıp Eş Yükseklik Eğrisi Çizme
        ''' <summary>
        ''' Builds an 11 by 11 test grid of random heights, randomised grid coordinates and ten
        ''' ascending levels, then hands them to Conrec. Each height is i*j times 0, 1 or 2, plus 1,
        ''' so values run from 1 to 201. As a result zlow stays 0, zhigh stays 250, and the levels
        ''' are spread over 0 to 250.
        ''' </summary>
        Public Sub CreateContour()
            Dim x() As Double
            Dim y() As Double
            Dim z(10, 10) As Double
            Dim h() As Double
            Dim xlow, xhigh, ylow, yhigh, zlow, zhigh As Double
            Dim i, j As Integer

            ReDim x(10)
            ReDim y(10)
            ReDim h(10)

            'Z dizisine veri yazalım

            xlow = 10
            ylow = 10
            xhigh = 160
            yhigh = 100
            ' Randomize seeds Rnd from the system timer, so each call produces a different
            ' surface.
            Randomize()

            zlow = 0
            zhigh = 250

            For i = 0 To 10
                For j = 0 To 10
                    ' For i = 4 and j = 5 the product is 20 times Int(3*Rnd), which is 0, 1 or 2,
                    ' so the height is 1, 21 or 41.
                    z(i, j) = ((i * j) * Int(3 * Rnd())) + 1
                    zlow = Math.Min(zlow, z(i, j))
                    zhigh = Math.Max(zhigh, z(i, j))
                Next j
            Next i

            'X, Y ve H dizilerimize veri yazmaya hazırlık yapalım
            j = 1
            Do While j <= 10
                ' Index 0 of x, y and h is left at 0. For j = 1 the base is 100 - 9 = 91, plus up
                ' to 100 at random.
                y(j) = 100 * Rnd() + yhigh - j * (yhigh - ylow) / 10
                j = j + 1
            Loop

            i = 1
            Do While i <= 10
                ' The base of x(i) is 10 + 15*i, which is 25 for i = 1, plus up to 300 at random.
                x(i) = 300 * Rnd() + i * (xhigh - xlow) / 10 + xlow
                i = i + 1
            Loop

            j = 1
            Do While j <= 10
                ' Level j gets a base of j * 250 / 11, about 22.7 per step, plus less than one
                ' step at random, so the levels stay ascending.
                h(j) = (zhigh - zlow) / 11 * Rnd() + j * (zhigh - zlow) / 11
                j = j + 1
            Loop

            ' Bounds of 10 and 10 give 10 by 10 cells over the 11 by 11 grid, and nc = 10 uses
            ' levels h(0) to h(9).
            Conrec(z, 10, 10, x, y, h, 10)

        End Sub


        ''' <summary>
        ''' Traces level lines through a rectangular grid. d(i, j) is the height at x(i), y(j), iub
        ''' and jub are the highest cell indexes, and z(0) to z(nc - 1) are the levels. Each cell
        ''' reads its i + 1 and j + 1 corners, so d must allow indexes up to iub and jub, x up to
        ''' iub, and y up to jub. Every segment found is passed to AddLine, and nothing is returned.
        ''' </summary>
        Public Sub Conrec(ByRef d(,) As Double, _
                          ByRef iub As Integer, _
                          ByRef jub As Integer, _
                          ByRef x() As Double, _
                          ByRef y() As Double, _
                          ByRef z() As Double, _
                          ByRef nc As Integer)
            Dim m1 As Double
            Dim m2 As Double
            Dim m3 As Double
            Dim case_value As Short
            Dim dmin As Double
            Dim dmax As Double
            Dim x1 As Double = 0
            Dim x2 As Double = 0
            Dim y1 As Double = 0
            Dim y2 As Double = 0
            Dim h(4) As Double
            Dim i As Short
            Dim sh(4) As Double
            Dim xh(4) As Double
            Dim yh(4) As Double
            Dim j As Short
            Dim m As Double
            Dim k As Short

            Dim temp1 As Double

            ' im and jm give the corner offsets for corners 1 to 4: (i, j), (i+1, j), (i+1, j+1),
            ' (i, j+1). These go round the cell, so corners m and m + 1 are always neighbours.
            Dim im() As Double = New Double(3) {}
            Dim jm() As Double

            im(0) = 0
            im(1) = 1
            im(2) = 1
            im(3) = 0

            jm = New Double(3) {}
            jm(0) = 0
            jm(1) = 0
            jm(2) = 1
            jm(3) = 1

            ' castab is indexed by the signs of a first corner, the cell centre and the next
            ' corner (0 below, 1 on, 2 above the level). It picks which of nine segment shapes
            ' crosses that triangle. A result of 0 means no segment, as when all three lie
            ' strictly on one side.
            Dim castab(,,) As Integer = New Integer(2, 2, 2) {}

            castab(0, 0, 0) = 0
            castab(0, 0, 1) = 0
            castab(0, 0, 2) = 8
            castab(0, 1, 0) = 0
            castab(0, 1, 1) = 2
            castab(0, 1, 2) = 5
            castab(0, 2, 0) = 7
            castab(0, 2, 1) = 6
            castab(0, 2, 2) = 9
            castab(1, 0, 0) = 0
            castab(1, 0, 1) = 3
            castab(1, 0, 2) = 4
            castab(1, 1, 0) = 1
            castab(1, 1, 1) = 3
            castab(1, 1, 2) = 1
            castab(1, 2, 0) = 4
            castab(1, 2, 1) = 3
            castab(1, 2, 2) = 0
            castab(2, 0, 0) = 9
            castab(2, 0, 1) = 6
            castab(2, 0, 2) = 7
            castab(2, 1, 0) = 5
            castab(2, 1, 1) = 2
            castab(2, 1, 2) = 0
            castab(2, 2, 0) = 8
            castab(2, 2, 1) = 0
            castab(2, 2, 2) = 0

            temp1 = 0
            ' An empty grid, no levels or levels that are not strictly ascending raise a message
            ' box, and nothing is drawn.
            If ((iub <= 0) Or (jub <= 0)) Then temp1 = -1
            If (nc <= 0) Then temp1 = -1

            For k = 1 To (nc - 1)
                If (z(k) <= z(k - 1)) Then temp1 = -1
            Next k
            If (temp1 <> 0) Then
                MsgBox("Error in input parameters", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Rows are walked from the top index down and columns from left to right. Every cell
            ' is handled on its own, so this order affects only the order in which segments are
            ' added.
            For j = (jub - 1) To 0 Step -1
                For i = 0 To (iub - 1)
                    ' dmin and dmax become the lowest and highest of the cell's four corners. A
                    ' cell lying wholly below the first level or above the last is skipped at
                    ' once.
                    If d(i, j) < d(i, j + 1) Then
                        dmin = d(i, j)
                    Else
                        dmin = d(i, j + 1)
                    End If
                    If d(i + 1, j) < dmin Then dmin = d(i + 1, j)
                    If d(i + 1, j + 1) < dmin Then dmin = d(i + 1, j + 1)
                    If d(i, j) > d(i, j + 1) Then
                        dmax = d(i, j)
                    Else
                        dmax = d(i, j + 1)
                    End If
                    If d(i + 1, j) > dmax Then dmax = d(i + 1, j)
                    If d(i + 1, j + 1) > dmax Then dmax = d(i + 1, j + 1)
                    If ((dmax < z(0)) Or (dmin > z((nc - 1)))) Then GoTo nextIand_nextJ
                    For k = 0 To (nc - 1)
                        ' Only levels between the cell's lowest and highest corner can cross it.
                        If ((z(k) < dmin) Or (z(k) > dmax)) Then GoTo NextK

                        ' m runs from 4 down to 0 so the four corners are filled before the
                        ' centre, whose height and position are their averages. h holds each
                        ' height minus the level, so its sign tells which side of the level that
                        ' point lies on.
                        For m = 4 To 0 Step -1
                            If (m > 0) Then
                                h((m)) = d((i + im((m - 1))), (j + jm((m - 1)))) - z(k)
                                xh((m)) = x((i + im((m - 1))))
                                yh((m)) = y((j + jm((m - 1))))
                            Else
                                h(0) = (h(1) + h(2) + h(3) + h(4)) / 4
                                xh(0) = (x(i) + x((i + 1))) / 2
                                yh(0) = (y(j) + y((j + 1))) / 2
                            End If
                            If (h((m)) > 0) Then
                                sh((m)) = 2
                            ElseIf (h((m)) < 0) Then
                                sh((m)) = 0
                            Else
                                sh((m)) = 1
                            End If
                        Next m

                        ' The cell is cut into four triangles, each made of the centre (m2 = 0)
                        ' and two neighbouring corners m1 and m3. For m = 4, m3 wraps round to
                        ' corner 1.
                        For m = 1 To 4
                            m1 = m
                            m2 = 0
                            m3 = (m + 1)
                            If (m3 = 5) Then
                                m3 = 1
                            End If
                            ' For example, signs 2, 0, 2 (both corners above, centre below) give
                            ' case 7: a segment between the crossing on the m1–centre edge and the
                            ' crossing on the centre–m3 edge. Cases 1 to 3 join points that lie
                            ' exactly on the level, so they need no interpolation.
                            case_value = castab(sh((m1)), sh((m2)), sh((m3)))
                            Select Case case_value
                                'Case 0 is above 3rd layer(z(k)) will bot draw anything.
                                Case 1

                                    'pozitions of the first and second line
                                    x1 = xh((m1))
                                    y1 = yh((m1))
                                    x2 = xh((m2))
                                    y2 = yh((m2))

                                Case 2

                                    'encase 2 first depends with 1.pozition
                                    'pozitions of the first and second line
                                    x1 = xh((m2))
                                    y1 = yh((m2))
                                    x2 = xh((m3))
                                    y2 = yh((m3))

                                Case 3

                                    'encase 3 first depends with 2.pozition
                                    'pozitions of the first and second line
                                    x1 = xh((m3))
                                    y1 = yh((m3))
                                    x2 = xh((m1))
                                    y2 = yh((m1))

                                Case 4

                                    'encase 4 first depends with 1-2.pozitions and ends in 3.pozition
                                    'pozitions of the first and second line
                                    x1 = xh((m1))
                                    y1 = yh((m1))
                                    ' This is linear interpolation of where the height difference
                                    ' reaches zero between two points. With h(m2) = -1 at x = 0
                                    ' and h(m3) = 3 at x = 4, it gives (3*0 - (-1)*4) / (3 - (-1))
                                    ' = 1. In every interpolating case the two values have
                                    ' opposite signs, so the denominator is never zero.
                                    x2 = ((h((m3)) * xh((m2)) - h((m2)) * xh((m3))) / (h((m3)) - h((m2))))
                                    y2 = ((h((m3)) * yh((m2)) - h((m2)) * yh((m3))) / (h((m3)) - h((m2))))
                                Case 5

                                    'encase 4 first depends with 1-3.pozitions and ends in 2.pozition
                                    'pozitions of the first and second line
                                    x1 = xh((m2))
                                    y1 = yh((m2))
                                    x2 = ((h((m1)) * xh((m3)) - h((m3)) * xh((m1))) / (h((m1)) - h((m3))))
                                    y2 = ((h((m1)) * yh((m3)) - h((m3)) * yh((m1))) / (h((m1)) - h((m3))))
                                Case 6

                                    'encase 4 first depends with 2-3.pozitions and ends in 1.pozition
                                    'pozitions of the first and second line
                                    x1 = xh((m3))
                                    y1 = yh((m3))
                                    x2 = ((h((m2)) * xh((m1)) - h((m1)) * xh((m2))) / (h((m2)) - h((m1))))
                                    y2 = ((h((m2)) * yh((m1)) - h((m1)) * yh((m2))) / (h((m2)) - h((m1))))
                                Case 7

                                    'encase 4 first depends with 1.pozition and ends in 2-3.pozitions
                                    'and 2-3.pozitions depends with 1.pozition
                                    'pozitions of the first and second line
                                    x1 = ((h((m2)) * xh((m1)) - h((m1)) * xh((m2))) / (h((m2)) - h((m1))))
                                    y1 = ((h((m2)) * yh((m1)) - h((m1)) * yh((m2))) / (h((m2)) - h((m1))))
                                    x2 = ((h((m3)) * xh((m2)) - h((m2)) * xh((m3))) / (h((m3)) - h((m2))))
                                    y2 = ((h((m3)) * yh((m2)) - h((m2)) * yh((m3))) / (h((m3)) - h((m2))))
                                Case 8
                                    'encase 4 first depends with 3.pozition and ends in 1-2.pozitions
                                    'and 1-2.pozitions depends with 1.pozition
                                    'pozitions of the first and second line
                                    x1 = ((h((m3)) * xh((m2)) - h((m2)) * xh((m3))) / (h((m3)) - h((m2))))
                                    y1 = ((h((m3)) * yh((m2)) - h((m2)) * yh((m3))) / (h((m3)) - h((m2))))
                                    x2 = ((h((m1)) * xh((m3)) - h((m3)) * xh((m1))) / (h((m1)) - h((m3))))
                                    y2 = ((h((m1)) * yh((m3)) - h((m3)) * yh((m1))) / (h((m1)) - h((m3))))
                                Case 9

                                    'encase 4 first depends with 1-3.pozitions and ends in 2.pozition
                                    'and 2.pozitions depends with 1-3.pozitions
                                    'pozitions of the first and second line
                                    x1 = ((h((m1)) * xh((m3)) - h((m3)) * xh((m1))) / (h((m1)) - h((m3))))
                                    y1 = ((h((m1)) * yh((m3)) - h((m3)) * yh((m1))) / (h((m1)) - h((m3))))
                                    x2 = ((h((m2)) * xh((m1)) - h((m1)) * xh((m2))) / (h((m2)) - h((m1))))
                                    y2 = ((h((m2)) * yh((m1)) - h((m1)) * yh((m2))) / (h((m2)) - h((m1))))

                            End Select

                            ' Cases 1 to 9 are handed to AddLine.
                            If ((case_value > 0) And (case_value < 10)) Then
                                ' The endpoints are in the grid's own units, and AddLine converts
                                ' them to screen space.
                                AddLine(New Drawing.Point(x1, y1), New Drawing.Point(x2, y2))
                            End If
                        Next m

NextK:
                    Next k
nextIand_nextJ:
                Next i
            Next j
        End Sub
        ''' <summary>
        ''' Appends one segment to the shared MyLinePath in screen coordinates. It does nothing
        ''' while MyDataEnvironment.Ds has no Cizgi table.
        ''' </summary>
        Public Sub AddLine(Point1 As Drawing.Point, Point2 As Drawing.Point)
            If IsNothing(MyDataEnvironment.Ds.Tables("Cizgi")) Then Exit Sub
            Dim P As System.Drawing.PointF, P1 As System.Drawing.PointF
            P = Point1.ToScreenF
            P1 = Point2.ToScreenF
            MyLinePath.AddLine(P.X, P.Y, P1.X, P1.Y)
        End Sub
    End Class
    ''' <summary>
    ''' Vertex and Triangle are used from index 1. The three slots after the last real vertex hold
    ''' the enclosing triangle, so at most MaxVertices - 3 points fit. Triangulate uses a vertex
    ''' index of 0 to mark a cleared edge, so vertex numbering must start at 1.
    ''' </summary>
    Public Class Delaunay
        '///Üçgen ve Nokta Struct lları -----------------------------------------------------------
        Public Structure dTriangle
            Dim vv0 As Long
            Dim vv1 As Long
            Dim vv2 As Long
        End Structure

        Public Structure dVertex
            Dim x As Double
            Dim y As Double
            Dim z As Double
        End Structure

        Private Const MaxVertices As Integer = 50000
        Private Const MaxTriangles As Integer = 100000

        Public Vertex(MaxVertices) As dVertex
        Public Triangle(MaxTriangles) As dTriangle
        ''' <summary>
        ''' Finds the circumcentre of the triangle where the perpendicular bisectors of edges 1–2
        ''' and 2–3 meet. It then tests whether (xp, yp) is no farther from that centre than vertex
        ''' 2, so a point exactly on the circle counts as inside.
        ''' </summary>
        Private Function InCircle(xp As Double,
                                  yp As Double,
                                  x1 As Double,
                                  y1 As Double,
                                  x2 As Double,
                                  y2 As Double,
                                  x3 As Double,
                                  y3 As Double) As Boolean
            '//Noktanın Circle da olup olmadığını Öğrenir
            Dim m1, m2, xc, yc As Double
            Dim mx1, mx2, my1, my2 As Double
            ' A horizontal edge has a vertical bisector, so the centre's X is that edge's midpoint
            ' and the other bisector gives Y. For (0,0), (2,0), (0,2) the bisector has slope 1
            ' through (1, 1), so the centre is (1, 1) with squared radius 2.
            If Math.Abs(y2 - y1) < 0.00000000000000001 Then
                m2 = -(x3 - x2) / (y3 - y2)
                mx2 = (x2 + x3) / 2
                my2 = (y2 + y3) / 2
                xc = (x2 + x1) / 2
                yc = m2 * (xc - mx2) + my2
            ElseIf Math.Abs(y3 - y2) < 0.00000000000000001 Then
                m1 = -(x2 - x1) / (y2 - y1)
                mx1 = (x1 + x2) / 2
                my1 = (y1 + y2) / 2
                xc = (x3 + x2) / 2
                yc = m1 * (xc - mx1) + my1
            Else
                m1 = -(x2 - x1) / (y2 - y1)
                m2 = -(x3 - x2) / (y3 - y2)
                mx1 = (x1 + x2) / 2
                mx2 = (x2 + x3) / 2
                my1 = (y1 + y2) / 2
                my2 = (y2 + y3) / 2
                ' Subtracting 1e-17 keeps the denominator from being exactly zero when the two
                ' bisector slopes are equal.
                xc = (m1 * mx1 - m2 * mx2 + my2 - my1) / (m1 - m2 - 0.00000000000000001)
                yc = m1 * (xc - mx1) + my1
            End If

            ' Squared distances are compared, so no square root is needed. For the example above,
            ' (1, 1.2) gives 0.04, which is no more than 2. When no Return is reached the function
            ' yields False.
            If (((xp - xc) ^ 2 + (yp - yc) ^ 2) <= ((x2 - xc) ^ 2 + (y2 - yc) ^ 2)) Then Return True
        End Function

        ''' <summary>
        ''' Triangulates Vertex(1) to Vertex(nvert) and returns the triangle count, leaving the
        ''' triangles as vertex indexes in Triangle(1) to Triangle(ntri). Points are inserted one at
        ''' a time into a triangulation that starts as one large enclosing triangle. Each insertion
        ''' removes every triangle whose circumcircle holds the new point, then fills the hole with
        ''' triangles fanned out from that point.
        ''' </summary>
        Public Function Triangulate(nvert As Long) As Long 'TrianGle Return Etsin
            '//Delaunay Yöntemi ile Üçgenleme Yapar-------
            Dim complete(MaxTriangles) As Boolean
            Dim edges(2, MaxTriangles * 3) As Long
            Dim nedge As Long
            Dim trimax As Double

            '/// Supertriangle Oluştur
            trimax = Math.Max(MyWorld.MaxPoint.X - MyWorld.MinPoint.X, MyWorld.MaxPoint.Y - MyWorld.MinPoint.Y)
            Vertex(nvert + 1).x = MyWorld.CenPoint.X - 20 * trimax : Vertex(nvert + 1).y = MyWorld.CenPoint.Y - 10 * trimax
            Vertex(nvert + 2).x = MyWorld.CenPoint.X : Vertex(nvert + 2).y = MyWorld.CenPoint.Y + 20 * trimax
            Vertex(nvert + 3).x = MyWorld.CenPoint.X + 20 * trimax : Vertex(nvert + 3).y = MyWorld.CenPoint.Y - 10 * trimax
            Triangle(1).vv0 = nvert + 1 : Triangle(1).vv1 = nvert + 2 : Triangle(1).vv2 = nvert + 3
            complete(1) = False
            Dim i, j, k As Integer
            Dim ntri As Integer = 1

            '//Noktaları Ekleyelim
            For i = 1 To nvert
                nedge = 0
                '//Üçgeni noktayı çevreler foldur.
                j = 0
                Do
                    j += 1
                    If complete(j) = False Then
                        ' Each triangle whose circumcircle holds the new vertex adds its three
                        ' edges to the edge list, in its own vertex order.
                        If InCircle(Vertex(i).x, Vertex(i).y, Vertex(Triangle(j).vv0).x, Vertex(Triangle(j).vv0).y, Vertex(Triangle(j).vv1).x, Vertex(Triangle(j).vv1).y, Vertex(Triangle(j).vv2).x, Vertex(Triangle(j).vv2).y) Then
                            edges(1, nedge + 1) = Triangle(j).vv0 : edges(2, nedge + 1) = Triangle(j).vv1
                            edges(1, nedge + 2) = Triangle(j).vv1 : edges(2, nedge + 2) = Triangle(j).vv2
                            edges(1, nedge + 3) = Triangle(j).vv2 : edges(2, nedge + 3) = Triangle(j).vv0
                            nedge = nedge + 3
                            ' Removal copies the last triangle into slot j and steps j back, so
                            ' the moved triangle is tested before the loop goes on.
                            Triangle(j).vv0 = Triangle(ntri).vv0
                            Triangle(j).vv1 = Triangle(ntri).vv1
                            Triangle(j).vv2 = Triangle(ntri).vv2
                            complete(j) = complete(ntri)
                            j = j - 1
                            ntri = ntri - 1
                        End If
                    End If
                Loop Until j >= ntri

                '//Hataya Düşmemek için nedge kadar orayı bir for la foldur
                For j = 1 To nedge - 1
                    If (edges(1, j) <> 0) And (edges(2, j) <> 0) Then
                        For k = j + 1 To nedge
                            If (edges(1, k) <> 0) And (edges(2, k) <> 0) Then
                                If (edges(1, j) = edges(2, k)) AndAlso (edges(2, j) = edges(1, k)) Then
                                    edges(1, j) = 0
                                    edges(2, j) = 0
                                    edges(1, k) = 0
                                    edges(2, k) = 0
                                End If
                            End If
                        Next
                    End If

                Next

                '///Yeni üçgeni oluşturalım
                For j = 1 To nedge
                    If (edges(1, j) <> 0) And (edges(2, j) <> 0) Then   '//Burada yine sıfır olma durum go kur
                        ntri = ntri + 1
                        Triangle(ntri).vv0 = edges(1, j)
                        Triangle(ntri).vv1 = edges(2, j)
                        Triangle(ntri).vv2 = i
                        complete(ntri) = False
                    End If
                Next
            Next

            j = 0 'Incircle Foldunda j sıfırlanmadıgından dolayı bu yapılmalı'
            '//Supertriangle Martadaki Üçgenleri Siler
            Do
                j = j + 1
                ' The same swap-and-step-back removal drops every triangle with a corner index
                ' above nvert, that is, one touching the enclosing triangle.
                If Triangle(j).vv0 > nvert Or Triangle(j).vv1 > nvert Or Triangle(j).vv2 > nvert Then
                    Triangle(j).vv0 = Triangle(ntri).vv0
                    Triangle(j).vv1 = Triangle(ntri).vv1
                    Triangle(j).vv2 = Triangle(ntri).vv2
                    j = j - 1
                    ntri = ntri - 1
                End If
            Loop Until j >= ntri
            Triangulate = ntri
        End Function

    End Class
    ''' <summary>
    ''' Holds the drawing's contents as untyped Collections together with its own extents. Its
    ''' nested Point is the coordinate type used throughout CAD.
    ''' </summary>
    Public Class Drawing                                         '//CizimSekil Nokta,Cizgi ve Yaziyi Kendi Icinde Babindirir
        Public Points As New Collection
        Public Lines As New Collection
        Public Texts As New Collection
        Public Layers As New Collection
        Public MinPoint As CAD.Drawing.Point
        Public MaxPoint As CAD.Drawing.Point
        Public CenPoint As CAD.Drawing.Point
        Public m As Double

        ''' <summary>
        ''' Z stays 0 unless it is passed in or set later, for example by CalcArithmeticHeight.
        ''' </summary>
        Public Class Point
            Public Nn As String
            ' /// Triangulation Olduğu Yerde Kaybolur
            '  '//Aslında Z Sonradan Bulunduğu için Nokta Trangulate Edilmeden Önce Elimizde Olmadığı için-----------

            Public Y, X, Z As Double
            Public Tabaka As Layer

            ''' <summary>
            ''' Arguments are taken in X, Y order, so a caller that passes a table's column 2 first
            ''' makes that column X.
            ''' </summary>
            Public Sub New(sx As Double, sy As Double, Optional sz As Double = 0)
                Me.X = sx
                Me.Y = sy
                Me.Z = sz
            End Sub
            Public Sub New()
            End Sub
            ''' <summary>
            ''' Narrows the Double coordinates to Single for GDI+ drawing.
            ''' </summary>
            Public Function ToPointF() As System.Drawing.PointF
                Dim Sn As New System.Drawing.PointF()
                Sn.X = Me.X
                Sn.Y = Me.Y
                Return Sn

            End Function

            ''' <summary>
            ''' Maps world coordinates to device pixels as X = m·(X − MinX) and Y = Height − m·(Y −
            ''' MinY), flipping Y because screen rows grow downward. With m = 2, MinPoint (100, 50)
            ''' and Height 600, world point (110, 60) becomes (20, 580).
            ''' </summary>
            Public Function ToScreenF() As System.Drawing.PointF
                Dim Sn = New Drawing.Point(MyScreen.m * (Me.X - MyScreen.MinPoint.X),
                                           MyDevice.Height - MyScreen.m * (Me.Y - MyScreen.MinPoint.Y), 0)
                Return Sn.ToPointF
            End Function
            '//Worlde Girildiği İçin Elimizdeki paketdeki noktanın koordinatını world olara çevirir tüm sayfadaki sisteme göre-
            Public Function ToWorld() As CAD.Drawing.Point
                ' This is the inverse of ToScreenF for a point holding pixel values. With the same
                ' settings, (20, 580) gives back (110, 60).
                Dim Sn = New Drawing.Point(Me.X / MyScreen.m + MyScreen.MinPoint.X,
                    (MyDevice.Height - Me.Y) / MyScreen.m + MyScreen.MinPoint.Y, 0)
                Return Sn
            End Function

            ''' <summary>
            ''' Weights each neighbour's Z by 1/distance, stores the weighted mean in Me.Z and
            ''' returns it. For Me at (0, 0) with neighbours (3, 0) at Z 10 and (0, 1) at Z 20, the
            ''' sums are 10/3 + 20 and 1/3 + 1, giving 17.5.
            ''' </summary>
            Public Function CalcArithmeticHeight(MyPoints() As Point) As Double
                Dim d(0 To MyPoints.Length - 1) As Double
                Dim Sum1 As Double
                Dim Sum2 As Double
                For i As Integer = 0 To MyPoints.Length - 1
                    ' The tiny addend keeps a neighbour at exactly the same spot from causing a
                    ' division by zero. Such a neighbour then gets an enormous weight, so its Z
                    ' dominates.
                    d(i) = Math.Sqrt((Me.X - MyPoints(i).X) ^ 2 + (Me.Y - MyPoints(i).Y) ^ 2) + 0.000000000000000001
                    Sum1 += (MyPoints(i).Z / d(i))
                    Sum2 += 1 / d(i)
                Next
                ' With an empty array both sums stay 0, so Z becomes NaN.
                Me.Z = Sum1 / Sum2
                Return Me.Z
            End Function

        End Class

        Public Class Line
            Public P1, P2 As CAD.Drawing.Point
            Public Kalinlik As Byte
            Public Tabaka As Layer
        End Class

        Public Class Text
            Public P1 As CAD.Drawing.Point
            Public Boyut As Integer
            Public Metin As String
            Public Yon As Double
            Public Tabaka As Layer
        End Class

        Public Class Layer
            Public Adi As String
            Public Renk As Color
            Public Order As Integer
            Public Tip As Integer
            Public Sub New()
            End Sub
            Public Sub New(strAdi As String)
                Me.Adi = strAdi
            End Sub
        End Class

        Public Class Symbol
            Public P1 As CAD.Drawing.Point
            Public ID As Integer
            Public Boyut As Integer
        End Class

        Public Class Polyline
            Public Verteksler As Collection
            Public Kalinlik As Integer
            Public Tabaka As Layer
        End Class

        ''' <summary>
        ''' Holds full Point objects, whereas Delaunay.dTriangle holds only indexes into the Vertex
        ''' array.
        ''' </summary>
        Public Class Triangle

            Public Point1 As CAD.Drawing.Point
            Public Point2 As CAD.Drawing.Point
            Public Point3 As CAD.Drawing.Point
            Public Layer As CAD.Drawing.Layer

        End Class
    End Class


End Class
