Imports System.Drawing.Drawing2D

''' <summary>
''' Drives the frmCAD drawing window the way a user would, through toolbar buttons, menu items,
''' synthetic mouse events and dialogs. It checks the shared module state the window works on:
''' MyDataEnvironment's DataSet tables, the extents in MyWorld and MyScreen, and the per-layer
''' GraphicsPath array MyLayerPath. Open loads the projections and replaces the data with one
''' visible NOKTA layer of numbered points. It then computes the world extent, fits the screen to
''' the picture box and shows the form, so each test starts from the same drawing. Dialogs are
''' answered by a callback registered with WhenShown before the command that opens them, and
''' MessageBoxesDuring gives the number of message boxes an action raises.
''' </summary>
Public Class FrmCADTests
    ' Four hull corners and two inside points: a Delaunay triangulation has 2n - 2 - h = 6 triangles.
    Private ReadOnly Pts As Double(,) = {{4000, 500, 10}, {4000, 600, 12}, {4100, 600, 14}, {4100, 500, 11}, {4030, 540, 20}, {4070, 560, 25}}

    ' Five points as typed in frmMain (X northing, Y easting) whose hull triangle P2-P4-P5 has a
    ' circumcircle reaching far outside them.
    Private ReadOnly Wide As Double(,) = {{4402282.458, 544805.218, 0}, {4407352.388, 521410.629, 0}, {4438793.998, 486495.753, 0}, {4374904.439, 579922.52, 0}, {4420328.524, 471738.275, 0}}

    ''' <summary>
    ''' Each point takes the X, Y and height columns of one row and is named 1, 2, … in order.
    ''' AcceptChanges marks these rows unchanged, so later edits count as changes against this
    ''' baseline.
    ''' </summary>
    Private Function Open(Optional ByVal points As Double(,) = Nothing) As frmCAD
        points = If(points, Pts)
        MyGeodesy.LoadProjectionXML(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", "Projections.xml"))
        MyDataEnvironment.Clear()
        MyDataEnvironment.NewLayer("NOKTA", Color.Yellow.ToArgb, True)
        For i = 0 To points.GetUpperBound(0)
            MyDataEnvironment.NewPoint("NOKTA", (i + 1).ToString, points(i, 0), points(i, 1), points(i, 2))
        Next
        MyDataEnvironment.Ds.AcceptChanges()
        MyWorld = WorldExtrem(MyDataEnvironment.Ds)
        Dim f As New frmCAD
        ' The screen is fitted to the new form's picture box before the form is shown and
        ' refreshed.
        MyScreen = ScreenExtrem(MyWorld, f.PictureBox1, 100, 100)
        f.Show()
        f.Refresh()
        Return f
    End Function

    <Fact>
    Public Sub Redraw_BuildsLayerPathsInsideThePictureBox()
        Using f = Open()
            ' The text lies inside the point extent. MyWorld is emptied so that the Redraw command
            ' has to rebuild the extent from the tables.
            MyDataEnvironment.NewText("NOKTA", "T", 4050, 550, 10, 0)
            MyWorld = New CAD.World
            f.RedrawToolStripMenuItem.PerformClick()
            ' World X is the easting column and world Y the northing: the minimum easting is 500
            ' and the maximum northing 4100.
            Assert.Equal(500, MyWorld.MinPoint.X)
            Assert.Equal(4100, MyWorld.MaxPoint.Y)
            ' The 100 by 100 unit extent is fitted as if it were 200 units across, and the smaller
            ' pixel ratio wins so the whole drawing fits.
            Assert.Equal(Math.Min(f.PictureBox1.Width / 200, f.PictureBox1.Height / 200), MyScreen.m, 9)
            ' Redraw leaves two layer paths, and the bounds of the point layer lie within the
            ' picture box.
            Assert.Equal(1, MyLayerPath.GetUpperBound(0))
            Dim b = MyLayerPath(0).GetBounds()
            Assert.True(MyLayerPath(0).PointCount > 6)
            Assert.InRange(b.Left, 0, f.PictureBox1.Width)
            Assert.InRange(b.Top, 0, f.PictureBox1.Height)
        End Using
    End Sub

    <Fact>
    Public Sub Open_DrawsThePointsBelowTheWholeToolbar()
        ' A fresh array of 256 empty slots lets the loop see the form's own first paint fill slot
        ' 0, not a path left by an earlier test. The loop pumps messages for at most 3 seconds.
        MyLayerPath = New GraphicsPath(255) {}
        Using f = Open()
            Dim t = Now
            While MyLayerPath(0) Is Nothing AndAlso (Now - t).TotalSeconds < 3
                Application.DoEvents()
            End While
            Assert.True(MyLayerPath(0).PointCount > 6)
            ' The drawing device takes the picture box size. The layout keeps the content below
            ' the whole toolbar and puts the zoom-in button right after the first button.
            Assert.Equal(f.PictureBox1.Size, New Size(MyDevice.Width, MyDevice.Height))
            Assert.True(f.ToolStripContainer2.ContentPanel.Top >= f.ToolStrip1.Bottom)
            Assert.Equal(f.ToolStripButton1.Bounds.Right, f.ZoomInButton.Bounds.Left)
        End Using
    End Sub

    <Fact>
    Public Sub ZoomInAndOut_ByToolbarCommandAndClick()
        Using f = Open()
            Dim m0 = MyScreen.m, x0 = MyScreen.MinPoint.X
            f.ZoomInButton.PerformClick()
            Mouse(f.PictureBox1, "MouseDown", MouseButtons.Left, 20, 20)
            ' Zoom in multiplies the scale by 1.25 about the screen centre, not about the click
            ' point. With a 400-pixel-wide device, MinPoint.X moves by (400 − 320) / 2 / m0 = 40 /
            ' m0.
            Assert.Equal(m0 * 1.25, MyScreen.m, 9)
            Assert.Equal(x0 + (MyDevice.Width - MyDevice.Width / 1.25) / 2 / m0, MyScreen.MinPoint.X, 9)
            f.ZoomOutButton.PerformClick()
            ' Zoom out stays armed after a click: the first click undoes the zoom in and the
            ' second gives m0 / 1.25.
            Mouse(f.PictureBox1, "MouseDown", MouseButtons.Left, 20, 20)
            Mouse(f.PictureBox1, "MouseDown", MouseButtons.Left, 20, 20)
            Assert.Equal(m0 / 1.25, MyScreen.m, 9)
            ' Shapes on a later layer follow the zoom when the first layer is empty.
            MyDataEnvironment.Ds.Tables("Layer").Rows(0)("Visible") = False
            MyDataEnvironment.NewLayer("Pafta", Color.Cyan.ToArgb(), True)
            MyDataEnvironment.NewLine("Pafta", "1", 4000, 500, 0, 4100, 600, 0, 0, 0)
            MyCAD.BuildPath(f.PictureBox1.Height, MyDataEnvironment.Ds)
            ' Path 1 is built from a line across the whole extent, and its pixel width must grow
            ' by exactly the zoom factor.
            Dim w0 = MyLayerPath(1).GetBounds().Width
            f.ZoomInButton.PerformClick()
            Mouse(f.PictureBox1, "MouseDown", MouseButtons.Left, 20, 20)
            Assert.Equal(w0 * 1.25, MyLayerPath(1).GetBounds().Width, 1)
        End Using
    End Sub

    <Fact>
    Public Sub ZoomWindow_TwoClicksFillThePictureBox()
        Using f = Open()
            Dim m0 = MyScreen.m
            ' The window corners are turned into world points while the screen still has its first
            ' scale.
            Dim c1 = New CAD.Drawing.Point(100, 100).ToWorld, c2 = New CAD.Drawing.Point(300, 200).ToWorld
            f.ZoomWindowButton.PerformClick()
            Mouse(f.PictureBox1, "MouseDown", MouseButtons.Left, 100, 100)
            Mouse(f.PictureBox1, "MouseMove", MouseButtons.None, 250, 150)
            ' The first click starts the window and a move resizes it: (100,100) to (250,150)
            ' gives 150 by 50 in the private ZoomRectangle field. The status label, after its
            ' first three characters, shows the world Y under the cursor to three decimals.
            Assert.Equal(New Rectangle(100, 100, 150, 50), f.GetType().GetField("ZoomRectangle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
            Assert.Equal(New CAD.Drawing.Point(250, 150).ToWorld.Y.ToString("N3"), f.ToolStripStatusLabel1.Text.Substring(3))
            Mouse(f.PictureBox1, "MouseDown", MouseButtons.Left, 300, 200)
            ' The second click closes a 200 by 100 pixel window. The scale grows by the smaller of
            ' width/200 and height/100, and the window's world centre becomes the screen centre.
            Assert.Equal(m0 * Math.Min(f.PictureBox1.Width / 200, f.PictureBox1.Height / 100), MyScreen.m, 9)
            Assert.Equal((c1.X + c2.X) / 2, MyScreen.CenPoint.X, 6)
            Assert.Equal((c1.Y + c2.Y) / 2, MyScreen.CenPoint.Y, 6)
        End Using
    End Sub

    <Fact>
    Public Sub Pan_MiddleDragMovesTheScreen()
        Using f = Open()
            Dim m = MyScreen.m, x0 = MyScreen.MinPoint.X, y0 = MyScreen.MinPoint.Y
            Mouse(f.PictureBox1, "MouseDown", MouseButtons.Middle, 100, 100)
            Mouse(f.PictureBox1, "MouseMove", MouseButtons.Middle, 130, 80)
            ' Dragging 30 pixels right and 20 pixels up moves MinPoint.X by −30 / m and MinPoint.Y
            ' by −20 / m.
            Assert.Equal(x0 - 30 / m, MyScreen.MinPoint.X, 9)
            Assert.Equal(y0 - 20 / m, MyScreen.MinPoint.Y, 9)
        End Using
    End Sub

    <Fact>
    Public Sub Ucgenle_FillsTriangleTableWithDelaunayTriangles()
        Using f = Open(Wide)
            f.UcgenleToolStripMenuItem.PerformClick()
            Dim rows = MyDataEnvironment.Ds.Tables("Triangle").Rows
            ' Wide has five points, four of them on the hull, so 2 × 5 − 2 − 4 = 4 triangles.
            Assert.Equal(4, rows.Count)
            For Each r As DataRow In rows
                Dim ax = CDbl(r("X1")), ay = CDbl(r("Y1")), bx = CDbl(r("X2")), by = CDbl(r("Y2")), cx = CDbl(r("X3")), cy = CDbl(r("Y3"))
                ' (ux, uy) is the circumcentre of each stored triangle; d is zero only when the
                ' three vertices lie on one line.
                Dim d = 2 * (ax * (by - cy) + bx * (cy - ay) + cx * (ay - by))
                Dim ux = ((ax ^ 2 + ay ^ 2) * (by - cy) + (bx ^ 2 + by ^ 2) * (cy - ay) + (cx ^ 2 + cy ^ 2) * (ay - by)) / d
                Dim uy = ((ax ^ 2 + ay ^ 2) * (cx - bx) + (bx ^ 2 + by ^ 2) * (ax - cx) + (cx ^ 2 + cy ^ 2) * (bx - ax)) / d
                Dim r2 = (ax - ux) ^ 2 + (ay - uy) ^ 2
                For i = 0 To Wide.GetUpperBound(0)
                    ' This is the empty-circumcircle test: no input point may lie inside. The
                    ' relative allowance of 1e-9 lets the triangle's own vertices, which lie on
                    ' the circle, pass.
                    Assert.True((Wide(i, 0) - ux) ^ 2 + (Wide(i, 1) - uy) ^ 2 >= r2 * (1 - 0.000000001))
                Next
                Assert.Equal("Ucgen", r("Layer"))
            Next
            ' Every triangle goes on layer Ucgen, and that layer is created exactly once.
            Assert.Equal(1, MyDataEnvironment.Ds.Tables("Layer").Select("Name='Ucgen'").Length)
        End Using
    End Sub

    <Fact>
    Public Sub Tabakalar_CancelRollsBackAndOkKeeps()
        Using f = Open()
            Dim layer = MyDataEnvironment.Ds.Tables("Layer").Rows(0)
            Dim before = CInt(layer("Color"))
            For Each answer In {"Cancel", "OK"}
                ' Cancel runs first and then OK, both against the same row object, so the OK pass
                ' also shows that the cancelled edit left that row in place.
                WhenShown(Of dlgLayer)(Sub(d)
                                           CType(d.DataGridView1.DataSource, DataTable).Rows(0)("Color") = Color.Red.ToArgb
                                           ' Down on the last row, as a user does after typing a colour.
                                           d.DataGridView1.CurrentCell = d.DataGridView1.Rows(0).Cells(1)
                                           ' Down is fed through the grid's private key handling
                                           ' via reflection to commit the colour edit. On the last
                                           ' row it must not add a layer, which the row count then
                                           ' checks.
                                           GetType(DataGridView).GetMethod("ProcessDataGridViewKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(d.DataGridView1, {New KeyEventArgs(Keys.Down)})
                                           If answer = "OK" Then d.OK_Button.PerformClick() Else d.Cancel_Button.PerformClick()
                                       End Sub)
                f.TabakalarToolStripMenuItem.PerformClick()
                Assert.Equal(1, MyDataEnvironment.Ds.Tables("Layer").Rows.Count)
                f.Refresh()
                Assert.Equal(If(answer = "OK", Color.Red.ToArgb, before), CInt(layer("Color")))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub StandartPafta_DrawsSheetFrameAndRefusesBadName()
        Using f = Open()
            Dim refused As Integer, stillOpen As Boolean
            WhenShown(Of dlgPafta)(Sub(d)
                                       ' A malformed name raises one message box and leaves the
                                       ' dialog open, so a corrected name can still be confirmed
                                       ' with OK.
                                       d.TextBox1.Text = "N24-x"
                                       refused = MessageBoxesDuring(Sub() d.OK_Button.PerformClick())
                                       stillOpen = d.Visible
                                       d.TextBox1.Text = "N24-a-13-b-2-c"
                                       d.OK_Button.PerformClick()
                                   End Sub)
            f.StandartPaftaAcToolStripMenuItem.PerformClick()
            Assert.True(MyLayerPath(1).PointCount >= 4)
            Assert.Equal(1, refused)
            Assert.True(stillOpen)
            Dim sheet = New MapSheet("N24-a-13-b-2-c", MyGeodesy.Datums(1))
            Dim lines = MyDataEnvironment.Ds.Tables("Line").Select("Layer='Pafta'")
            ' The frame is four lines on layer Pafta. The first runs from the upper-left corner to
            ' the upper-right and the last starts at the lower-left, all matching MapSheet's
            ' corners for the same name.
            Assert.Equal(4, lines.Length)
            Assert.Equal(sheet.ULPoint.X, CDbl(lines(0)("X1")), 6)
            Assert.Equal(sheet.URPoint.Y, CDbl(lines(0)("Y2")), 6)
            Assert.Equal(sheet.LLPoint.X, CDbl(lines(3)("X1")), 6)
            Dim texts = MyDataEnvironment.Ds.Tables("Text").Select("Layer='PaftaYazi'")
            ' The labels go on layer PaftaYazi: the sheet name, then the scale as 1/1000, with the
            ' name centred on the top edge.
            Assert.Equal({"N24-a-13-b-2-c", "1/1000"}, texts.Select(Function(t) CStr(t("Text"))).ToArray())
            Assert.Equal((sheet.ULPoint.Y + sheet.URPoint.Y) / 2, CDbl(texts(0)("Y")), 6)
        End Using
    End Sub

    <Fact>
    Public Sub Save_WritesDxfEntitiesAndDataSetXml()
        Using f = Open()
            Dim dxf = IO.Path.GetTempFileName(), de = IO.Path.GetTempFileName()
            Call New DXF().Out(MyDataEnvironment.ToDrawing, dxf)
            Dim lines = IO.File.ReadAllLines(dxf)
            ' Each of the six points gives one POINT and one TEXT entity, and the file ends with
            ' EOF. The $EXTMIN header holds minimum X 500, the smallest easting.
            Assert.Equal(6, lines.Count(Function(l) l = "POINT"))
            Assert.Equal(6, lines.Count(Function(l) l = "TEXT"))
            Assert.Equal("EOF", lines.Last(Function(l) l.Trim <> "").Trim)
            Assert.Equal({" 10", "500"}, lines.Skip(Array.IndexOf(lines, "$EXTMIN") + 1).Take(2).ToArray())
            ' WriteXml without a schema followed by ReadXml infers string columns, so X comes back
            ' as the text 4070.
            MyDataEnvironment.Ds.WriteXml(de)
            Dim back As New DataSet
            back.ReadXml(de)
            Assert.Equal(6, back.Tables("Point").Rows.Count)
            Assert.Equal("4070", back.Tables("Point").Rows(5)("X"))
            ' A comma culture still writes dot decimals.
            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
            ' tr-TR writes decimals with a comma, yet the DXF must still contain 550.5 with a dot.
            ' The culture is restored before the assert.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("tr-TR")
            MyDataEnvironment.NewPoint("NOKTA", "7", 4050.25, 550.5, 0)
            Call New DXF().Out(MyDataEnvironment.ToDrawing, dxf)
            Threading.Thread.CurrentThread.CurrentCulture = culture
            Assert.Contains("550.5", IO.File.ReadAllLines(dxf))
            ' A drawing without points still opens and closes its ENTITIES section.
            MyDataEnvironment.Clear()
            Call New DXF().Out(MyDataEnvironment.ToDrawing, dxf)
            lines = IO.File.ReadAllLines(dxf)
            ' With no entities, only the group code line stands between ENTITIES and ENDSEC.
            Assert.Equal("ENDSEC", lines(Array.IndexOf(lines, "ENTITIES") + 2))
        End Using
    End Sub

    <Fact>
    Public Sub Contour_AddsEachSegmentOnceAndNothingForBadLevels()
        ' There is one grid cell, with d(0,·) at 0 and d(1,·) at 10, so level 5 crosses it.
        Dim d(,) As Double = {{0, 0}, {10, 10}}
        Dim x() As Double = {0, 10}, y() As Double = {0, 10}, levels() As Double = {5}, bad() As Double = {5, 3}
        MyScreen = New CAD.Screen With {.MinPoint = New CAD.Drawing.Point(0, 0), .m = 1}
        ' A Cizgi table with two rows is added for the run and removed in Finally, so later tests
        ' see the DataSet as it was.
        Dim cizgi = MyDataEnvironment.Ds.Tables.Add("Cizgi")
        cizgi.Rows.Add() : cizgi.Rows.Add()
        Try
            MyLinePath.Reset()
            Call New CAD.Contour().Conrec(d, 1, 1, x, y, levels, 1)
            ' Level 5 runs through the cell centre to the middle of two edges: two segments.
            Assert.Equal(4, MyLinePath.PointCount)
            MyLinePath.Reset()
            ' The decreasing level list {5, 3} raises one message and adds no segment.
            Assert.Equal(1, MessageBoxesDuring(Sub() Call New CAD.Contour().Conrec(d, 1, 1, x, y, bad, 2)))
            Assert.Equal(0, MyLinePath.PointCount)
        Finally
            MyDataEnvironment.Ds.Tables.Remove(cizgi)
        End Try
    End Sub

    <Fact>
    Public Sub PaftaIndex_ClickShowsZoneAndMeridians()
        Using d As New dlgPaftaIndex
            d.Show()
            ' The index image is 782 by 335 pixels. A click at x 300 is longitude 25.5 + 0.025 ×
            ' 300 = 33, inside UTM zone 36 (30° to 36°, central meridian 33) and the 3° band
            ' centred on 33, so both selected meridians are 33.
            Assert.Equal(New Size(782, 335), d.PictureBox1.Image.Size)
            Mouse(d.PictureBox1, "MouseDown", MouseButtons.Left, 300, 95)
            Assert.Equal("Enlem: 40° 45' 0""", d.Label1.Text)
            Assert.Contains("Dilim No: 36", d.Label3.Text)
            Assert.EndsWith("D.O.M.: 33", d.Label3.Text)
            Assert.Equal("3° D.O.M.: 33", d.Label4.Text)
            ' OK closes with DialogResult.OK and hands both meridians to the caller.
            d.OK_Button.PerformClick()
            Assert.Equal(DialogResult.OK, d.DialogResult)
            Assert.Equal(33, d.SelectedUTMDOM)
            Assert.Equal(33, d.SelectedGKDOM)
        End Using
    End Sub
End Class
