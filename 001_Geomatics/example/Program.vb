''' <summary>
''' Shows each job of the Geomatics library once, on data held here.
''' </summary>
Module Program
    Sub Main()
        Dim MyGeodesy As New Geodesy
        ' The file is read from a Resources folder beside the executable, and the counts printed
        ' next show what it held.
        MyGeodesy.LoadProjectionXML(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", "Projections.xml"))
        Console.WriteLine("Elipsoid: " & MyGeodesy.Elipsoids.Count & ", Datum: " & MyGeodesy.Datums.Count & ", Projeksiyon: " & MyGeodesy.Projections.Count)

        ' GEO -> PRO -> GEO on ITRF96 with the 3 degree projection at D.O.M. 30.
        Dim MyDatum As Datum = MyGeodesy.Datums("1")
        ' A string argument looks up a VB Collection by key, so "1" is the item keyed "1", not
        ' necessarily the first one.
        Dim MyProjection As Projection = MyGeodesy.Projections("1")
        ' The loaded projection gets its datum and central meridian here, before any
        ' transformation uses it.
        MyProjection.RefDatum = MyDatum
        MyProjection.OriginLongitude = 30
        Dim MyPoints As New Collection
        MyPoints.Add(New GeodeticPoint(MyDatum, "39 55 30", "31 10 15", 950, 0))
        ' VB Collections are 1-based, so item 1 is the point just added.
        Dim Geo As GeodeticPoint = MyPoints(1)
        Console.WriteLine("GEO: B = " & Geo.BToDMS() & "  L = " & Geo.LToDMS() & "  (" & Geo.BToDMS(True) & ")")
        Dim Trafo As New DatumTransformation
        ' Source and target are the same projection, so only the coordinate system changes; the
        ' string names the source and target systems.
        Dim Pro As GeodeticPoint = Trafo.TransformPoints(MyPoints, MyProjection, MyProjection, "GEO-PRO")(1)
        Console.WriteLine("PRO: X = " & Pro.Northing.ToString("N3") & "  Y = " & Pro.Easting.ToString("N3") & "  H = " & Pro.OrthometricHeight.ToString("N3"))
        Dim ProPoints As New Collection
        ' The projected point is rebuilt from the computed northing, easting and height and sent
        ' back, so Back can be compared with Geo.
        ProPoints.Add(New GeodeticPoint(MyDatum, MyProjection, Pro.Northing, Pro.Easting, Pro.OrthometricHeight))
        Dim Back As GeodeticPoint = Trafo.TransformPoints(ProPoints, MyProjection, MyProjection, "PRO-GEO")(1)
        Console.WriteLine("GEO: B = " & Back.BToDMS() & "  L = " & Back.LToDMS() & "  h = " & Back.ElipsoidalHeight.ToString("N3"))

        ' Map sheet corners.
        Dim Sheet As New MapSheet("N24-a-13-b-2-c", MyDatum)
        ' For a name MapSheet does not accept, ULPoint stays Nothing (see dlgPafta) and this line
        ' would throw.
        Console.WriteLine("Pafta " & Sheet.Name & " 1/" & Sheet.Scale & ": UL " & Sheet.ULPoint.X.ToString("N3") & " " & Sheet.ULPoint.Y.ToString("N3") & "  LR " & Sheet.LRPoint.X.ToString("N3") & " " & Sheet.LRPoint.Y.ToString("N3"))

        ' Helmert fit on four point pairs.
        Dim Source As New Collection, Target As New Collection
        Dim Helmert As New HelmertTransformation
        For Each xy As Double() In {New Double() {1000, 2000}, New Double() {1800, 2300}, New Double() {1400, 3100}, New Double() {700, 2800}}
            Source.Add(New GeodeticPoint With {.Northing = xy(0), .Easting = xy(1)})
        Next
        Dim Known As New HelmertTransformation.TransformationParameters With {.ShiftX = 120.5, .ShiftY = -75.25, .a = 0.99998, .b = 0.00002}
        Target = Helmert.TranslatePoints(Source, Known)
        ' Target(2) is the second pair. Moving its northing by 0.02 means Target is no longer
        ' Known applied exactly to Source, so the fitted parameters can be set against Known.
        CType(Target(2), GeodeticPoint).Northing += 0.02
        Dim Fit As HelmertTransformation.TransformationOutput = Helmert.CalculateTransformationOutput(Source, Target)
        With Fit.TransformationParameters
            Console.WriteLine("Helmert: ShiftX = " & .ShiftX.ToString("N4") & "  ShiftY = " & .ShiftY.ToString("N4") & "  a = " & .a.ToString("N8") & "  b = " & .b.ToString("N8") & "  Ölçek = " & .ScaleFactor.ToString("N8") & "  Dönüklük = " & .Rotation.ToString("N8"))
        End With
        Console.WriteLine("mo = " & Fit.mo.ToString("N4"))
    End Sub
End Module
