''' <summary>
''' Checks the Geodesy code against the shipped Projections.xml: loading ellipsoids, datums and
''' projections, DatumTransformation.TransformPoints between geographic, Cartesian and projected
''' points, GeodeticPoint's reading and writing of degrees, minutes and seconds, MapSheet corners
''' and a Helmert fit. Each test loads a fresh Geodesy. Projections are built from a shipped one
''' with a chosen datum and dom. Each point goes in a one-item Collection, and the result is read
''' back with index 1 because a VB Collection counts from 1. Assert.Equal with a third argument
''' rounds both sides to that many decimal places before comparing.
''' </summary>
Public Class GeodesyTests
    ' Expected grid values come from an independent Krüger n-series transverse Mercator on GRS80.
    Private Function Load() As Geodesy
        Dim g As New Geodesy
        g.LoadProjectionXML(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", "Projections.xml"))
        Return g
    End Function

    ''' <summary>
    ''' The results below show the last argument, dom, acting as the central meridian: longitude 30
    ''' with dom 30 gives easting 500000.
    ''' </summary>
    Private Function Projected(ByVal g As Geodesy, ByVal id As String, ByVal datum As String, ByVal dom As Double) As Projection
        Dim p As Projection = g.Projections(id)
        Return New Projection(p.Id, p.Adi, g.Datums(datum), p.FalseEasting, p.FalseNorthing, p.ScaleFactor, dom)
    End Function

    Private Function One(ByVal pt As GeodeticPoint) As Collection
        Dim c As New Collection
        c.Add(pt)
        Return c
    End Function

    <Fact>
    Public Sub LoadProjectionXML_ReadsShippedFile()
        Dim g = Load()
        ' The shipped file holds three ellipsoids, three datums and two projections, so adding
        ' entries breaks these counts.
        Assert.Equal(3, g.Elipsoids.Count)
        Assert.Equal(3, g.Datums.Count)
        Assert.Equal(2, g.Projections.Count)
        Dim grs80 As Elipsoid = g.Elipsoids("1")
        Assert.Equal(6356752.314, grs80.b, 3)
        Assert.Equal(0.0066943800229, grs80.eks1, 12)
        ' Assert.Same shows that a datum refers to the very Elipsoid object loaded under the same
        ' key, not to a copy.
        Assert.Same(g.Elipsoids("3"), CType(g.Datums("3"), Datum).RefElipsoid)
        Assert.Equal(0.9996, CType(g.Projections("2"), Projection).ScaleFactor)
    End Sub

    <Fact>
    Public Sub TransformPoints_ToProjected_FromEachSystem()
        Dim g = Load()
        Dim tm3 = Projected(g, "1", "1", 30)
        Dim t As New DatumTransformation
        ' On the central meridian the easting is just the false easting, 500000, and the northing
        ' depends on latitude alone.
        Dim pro As GeodeticPoint = t.TransformPoints(One(New GeodeticPoint(40, 30, 0, 0)), tm3, tm3, "GEO-PRO")(1)
        Assert.Equal(500000, pro.Easting, 3)
        Assert.Equal(4429529.03, pro.Northing, 2)
        Dim utm = Projected(g, "2", "1", 33)
        ' Longitude 34 on dom 33 lies one degree east, so the easting rises about 85360 m above
        ' 500000.
        pro = t.TransformPoints(One(New GeodeticPoint(40, 34, 0, 0)), utm, utm, "GEO-PRO")(1)
        Assert.Equal(4428236.064, pro.Northing, 2)
        Assert.Equal(585360.462, pro.Easting, 2)
        ' The Cartesian point (6378137, 0, 0) uses the GRS80 semi-major axis, so it is latitude 0,
        ' longitude 0 on the ellipsoid. It lands at easting 500000 and northing 0 only because the
        ' target projection has dom 0, while the source has dom 30.
        pro = t.TransformPoints(One(New GeodeticPoint(6378137.0, 0, 0)), tm3, Projected(g, "1", "1", 0), "CAR-PRO")(1)
        Assert.Equal(500000, pro.Easting, 3)
        Assert.Equal(0, pro.Northing, 3)
        ' PRO-PRO with the same projection on both sides gives back the grid values as they were
        ' given.
        Dim back As GeodeticPoint = t.TransformPoints(One(New GeodeticPoint(tm3, 4429529.03, 500000, 0)), tm3, tm3, "PRO-PRO")(1)
        Assert.Equal(4429529.03, back.Northing, 3)
        Assert.Equal(500000, back.Easting, 3)
        ' A false northing is added going out and taken off coming back.
        Dim north As New Projection(tm3.Id, tm3.Adi, tm3.RefDatum, tm3.FalseEasting, 1000000, tm3.ScaleFactor, 30)
        pro = t.TransformPoints(One(New GeodeticPoint(40, 30, 0, 0)), north, north, "GEO-PRO")(1)
        ' The false northing shifts the result by exactly 1000000: 4429529.03 + 1000000 =
        ' 5429529.03. The inverse takes it off again to reach 40°.
        Assert.Equal(5429529.03, pro.Northing, 2)
        Dim geo As GeodeticPoint = t.TransformPoints(One(New GeodeticPoint(north, 5429529.03, 500000, 0)), north, north, "PRO-GEO")(1)
        Assert.Equal(40, geo.BToDerece, 7)
    End Sub

    <Fact>
    Public Sub TransformPoints_ToGeographicAndCartesian()
        Dim g = Load()
        Dim itrf = Projected(g, "1", "1", 30)
        Dim ed50 = Projected(g, "1", "3", 30)
        Dim t As New DatumTransformation
        ' Latitude 0, longitude 90 and height 10 lie on the Y axis at a + h = 6378137 + 10 =
        ' 6378147.
        Dim car As GeodeticPoint = t.TransformPoints(One(New GeodeticPoint(0, 90, 10, 0)), itrf, itrf, "GEO-CAR")(1)
        Assert.Equal(0, car.X, 6)
        Assert.Equal(6378147.0, car.Y, 6)
        Assert.Equal(0, car.Z, 6)
        Dim geo As GeodeticPoint = t.TransformPoints(One(New GeodeticPoint(4000000.0, 2500000.0, 4300000.0)), itrf, itrf, "CAR-GEO")(1)
        ' Converting Cartesian to geographic and back must return to the start within 0.0001 m.
        Dim again As GeodeticPoint = t.TransformPoints(One(New GeodeticPoint(geo.BToDerece, geo.LToDerece, geo.ElipsoidalHeight, 0)), itrf, itrf, "GEO-CAR")(1)
        Assert.Equal(4000000.0, again.X, 4)
        Assert.Equal(2500000.0, again.Y, 4)
        Assert.Equal(4300000.0, again.Z, 4)
        ' CAR-CAR from datum 1 to datum 3 moves each axis by a different amount (about 84, 102 and
        ' 130 m), set by the datum parameters in the shipped file.
        Dim shifted As GeodeticPoint = t.TransformPoints(One(New GeodeticPoint(4000000.0, 2500000.0, 4300000.0)), itrf, ed50, "CAR-CAR")(1)
        Assert.Equal(4000084.003, shifted.X, 6)
        Assert.Equal(2500102.315, shifted.Y, 6)
        Assert.Equal(4300129.879, shifted.Z, 6)
        ' Geographic to geographic on one datum leaves latitude and longitude unchanged.
        Dim same As GeodeticPoint = t.TransformPoints(One(New GeodeticPoint(39.5, 32.25, 100, 0)), itrf, itrf, "GEO-GEO")(1)
        Assert.Equal(39.5, same.BToDerece, 9)
        Assert.Equal(32.25, same.LToDerece, 9)
        Dim fromPro As GeodeticPoint = t.TransformPoints(One(New GeodeticPoint(itrf, 4429529.03, 500000, 0)), itrf, itrf, "PRO-GEO")(1)
        Assert.Equal(40, fromPro.BToDerece, 7)
        Assert.Equal(30, fromPro.LToDerece, 9)
        ' The source projection argument (dom 0) decides the grid, not the projection stored in
        ' the point. So easting 500000 and northing 0 come out at longitude 0, and Y and Z are
        ' about 0.
        car = t.TransformPoints(One(New GeodeticPoint(itrf, 0, 500000, 0)), Projected(g, "1", "1", 0), itrf, "PRO-CAR")(1)
        ' Height 0 is orthometric, so X is a plus the interpolated undulation (23 to 39 m).
        Assert.InRange(car.X - 6378137.0, 23.0, 39.0)
        Assert.Equal(0, car.Y, 3)
        Assert.Equal(0, car.Z, 3)
        ' An unknown mode string returns Nothing rather than throwing.
        Assert.Null(t.TransformPoints(One(New GeodeticPoint(40, 30, 0, 0)), itrf, itrf, "GEO-UTM"))
    End Sub

    <Fact>
    Public Sub GeodeticPoint_ReadsAndWritesDMS()
        ' Three space-separated parts are read as degrees, minutes and seconds: 39 + 55/60 +
        ' 30/3600 = 39.925.
        Dim p As New GeodeticPoint("39 55 30", "32 5 6", 0, 0)
        Assert.Equal(39.925, p.BToDerece, 12)
        Assert.Equal(39.925 * Math.PI / 180, p.BToRadian, 12)
        ' By default minutes are padded to two digits and seconds use N5 in the current culture,
        ' which the expected strings match by calling the same ToString.
        Assert.Equal("39 55 " & (30).ToString("N5"), p.BToDMS())
        Assert.Equal("32 05 " & (6).ToString("N5"), p.LToDMS())
        ' True adds the degree, minute and second marks, and the second argument is the format for
        ' the seconds.
        Assert.Equal("39° 55' 30""", p.BToDMS(True, "N0"))
        ' South and west angles keep their sign on the degree only.
        Dim sw As New GeodeticPoint(-39.925, -32.085, 0, 0)
        Assert.Equal("-39 55 " & (30).ToString("N5"), sw.BToDMS())
        Assert.Equal("-32° 05' 6""", sw.LToDMS(True, "N0"))
        ' Seconds that round to 60 carry into the minute.
        Dim r As New GeodeticPoint(30.2499999999, 30.2499999999, 0, 0)
        Assert.Equal("30 15 " & (0).ToString("N5"), r.BToDMS())
        Assert.Equal("30° 15' " & (0).ToString("N5") & """", r.LToDMS(True))
        ' A minute of 60 carries into the degree.
        Assert.Equal("30 00 " & (0).ToString("N5"), New GeodeticPoint(29.9999999999, 0, 0, 0).BToDMS())
        ' Fewer than three parts are read as decimal degrees.
        Dim d As New GeodeticPoint("39.5", "32.25", 0, 0)
        Assert.Equal(39.5, d.BToDerece, 12)
        Assert.Equal(32.25, d.LToDerece, 12)
    End Sub

    <Fact>
    Public Sub MapSheet_CornersInDegreesForShortNames()
        Dim datum As Datum = Load().Datums("1")
        ' A short name is a 1:100000 sheet of half a degree each way, with corners in degrees, X
        ' as latitude and Y as longitude. N24 spans 37 to 37.5 north and 30 to 30.5 east.
        Dim s As New MapSheet("N24", datum)
        Assert.Equal(100000, s.Scale)
        Assert.Equal(37.5, s.ULPoint.X, 9) : Assert.Equal(30, s.ULPoint.Y, 9)
        Assert.Equal(37, s.LRPoint.X, 9) : Assert.Equal(30.5, s.LRPoint.Y, 9)
        ' Letter c picks the south-east quarter, 0.25° a side, at 1:50000.
        s = New MapSheet("N24-c", datum)
        Assert.Equal(50000, s.Scale)
        Assert.Equal(37.25, s.ULPoint.X, 9) : Assert.Equal(30.25, s.ULPoint.Y, 9)
        Assert.Equal(37, s.LRPoint.X, 9) : Assert.Equal(30.5, s.LRPoint.Y, 9)
        ' Sheet a is the north-west quarter, and the number picks one of 25 cells 0.05° a side. 13
        ' is the middle cell, so its north-west corner is 37.5 − 2 × 0.05 = 37.4 and 30 + 2 × 0.05
        ' = 30.1.
        s = New MapSheet("N24-a-13", datum)
        Assert.Equal(10000, s.Scale)
        Assert.Equal(37.4, s.ULPoint.X, 9) : Assert.Equal(30.1, s.ULPoint.Y, 9)
        Assert.Equal(37.35, s.LRPoint.X, 9) : Assert.Equal(30.15, s.LRPoint.Y, 9)
        ' A single-digit number gives no corners: ULPoint stays Nothing instead of throwing.
        s = New MapSheet("N24-a-1", datum)
        Assert.Null(s.ULPoint)
    End Sub

    <Fact>
    Public Sub MapSheet_ProjectedCornersForLongNames()
        Dim datum As Datum = Load().Datums("1")
        ' From 1:5000 down, the corners are grid metres in the projection (X northing, Y easting)
        ' rather than degrees.
        Dim s As New MapSheet("N24-a-13-b", datum)
        Assert.Equal(5000, s.Scale)
        Assert.Equal(4140910.866, s.ULPoint.X, 2) : Assert.Equal(511067.906, s.ULPoint.Y, 2)
        Assert.Equal(4138139.467, s.LRPoint.X, 2) : Assert.Equal(513285.899, s.LRPoint.Y, 2)
        ' Sheet 2 keeps the right edge of b, near easting 513284, and is half as wide and half as
        ' tall, so it is the north-east quarter.
        s = New MapSheet("N24-a-13-b-2", datum)
        Assert.Equal(2000, s.Scale)
        Assert.Equal(4140912.406, s.ULPoint.X, 2) : Assert.Equal(512174.697, s.ULPoint.Y, 2)
        Assert.Equal(4139526.778, s.LRPoint.X, 2) : Assert.Equal(513283.694, s.LRPoint.Y, 2)
        ' The lower-right corners of b-2 and b-2-c coincide, so c is the south-east quarter of 2.
        s = New MapSheet("N24-a-13-b-2-c", datum)
        Assert.Equal(1000, s.Scale)
        Assert.Equal("N24-a-13-b-2-c", s.Name)
        Assert.Equal(4140219.574, s.ULPoint.X, 2) : Assert.Equal(512729.150, s.ULPoint.Y, 2)
        Assert.Equal(4139526.778, s.LRPoint.X, 2) : Assert.Equal(513283.694, s.LRPoint.Y, 2)
    End Sub

    <Fact>
    Public Sub Helmert_RecoversKnownParameters()
        Dim h As New HelmertTransformation
        Dim src As New Collection
        For Each xy As Double() In {New Double() {1000, 2000}, New Double() {1800, 2300}, New Double() {1400, 3100}, New Double() {700, 2800}}
            src.Add(New GeodeticPoint With {.Northing = xy(0), .Easting = xy(1)})
        Next
        ' These parameters map N to ShiftX + a·N − b·E and E to ShiftY + b·N + a·E. For the first
        ' point that gives 120.5 + 600 − 1600 = −879.5 and −75.25 + 800 + 1200 = 1924.75.
        Dim known As New HelmertTransformation.TransformationParameters With {.ShiftX = 120.5, .ShiftY = -75.25, .a = 0.6, .b = 0.8}
        Dim tgt As Collection = h.TranslatePoints(src, known)
        Assert.Equal(120.5 + 0.6 * 1000 - 0.8 * 2000, CType(tgt(1), GeodeticPoint).Northing, 9)
        Assert.Equal(-75.25 + 0.8 * 1000 + 0.6 * 2000, CType(tgt(1), GeodeticPoint).Easting, 9)
        ' Fitting the exactly mapped points must give the parameters back. Because 0.6² + 0.8² =
        ' 1, the expected scale is 1 and the rotation is atan(0.8 / 0.6). mo stays near zero
        ' because no point has a residual.
        Dim res = h.CalculateTransformationOutput(src, tgt)
        Assert.Equal(120.5, res.TransformationParameters.ShiftX, 6)
        Assert.Equal(-75.25, res.TransformationParameters.ShiftY, 6)
        Assert.Equal(0.6, res.TransformationParameters.a, 9)
        Assert.Equal(0.8, res.TransformationParameters.b, 9)
        Assert.Equal(1.0, res.TransformationParameters.ScaleFactor, 9)
        Assert.Equal(Math.Atan(0.8 / 0.6), res.TransformationParameters.Rotation, 9)
        Assert.True(res.mo < 0.000001)
        ' TranslatedPoints holds the source points mapped with the fitted parameters, so they
        ' match the targets.
        Assert.Equal(CType(tgt(3), GeodeticPoint).Easting, CType(res.TranslatedPoints(3), GeodeticPoint).Easting, 6)
    End Sub
End Class
