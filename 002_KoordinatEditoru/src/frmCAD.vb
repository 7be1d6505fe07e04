' Shows the drawing's layer paths in a picture box and lets the user zoom and pan them, zoom to a
' window or to the extents, add a map sheet frame, triangulate the stored points and save the
' data. The view lives in shared objects: MyScreen holds the scale m and the world MinPoint, and
' MyDevice holds the picture box size. Wheel zoom, click zoom and middle-button panning change
' MyScreen and move the existing paths with a matrix, so nothing is rebuilt. Window zoom, zoom to
' extents, painting and data edits instead set MyScreen and call MyCAD.BuildPath before drawing.
' Redraws go through DrawPaths, which gives the layer path at index i the pen colour of row i of
' the Layer table.
Option Strict On

Imports System.Math
Imports System.Drawing.Drawing2D
Imports Geomatics.Geodesy
Public Class frmCAD
    ''' <summary>
    ''' Each zoom step scales the view by this factor, in or out about the centre of the picture
    ''' box.
    ''' </summary>
    Const ZoomFactor As Double = 1.25
    ''' <summary>
    ''' Chosen once in Load and used for the status bar coordinates.
    ''' </summary>
    Dim strCoordDisplayDecimalFormat As String
    Dim MyDelaunay As CAD.Delaunay
    ''' <summary>
    ''' Last mouse position in pixels while panning; each move translates by the difference from it,
    ''' then stores the new position.
    ''' </summary>
    Dim tmpPoint As PointF
    ''' <summary>
    ''' Pixel corners of the zoom window; only WindowPnt1 is read, as the fixed corner of the rubber
    ''' band.
    ''' </summary>
    Dim WindowPnt1, WindowPnt2 As PointF
    ''' <summary>
    ''' ZoomWindow treats UserPnt1 being Nothing as no corner picked yet, and sets it back to
    ''' Nothing after the second click.
    ''' </summary>
    Dim UserPnt1, UserPnt2 As CAD.Drawing.Point
    Dim ZoomRectangle As Rectangle
    Dim ZoomRectangleColor As Color

    Dim MyCursors As CAD.Cursors

    Public Sub New()
        InitializeComponent()
        MyCursors = New CAD.Cursors
        MyDelaunay = New CAD.Delaunay
        ' The picture box is black, so the zoom window is drawn in white.
        ZoomRectangleColor = Color.White
        ' These two handlers are attached here rather than by Handles clauses.
        AddHandler PictureBox1.MouseDown, AddressOf PictureBox1_MouseDown
        AddHandler PictureBox1.MouseMove, AddressOf PictureBox1_MouseMove
        ' Mono neither paints a form that its controls cover nor sizes the top panel to both its
        ' strips, so the paths are drawn on the content panel's paint too and the panel keeps
        ' the height of the menu and the toolbar.
        AddHandler ToolStripContainer2.ContentPanel.Paint, AddressOf frmCAD_Paint
        ToolStripContainer2.TopToolStripPanel.AutoSize = False
        ToolStripContainer2.TopToolStripPanel.Height = MenuStrip1.Height + ToolStrip1.Height
        ToolStrip1.PerformLayout()
    End Sub

    Private Sub frmCAD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Cursor = MyCursors.Normal
        ' A centre X below 360 is shown with eight decimals, any other with three.
        If MyWorld.CenPoint.X < 360 Then
            strCoordDisplayDecimalFormat = "N8"
        Else
            strCoordDisplayDecimalFormat = "N3"
        End If
    End Sub

    ''' <summary>
    ''' Matrix calls prepend by default, so the scale acts before the translation: x becomes x/1.25
    ''' + ShiftX. With a width of 1000, ShiftX is 100 and pixel 500 maps to 400 + 100 = 500, so the
    ''' centre stays fixed. MinPoint is moved with the new, smaller m, which gives the world size of
    ''' the shift at the new scale.
    ''' </summary>
    Private Sub CADZoomOut(ByVal translateMatrix As Matrix, ByVal ShiftX As Double, ByVal ShiftY As Double)
        With translateMatrix
            .Translate(CSng(ShiftX), CSng(ShiftY))
            .Scale(CSng(1 / ZoomFactor), CSng(1 / ZoomFactor))
        End With
        MyScreen.m /= ZoomFactor
        With MyScreen
            .MinPoint.X -= ShiftX / MyScreen.m
            .MinPoint.Y -= ShiftY / MyScreen.m
        End With
    End Sub
    ''' <summary>
    ''' Here the translation acts first: x becomes (x - ShiftX) * 1.25, so old pixel 100 becomes the
    ''' left edge and pixel 500 stays at 500. MinPoint moves by the shift at the old scale, so m
    ''' must be raised only after it.
    ''' </summary>
    Private Sub CADZoomIn(ByVal translateMatrix As Matrix, ByVal ShiftX As Double, ByVal ShiftY As Double)

        With translateMatrix
            .Scale(CSng(ZoomFactor), CSng(ZoomFactor))
            .Translate(CSng(-ShiftX), CSng(-ShiftY))
        End With
        With MyScreen
            .MinPoint.X += ShiftX / MyScreen.m
            .MinPoint.Y += ShiftY / MyScreen.m
        End With
        MyScreen.m *= ZoomFactor
    End Sub
    ''' <summary>
    ''' The matrix is applied to the paths already on screen, so repeated steps compound. The
    ''' selection path gets the same matrix and stays aligned with the layers.
    ''' </summary>
    Private Sub TransformPaths(ByVal translateMatrix As Matrix)
        Dim i As Short
        For i = 0 To CShort(MyLayerPath.GetUpperBound(0) - 1)
            MyLayerPath(i).Transform(translateMatrix)
        Next
        MySelectedObjectPath.Transform(translateMatrix)
    End Sub

    Private Sub frmCAD_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim MouseMoveValue As Integer

        ' Only the sign is used, so one wheel event gives one zoom step whatever its size: a delta
        ' of 120 with three scroll lines gives 3 and zooms in once, and -120 zooms out once.
        MouseMoveValue = CInt(e.Delta * SystemInformation.MouseWheelScrollLines / 120)

        Dim ZoomDirection As Short

        ZoomDirection = CShort(Sign(MouseMoveValue))
        CADZoomStep(ZoomDirection)
    End Sub
    ''' <summary>
    ''' One ZoomFactor step about the view centre: in for a positive direction, out for a negative
    ''' one. The wheel and the ZoomIn and ZoomOut clicks both go through here.
    ''' </summary>
    Private Sub CADZoomStep(ByVal ZoomDirection As Short)
        ' The shift is half the size that one step takes away: for a height of 600 it is (600 -
        ' 480) / 2 = 60 pixels.
        Dim ShiftX, ShiftY As Double
        Dim translateMatrix As New Matrix

        'Başlangıç noktalarını bir düşüncede eşitliyoruz.
        'Sonra eğer boyutlar büyüyorsa başlangıç pozisyonu değişecek.
        ShiftX = (MyDevice.Width - (MyDevice.Width / ZoomFactor)) / 2
        ShiftY = (MyDevice.Height - (MyDevice.Height / ZoomFactor)) / 2

        ' A zero direction matches no case, so the matrix stays identity and the view only
        ' redraws.
        Select Case ZoomDirection
            Case Is < 0
                CADZoomOut(translateMatrix, ShiftX, ShiftY)
            Case Is > 0
                CADZoomIn(translateMatrix, ShiftX, ShiftY)
        End Select

        ' Every layer is transformed, so the paths follow the screen whichever layers hold shapes.
        TransformPaths(translateMatrix)
        DrawPaths()
    End Sub
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            ' The middle button starts a pan; MouseUp ends it and restores the cursor.
            tmpPoint = New PointF(e.X, e.Y)
            ' Stored so that MouseUp can restore the cursor that was active before the pan.
            MyCursors.Last = PictureBox1.Cursor
            PictureBox1.Cursor = MyCursors.Pan
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            ' A left click acts on the command set by the toolbar buttons; any other command, such
            ' as NoktaAt, does nothing here.
            Select Case MyUser.ActiveCommand
                Case "ZoomIn"
                    CADZoomStep(1)
                Case "ZoomOut"
                    CADZoomStep(-1)
                Case "ZoomWindow"
                    ' The first click fixes one corner, the second the other; the window between
                    ' them then fills the picture box.
                    If IsNothing(UserPnt1) Then
                        ' The pixel corner drives the rubber band in MouseMove, and the world
                        ' corner is used for the zoom itself.
                        WindowPnt1 = New PointF(e.X, e.Y)
                        UserPnt1 = New CAD.Drawing.Point(e.X, e.Y).ToWorld
                    Else
                        WindowPnt2 = New PointF(e.X, e.Y)
                        UserPnt2 = New CAD.Drawing.Point(e.X, e.Y).ToWorld
                        Dim Window As New CAD.World
                        ' Min and Max order the corners, so the two clicks can be made in any
                        ' direction.
                        Window.MinPoint = New CAD.Drawing.Point(Min(UserPnt1.X, UserPnt2.X), Min(UserPnt1.Y, UserPnt2.Y), 0)
                        Window.MaxPoint = New CAD.Drawing.Point(Max(UserPnt1.X, UserPnt2.X), Max(UserPnt1.Y, UserPnt2.Y), 0)
                        ' MyScreen is replaced outright, so the matrix-moved paths no longer match
                        ' it and are rebuilt from the data set.
                        MyScreen = ScreenExtrem(Window, PictureBox1)
                        ' The command stays ZoomWindow, so the next click starts a new window.
                        UserPnt1 = Nothing
                        MyCAD.BuildPath(PictureBox1.Height, MyDataEnvironment.Ds)
                        DrawPaths()
                    End If
            End Select
        End If
    End Sub
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' World Y is the northing (X column) and world X the easting (Y column).
        MyUser.CurrentScreenPoint = New CAD.Drawing.Point(e.X, e.Y)
        MyUser.CurrentWorldPoint = MyUser.CurrentScreenPoint.ToWorld
        ' The swapped labels follow the existing X and Y convention of the data set.
        ToolStripStatusLabel1.Text = "X: " & MyUser.CurrentWorldPoint.Y.ToString(strCoordDisplayDecimalFormat)
        ToolStripStatusLabel2.Text = "Y: " & MyUser.CurrentWorldPoint.X.ToString(strCoordDisplayDecimalFormat)
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            ' Panning: the paths follow the mouse, and MinPoint moves the other way in world units.
            Dim translateMatrix As New Matrix
            translateMatrix.Translate(CSng(e.X - tmpPoint.X), CSng(e.Y - tmpPoint.Y))
            ' Dragging by (10, 10) pixels at m = 2 moves MinPoint.X by -5 and MinPoint.Y by +5,
            ' because screen Y grows downward.
            MyScreen.MinPoint.X -= (e.X - tmpPoint.X) / MyScreen.m
            MyScreen.MinPoint.Y += (e.Y - tmpPoint.Y) / MyScreen.m
            ' The paths were already moved by this delta, so the baseline has to move with them or
            ' the next delta would be applied twice.
            tmpPoint = New PointF(e.X, e.Y)
            TransformPaths(translateMatrix)
            DrawPaths()
        ElseIf MyUser.ActiveCommand = "ZoomWindow" AndAlso Not IsNothing(UserPnt1) Then
            ' Refreshing through DrawPaths erases the previous rectangle before the new one is
            ' drawn.
            DrawPaths()
            ' Min and Abs keep the width and height positive when the drag goes up or left.
            ZoomRectangle = New Rectangle(CInt(Min(WindowPnt1.X, e.X)), CInt(Min(WindowPnt1.Y, e.Y)), CInt(Abs(e.X - WindowPnt1.X)), CInt(Abs(e.Y - WindowPnt1.Y)))
            Using MyGraphics As Graphics = PictureBox1.CreateGraphics, MyPen As New Pen(ZoomRectangleColor)
                MyGraphics.DrawRectangle(MyPen, ZoomRectangle)
            End Using
        End If
    End Sub
    Private Sub CADZoomExtend()

        ' MyWorld is used as it stands and is not recomputed here, unlike in the Redraw menu item.
        MyScreen = ScreenExtrem(MyWorld, PictureBox1, 50, 50)
        MyCAD.BuildPath(PictureBox1.Height, MyDataEnvironment.Ds)
        DrawPaths()
    End Sub

    Private Sub PictureBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDoubleClick
        'Pencere ortalama tuşuna basınca görünün
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            'Pencere büyütme
            CADZoomExtend()
        End If
    End Sub
    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        'Pencere büyütmeyi iptal edin
        If e.Button = Windows.Forms.MouseButtons.Middle Then
            tmpPoint.X = 0
            ' The check covers a middle-button release with no saved cursor.
            If Not IsNothing(MyCursors.Last) Then
                PictureBox1.Cursor = MyCursors.Last
            End If
        End If
    End Sub
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
    End Sub

    ''' <summary>
    ''' This handles both the form's Paint and the content panel's Paint. It rebuilds the paths from
    ''' MyScreen, which is why zoom and pan must keep MyScreen in step with their matrices, or the
    ''' view would jump on the next paint.
    ''' </summary>
    Private Sub frmCAD_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        MyCAD.BuildPath(PictureBox1.Height, MyDataEnvironment.Ds)
        DrawPaths()
    End Sub
    Private Function SelectTriangle(ByVal MyPoint As CAD.Drawing.Point) As CAD.Drawing.Triangle

    End Function
    ''' <summary>
    ''' Returns the negated sign of the cross product of (Point2 - Point1) and (MyPoint - Point1).
    ''' For Point1 (0,0), Point2 (1,0) and MyPoint (0,1) the product is 1, so the result is -1; it
    ''' is +1 on the other side and 0 for collinear points.
    ''' </summary>
    Private Function WhichSide(ByVal MyPoint As CAD.Drawing.Point, ByVal Point1 As CAD.Drawing.Point, ByVal Point2 As CAD.Drawing.Point) As Short
        WhichSide = CShort(-Sign((MyPoint.Y - Point1.Y) * (Point2.X - Point1.X) - (Point2.Y - Point1.Y) * (MyPoint.X - Point1.X)))
    End Function
    ''' <summary>
    ''' Refresh clears the picture box first. The drawing goes onto a CreateGraphics surface that is
    ''' not retained, so it lasts only until the next repaint. Any exception stops the remaining
    ''' layers and is ignored.
    ''' </summary>
    Private Sub DrawPaths()
        Try
            Dim i As Short
            PictureBox1.Refresh()
            Using MyGraphics As Graphics = PictureBox1.CreateGraphics
                MyGraphics.SmoothingMode = SmoothingMode.HighSpeed
                For i = 0 To CShort(MyLayerPath.GetUpperBound(0) - 1)
                    ' Layer paths and Layer table rows are paired by index, so their order has to
                    ' match.
                    Using MyPen As Pen = GetPen(MyDataEnvironment.Ds.Tables("Layer").Rows(i))
                        MyGraphics.DrawPath(MyPen, MyLayerPath(i))
                    End Using
                Next
                ' The selection is drawn last, so it stays on top of every layer.
                MyGraphics.DrawPath(Pens.GreenYellow, MySelectedObjectPath)
            End Using
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The Color column holds an ARGB integer, such as the ToArgb values passed to NewLayer. The
    ''' caller owns the returned brush.
    ''' </summary>
    Private Function GetBrush(ByVal PenData As DataRow) As Brush
        Dim MyColor As Color
        Dim IntColor As Integer
        Dim mybrush As Brush
        IntColor = CInt(PenData.Item("Color"))
        MyColor = Color.FromArgb(IntColor)
        mybrush = New SolidBrush(MyColor)
        GetBrush = mybrush
    End Function
    ''' <summary>
    ''' A new pen is made on every call; the caller disposes it.
    ''' </summary>
    Private Function GetPen(ByVal PenData As DataRow) As Pen
        Dim MyColor As Color
        Dim IntColor As Integer
        Dim mypen As Pen
        IntColor = CInt(PenData.Item("Color"))
        MyColor = Color.FromArgb(IntColor)
        mypen = New Pen(MyColor)
        GetPen = mypen
    End Function

    Private Sub frmCAD_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize, PictureBox1.Resize
        ' MyDevice keeps the picture box size that the wheel zoom uses for its centring offset,
        ' also when the box is laid out after the form is resized.
        MyDevice.Height = PictureBox1.Height
        MyDevice.Width = PictureBox1.Width
    End Sub

    Private Sub ZoomInButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomInButton.Click
        ' The buttons only arm a command and its cursor; each later left click in the picture box
        ' zooms one step.
        MyUser.ActiveCommand = "ZoomIn"
        PictureBox1.Cursor = MyCursors.ZoomIn
    End Sub


    Private Sub ZoomOutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOutButton.Click
        MyUser.ActiveCommand = "ZoomOut"
        PictureBox1.Cursor = MyCursors.ZoomOut
    End Sub

    ''' <summary>
    ''' A first corner that is already picked is kept, because UserPnt1 is not reset here.
    ''' </summary>
    Private Sub ZoomWindowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomWindowButton.Click

        MyUser.ActiveCommand = "ZoomWindow"
        PictureBox1.Cursor = MyCursors.ZoomWindow
    End Sub

    Private Sub ZoomExtendButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomExtendButton.Click
        CADZoomExtend()
    End Sub

    Private Sub StandartPaftaAcToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StandartPaftaAcToolStripMenuItem.Click
        Dim MyOneMilyonPafta As New MapSheet
        ' The result is read from the same default dlgPafta instance that was shown.
        dlgPafta.ShowDialog()
        If dlgPafta.DialogResult = DialogResult.OK Then
            MyOneMilyonPafta = dlgPafta.MyPafta
            'Bir milyonluk paftanın katmanı ve yazı katmanı yoksa onu oluştur.
            MyDataEnvironment.NewLayer("Pafta", Color.Cyan.ToArgb(), True)
            MyDataEnvironment.NewLayer("PaftaYazi", Color.DarkMagenta.ToArgb(), True)
            'Bir milyonluk paftayı çiz
            MyDataEnvironment.NewLine("Pafta", "1", MyOneMilyonPafta.ULPoint.X, MyOneMilyonPafta.ULPoint.Y, 0, MyOneMilyonPafta.URPoint.X, MyOneMilyonPafta.URPoint.Y, 0, 0, 0)
            MyDataEnvironment.NewLine("Pafta", "2", MyOneMilyonPafta.URPoint.X, MyOneMilyonPafta.URPoint.Y, 0, MyOneMilyonPafta.LRPoint.X, MyOneMilyonPafta.LRPoint.Y, 0, 0, 0)
            MyDataEnvironment.NewLine("Pafta", "3", MyOneMilyonPafta.LRPoint.X, MyOneMilyonPafta.LRPoint.Y, 0, MyOneMilyonPafta.LLPoint.X, MyOneMilyonPafta.LLPoint.Y, 0, 0, 0)
            MyDataEnvironment.NewLine("Pafta", "4", MyOneMilyonPafta.LLPoint.X, MyOneMilyonPafta.LLPoint.Y, 0, MyOneMilyonPafta.ULPoint.X, MyOneMilyonPafta.ULPoint.Y, 0, 0, 0)
            ' The name is placed at the midpoint of the top edge and the scale at the midpoint of
            ' the bottom edge.
            MyDataEnvironment.NewText("PaftaYazi", MyOneMilyonPafta.Name, (MyOneMilyonPafta.ULPoint.X + MyOneMilyonPafta.URPoint.X) / 2, (MyOneMilyonPafta.ULPoint.Y + MyOneMilyonPafta.URPoint.Y) / 2, 10, 0)
            MyDataEnvironment.NewText("PaftaYazi", "1/" + MyOneMilyonPafta.Scale.ToString, (MyOneMilyonPafta.LLPoint.X + MyOneMilyonPafta.LRPoint.X) / 2, (MyOneMilyonPafta.LLPoint.Y + MyOneMilyonPafta.LRPoint.Y) / 2, 5, 0)
            ' The new rows exist only in the data set until the paths are rebuilt.
            MyCAD.BuildPath(PictureBox1.Height, MyDataEnvironment.Ds)
            DrawPaths()
        End If
    End Sub

    Private Sub UcgenleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UcgenleToolStripMenuItem.Click
        Dim DataRows() As DataRow
        Dim I As Long
        If Not IsNothing(MyDataEnvironment.Ds.Tables("Point")) Then
            DataRows = MyDataEnvironment.Ds.Tables("Point").Select()
            MenuStrip1.Refresh()
            For Each row As DataRow In DataRows
                I = I + 1
                MyDelaunay.Vertex(CInt(I)).x = CDbl(row.Item(2))
                MyDelaunay.Vertex(CInt(I)).y = CDbl(row.Item(1))
                MyDelaunay.Vertex(CInt(I)).z = CDbl(row.Item(3))
            Next
            ' Triangles are read back by index from 1 to the returned count, and vv0 to vv2 index
            ' into Vertex.
            Dim TriangleCount As Long = MyDelaunay.Triangulate(I)
            Dim TriangleIndex As Long
            Dim p1, p2, p3 As CAD.Drawing.Point
            Dim TriangleRow As DataRow

            If IsNothing(MyDataEnvironment.Ds.Tables("Triangle")) Then  'Yoksa oluştur. Varsa satırlarını temizle
                MyDataEnvironment.Ds.Tables.Add("Triangle")
                ' Columns added only by name are string columns, so the coordinates are stored as
                ' text.
                MyDataEnvironment.Ds.Tables("Triangle").Columns.Add("ID")
                MyDataEnvironment.Ds.Tables("Triangle").Columns.Add("X1")
                MyDataEnvironment.Ds.Tables("Triangle").Columns.Add("Y1")
                MyDataEnvironment.Ds.Tables("Triangle").Columns.Add("Z1")
                MyDataEnvironment.Ds.Tables("Triangle").Columns.Add("X2")
                MyDataEnvironment.Ds.Tables("Triangle").Columns.Add("Y2")
                MyDataEnvironment.Ds.Tables("Triangle").Columns.Add("Z2")
                MyDataEnvironment.Ds.Tables("Triangle").Columns.Add("X3")
                MyDataEnvironment.Ds.Tables("Triangle").Columns.Add("Y3")
                MyDataEnvironment.Ds.Tables("Triangle").Columns.Add("Z3")
                MyDataEnvironment.Ds.Tables("Triangle").Columns.Add("Layer")
            Else
                ' Earlier triangles are dropped, so each run replaces the whole triangulation.
                MyDataEnvironment.Ds.Tables("Triangle").Rows.Clear()
            End If
            For TriangleIndex = 1 To TriangleCount
                p1 = New CAD.Drawing.Point(MyDelaunay.Vertex(CInt(MyDelaunay.Triangle(CInt(TriangleIndex)).vv0)).x, MyDelaunay.Vertex(CInt(MyDelaunay.Triangle(CInt(TriangleIndex)).vv0)).y, MyDelaunay.Vertex(CInt(MyDelaunay.Triangle(CInt(TriangleIndex)).vv0)).z)
                p2 = New CAD.Drawing.Point(MyDelaunay.Vertex(CInt(MyDelaunay.Triangle(CInt(TriangleIndex)).vv1)).x, MyDelaunay.Vertex(CInt(MyDelaunay.Triangle(CInt(TriangleIndex)).vv1)).y, MyDelaunay.Vertex(CInt(MyDelaunay.Triangle(CInt(TriangleIndex)).vv1)).z)
                p3 = New CAD.Drawing.Point(MyDelaunay.Vertex(CInt(MyDelaunay.Triangle(CInt(TriangleIndex)).vv2)).x, MyDelaunay.Vertex(CInt(MyDelaunay.Triangle(CInt(TriangleIndex)).vv2)).y, MyDelaunay.Vertex(CInt(MyDelaunay.Triangle(CInt(TriangleIndex)).vv2)).z)
                TriangleRow = MyDataEnvironment.Ds.Tables("Triangle").NewRow
                TriangleRow.Item("ID") = TriangleIndex
                ' Swapping back makes X1 hold the value read from column 1 of the Point table: for
                ' a row with column 1 = N and column 2 = E, the vertex has x = E and y = N, and
                ' the row gets X1 = N and Y1 = E.
                TriangleRow.Item("X1") = p1.Y
                TriangleRow.Item("Y1") = p1.X
                TriangleRow.Item("Z1") = p1.Z
                TriangleRow.Item("X2") = p2.Y
                TriangleRow.Item("Y2") = p2.X
                TriangleRow.Item("Z2") = p2.Z
                TriangleRow.Item("X3") = p3.Y
                TriangleRow.Item("Y3") = p3.X
                TriangleRow.Item("Z3") = p3.Z
                TriangleRow.Item("Layer") = "Ucgen"

                MyDataEnvironment.Ds.Tables("Triangle").Rows.Add(TriangleRow)

            Next
            ' The Ucgen layer named in every row is added after the rows, then the paths are
            ' rebuilt.
            MyDataEnvironment.NewLayer("Ucgen", Color.LightGray.ToArgb(), True)
            MyCAD.BuildPath(PictureBox1.Height, MyDataEnvironment.Ds)
            DrawPaths()
        End If
    End Sub

    Private Sub GridAtToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridAtToolStripMenuItem1.Click

    End Sub

    Private Sub NoktaAtToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoktaAtToolStripMenuItem1.Click
        MyUser.ActiveCommand = "NoktaAt"
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Dim cont As New Contour
        ' Nothing is rebuilt or redrawn here.
        cont.CreateContour()
    End Sub


    Private Sub ÇıkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÇıkToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub RedrawToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedrawToolStripMenuItem.Click
        ' Unlike zoom to extents, this recomputes the world bounds from the current data set
        ' first.
        MyWorld = WorldExtrem(MyDataEnvironment.Ds)
        MyScreen = ScreenExtrem(MyWorld, PictureBox1, 100, 100)
        MyCAD.BuildPath(PictureBox1.Height, MyDataEnvironment.Ds)
        DrawPaths()
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Dim FName As String
        Dim MyDialog As New SaveFileDialog
        With MyDialog
            .Filter = "Data Environment Dosyaları|*.de|AutoCAD DXF Dosyası|*.dxf"
            ' DXF is preselected. Index 1 writes the data set as XML, and index 2 exports
            ' MyDataEnvironment.ToDrawing.
            .FilterIndex = 2
            .RestoreDirectory = True
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Try
                    FName = .FileName
                    If Not FName Is Nothing Then
                        Me.UseWaitCursor = True
                        Me.Refresh()
                        Select Case .FilterIndex
                            Case 1
                                MyDataEnvironment.Ds.WriteXml(FName)
                            Case 2
                                Dim ToDXF As New DXF
                                ToDXF.Out(MyDataEnvironment.ToDrawing, FName)
                        End Select
                    End If
                Catch ex As Exception
                    ' A failure on either format is reported in a message box, and Finally always
                    ' clears the wait cursor.
                    MessageBox.Show("Dosya kayıt edilemedi. Orijinal hata: " & ex.Message)
                Finally
                    Me.UseWaitCursor = False
                End Try
            End If
        End With
    End Sub

    Private Sub TabakalarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabakalarToolStripMenuItem.Click
        dlgLayer.ShowDialog()
        ' The paths are rebuilt after the dialog closes, so any layer changes it made to the data
        ' set show at once.
        MyCAD.BuildPath(PictureBox1.Height, MyDataEnvironment.Ds)
        DrawPaths()
    End Sub
End Class
