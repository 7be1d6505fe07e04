' Converts survey coordinates between earth-centred cartesian, geographic and Gauss–Krüger
' projected forms on ellipsoid-based datums, and finds map-sheet corners from a sheet name.
' LoadProjectionXML fills the Elipsoids, Datums and Projections collections from an XML file, in
' that order, because each datum looks up its ellipsoid by key. GeodeticPoint holds every form of
' one point, with angles in radians. DatumTransformation.TransformPoints sends a collection of
' points through a chain of steps: inverse projection, cartesian form, a seven-parameter Helmert
' shift between the two projections' datums, geographic form on the target datum, then forward
' projection. Heights switch between orthometric and ellipsoidal using a geoid undulation
' interpolated from a fixed sample table. MapSheet cuts sheets from a name and, for 1:5,000 and
' larger scales, projects their corners through the same chain.
Imports System.Math

Public Class Geodesy
    ''Saniye gösterim biçimi
    Private Const strDMSSaniyeFormat As String = "N5"

    ''Bir radyandaki derece
    Const Rho As Double = 180 / Math.PI

    ''Bir saniye cinsinden sinus
    Const Sin1 As Double = 4.848136811076368E-06

    ''' <summary>
    ''' Keyed VB Collections that LoadProjectionXML rebuilds; Elipsoids are keyed by ElipsoidID,
    ''' Datums by DatumID and Projections by ProjectionID. Collection.Add throws on a duplicate key,
    ''' so a repeated ID in the XML ends the load partway, after the Clear has already emptied the
    ''' collection.
    ''' </summary>
    Public Datums As New Collection
    Public Elipsoids As New Collection
    Public Projections As New Collection

    ''' <summary>
    ''' Reads the XML into a DataSet and rebuilds the three collections from its Elipsoids, Datums
    ''' and Projections tables. Every numeric cell first passes through
    ''' ValidateNumberDecimalSeparator, so "0.5" and "0,5" parse alike under either
    ''' decimal-separator culture. Projections are built without a datum and with origin longitude
    ''' 0. RefDatum must therefore be set on a projection before it reaches DatumTransformation,
    ''' which reads its ellipsoid and Helmert values through it.
    ''' </summary>
    Public Sub LoadProjectionXML(ByVal mXMLFile As String)
        Dim ds As New DataSet()
        ds.ReadXml(mXMLFile)

        'Elipsoid listesini oluştur
        Elipsoids.Clear()
        Using rdr As DataTableReader = ds.CreateDataReader(ds.Tables("Elipsoids"))
            ' The outer loop walks every result set through NextResult; a reader over one table
            ' has a single result set, so the body runs once.
            Do
                Do While rdr.Read
                    ' The arguments are the name, the semi-major axis a and the inverse
                    ' flattening. The item key is ElipsoidID, which the datum rows below look up.
                    Elipsoids.Add(New Elipsoid( _
                    rdr("Elipsoid").ToString, _
                    CType(ValidateNumberDecimalSeparator(rdr("a").ToString), Double), _
                    CType(ValidateNumberDecimalSeparator(rdr("invf").ToString), Double)), _
                    rdr("ElipsoidID").ToString)
                Loop
            Loop While rdr.NextResult
        End Using

        'Datum listesini oluştur
        Datums.Clear()
        ' Datums are read after ellipsoids so that every ElipsoidID they reference is already in
        ' the Elipsoids collection; looking up a missing key throws.
        Using rdr2 As DataTableReader = ds.CreateDataReader(ds.Tables("Datums"))
            Do
                Do While rdr2.Read
                    ' Elipsoids(...) returns the stored ellipsoid object, so every datum naming
                    ' the same ID shares one instance. The rotation columns arrive in arcseconds,
                    ' and k is a scale difference that the Helmert step multiplies by 10^-6.
                    Datums.Add(New Datum( _
                    rdr2("DatumID").ToString(), _
                    rdr2("Datum").ToString(), _
                    Elipsoids(rdr2("ElipsoidID")), _
                    CDbl(ValidateNumberDecimalSeparator(rdr2("dx").ToString)), _
                    CDbl(ValidateNumberDecimalSeparator(rdr2("dy").ToString)), _
                    CDbl(ValidateNumberDecimalSeparator(rdr2("dz").ToString)), _
                    CDbl(ValidateNumberDecimalSeparator(rdr2("wx").ToString)), _
                    CDbl(ValidateNumberDecimalSeparator(rdr2("wy").ToString)), _
                    CDbl(ValidateNumberDecimalSeparator(rdr2("wz").ToString)), _
                    CDbl(ValidateNumberDecimalSeparator(rdr2("k").ToString))), _
                rdr2("DatumID").ToString)
                Loop
            Loop While rdr2.NextResult
        End Using

        'Projeksiyon listesini oluştur
        Projections.Clear()
        Using rdr3 As DataTableReader = ds.CreateDataReader(ds.Tables("Projections"))
            Do
                Do While rdr3.Read
                    ' Only FalseEasting, FalseNorthing and ScaleFactor come from the row. The
                    ' trailing 0 is the origin longitude in degrees, and no datum is attached.
                    Projections.Add(New Projection( _
                    rdr3("ProjectionID").ToString(), _
                    rdr3("Projection").ToString(), _
                    CDbl(ValidateNumberDecimalSeparator(rdr3("FalseEasting").ToString)), _
                    CDbl(ValidateNumberDecimalSeparator(rdr3("FalseNorthing").ToString)), _
                    CDbl(ValidateNumberDecimalSeparator(rdr3("ScaleFactor").ToString)), _
                    0), _
                    rdr3("ProjectionID").ToString)
                Loop
            Loop While rdr3.NextResult
        End Using

        ds = Nothing
    End Sub

    ''' <summary>
    ''' Rewrites either decimal mark into the current culture's mark, because the CType and CDbl
    ''' calls that follow parse with the current culture. Example: under a "," culture "298.257"
    ''' becomes "298,257"; under a "." culture "0,5" becomes "0.5". Every comma or point is
    ''' replaced, not only the last one. A culture with any other decimal separator gets the text
    ''' back unchanged.
    ''' </summary>
    Private Function ValidateNumberDecimalSeparator(ByVal strValidation As String) As String
        Dim strDecimal As String = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

        Select Case strDecimal
            Case "."
                strValidation = strValidation.Replace(",", strDecimal)
            Case ","
                strValidation = strValidation.Replace(".", strDecimal)
        End Select

        Return strValidation
    End Function

    ''' <summary>
    ''' Only the differences between two datums' parameters enter TransformCartesianToCartesian
    ''' (source minus target), so a datum compared with itself produces no shift.
    ''' </summary>
    Public Class Datum
        Public Id, Adi As String
        ''' <summary>
        ''' tx, ty and tz are translations in the units of X, Y and Z. wx, wy and wz are rotations,
        ''' held in radians after construction. k is kept as given and scaled by 10^-6 in the
        ''' Helmert step.
        ''' </summary>
        Public tx, ty, tz, wx, wy, wz, k As Double
        Public RefElipsoid As Elipsoid

        Public Sub New(ByVal sID As String, ByVal sAdi As String, ByVal sRefElipsoid As Elipsoid, ByVal stx As Double, ByVal sty As Double, ByVal stz As Double, ByVal swx As Double, ByVal swy As Double, ByVal swz As Double, ByVal sk As Double)
            Id = sID
            RefElipsoid = sRefElipsoid
            Adi = sAdi
            tx = stx
            ty = sty
            tz = stz
            ' 206264.806… arcseconds make one radian, so a 1" rotation is stored as about 4.848e-6
            ' rad.
            wx = swx / 206264.80624709636 ' = / (3600 * 180) * Math.PI
            wy = swy / 206264.80624709636 ' = / (3600 * 180) * Math.PI
            wz = swz / 206264.80624709636 ' = / (3600 * 180) * Math.PI
            k = sk
        End Sub
        Sub New()
        End Sub
    End Class
    ''' <summary>
    ''' Derives all shape constants once from a and the inverse flattening: the flattening f, the
    ''' semi-minor axis b = a(1 − f), the polar radius of curvature c = a²/b, and the first and
    ''' second eccentricities squared (eks1, eks2). Example with a = 100 and invf = 4: f = 0.25, b =
    ''' 75, c = 133.33, eks1 = 0.4375, eks2 = 0.7778.
    ''' </summary>
    Public Class Elipsoid
        Public Adi As String
        Public a, b, c, f, eks1, eks2 As Double

        Public Sub New(ByVal sElipsoidName As String, ByVal sa As Double, ByVal sf As Double)
            Adi = sElipsoidName
            a = sa
            ' An inverse flattening of 0 makes f infinite, so b and both eccentricities become
            ' non-finite.
            f = 1 / sf
            b = a - (a * f)
            c = a ^ 2 / b
            eks1 = (a ^ 2 - b ^ 2) / a ^ 2
            eks2 = (a ^ 2 - b ^ 2) / b ^ 2
        End Sub
        Sub New()
        End Sub
    End Class
    ''' <summary>
    ''' Holds Gauss–Krüger parameters as the transformations read them. The false easting and
    ''' northing are added to the computed offsets, and ScaleFactor (K) scales every distance term.
    ''' OriginLongitude is the central meridian in degrees. RefDatum supplies the ellipsoid and
    ''' Helmert values; TransformPoints reads it from both the source and the target projection.
    ''' </summary>
    Public Class Projection
        Public Id, Adi As String
        Public OriginLatitude, _
        OriginLongitude, _
        FalseNorthing, _
        FalseEasting, _
        ScaleFactor, _
        LatitudeofParallel1, _
        LatitudeofParallel2 As Double
        Public RefDatum As Datum

        Public Sub New(ByVal sID As String, ByVal sAdi As String, ByVal sRefDatum As Datum, ByVal sFalseEasting As Double, ByVal sFalseNorthing As Double, ByVal sScaleFactor As Double, ByVal sOriginLongitude As Double)
            Id = sID
            Adi = sAdi
            RefDatum = sRefDatum
            FalseEasting = sFalseEasting
            FalseNorthing = sFalseNorthing
            ScaleFactor = sScaleFactor
            OriginLongitude = sOriginLongitude
        End Sub
        ''' <summary>
        ''' Leaves RefDatum Nothing; LoadProjectionXML builds its projections with this form.
        ''' </summary>
        Public Sub New(ByVal sID As String, ByVal sAdi As String, ByVal sFalseEasting As Double, ByVal sFalseNorthing As Double, ByVal sScaleFactor As Double, ByVal sOriginLongitude As Double)
            Id = sID
            Adi = sAdi
            FalseEasting = sFalseEasting
            FalseNorthing = sFalseNorthing
            ScaleFactor = sScaleFactor
            OriginLongitude = sOriginLongitude
        End Sub
        Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Holds one point in every coordinate form at once: earth-centred X, Y, Z, projected Northing
    ''' and Easting, geographic Latitude and Longitude in radians, and the heights. Each constructor
    ''' fills only the fields of its own form, and the transformation steps fill the rest in place.
    ''' The heights are related as ellipsoidal = orthometric + geoid undulation.
    ''' </summary>
    Public Class GeodeticPoint

        Public X, Y, Z, Northing, Easting, _
        OrthometricHeight, CentralMeridian, Latitude, _
        Longitude, ElipsoidalHeight, GeoidOndulation As Double
        Public RefDatum As Datum
        Public RefProjection As Projection

        ''Coordinate systems that can be used together with a datum 
        'Geographic
        ''New GeodeticPoint() from (datum, latitude, longitude, elipsoidal height, geoid ondulation)
        Public Sub New(ByVal objDatum As Datum, ByVal dblB As Double, ByVal dblL As Double, ByVal dblElipsoidalHeight As Double, ByVal dblGeoidOndulation As Double)
            ' Every DatumTransformation step expects radians, so the degree inputs are converted
            ' once here.
            RefDatum = objDatum
            Latitude = dblB / Rho 'to radians
            Longitude = dblL / Rho 'to radians
            ElipsoidalHeight = dblElipsoidalHeight
            GeoidOndulation = dblGeoidOndulation
        End Sub
        'Geographic
        ''New GeodeticPoint() from (latitude, longitude, elipsoidal height, geoid ondulation)
        Public Sub New(ByVal dblB As Double, ByVal dblL As Double, ByVal dblElipsoidalHeight As Double, ByVal dblGeoidOndulation As Double)
            ' Same as the constructor above, but RefDatum stays Nothing; CalcGeoidOndulation and
            ' ToProjectedSheet build their points this way.
            Latitude = dblB / Rho 'to radians
            Longitude = dblL / Rho 'to radians
            ElipsoidalHeight = dblElipsoidalHeight
            GeoidOndulation = dblGeoidOndulation
        End Sub
        'Geographic - "derece dakika saniye" text
        ''New GeodeticPoint() from (datum, latitude, longitude, elipsoidal height, geoid ondulation)
        Public Sub New(ByVal objDatum As Datum, ByVal strB As String, ByVal strL As String, ByVal dblElipsoidalHeight As Double, ByVal dblGeoidOndulation As Double)
            RefDatum = objDatum
            ' Text is split on spaces. Example: "39 55 30" = 39 + 55 / 60 + 30 / 3600 =
            ' 39.925 degrees. With fewer than three parts the index fails, and the catch reads the
            ' first part of that string as decimal degrees, for each angle on its own. A first part
            ' that is not a number throws from the catch.
            Dim aB() As String = strB.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim aL() As String = strL.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)

            Try
                Latitude = (CDbl(aB(0)) + CDbl(aB(1)) / 60 + CDbl(aB(2)) / 3600) / Rho 'to radians
            Catch
                Latitude = CDbl(aB(0)) / Rho 'to radians
            End Try
            Try
                Longitude = (CDbl(aL(0)) + CDbl(aL(1)) / 60 + CDbl(aL(2)) / 3600) / Rho 'to radians
            Catch
                Longitude = CDbl(aL(0)) / Rho 'to radians
            End Try

            ElipsoidalHeight = dblElipsoidalHeight
            GeoidOndulation = dblGeoidOndulation
        End Sub
        'Geographic - "derece dakika saniye" text
        ''New GeodeticPoint() from (latitude, longitude, elipsoidal height, geoid ondulation)
        Public Sub New(ByVal strB As String, ByVal strL As String, ByVal dblElipsoidalHeight As Double, ByVal dblGeoidOndulation As Double)
            ' Parses both angles exactly as the datum-taking string constructor above does, and
            ' leaves RefDatum Nothing.
            Dim aB() As String = strB.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim aL() As String = strL.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Try
                Latitude = (CDbl(aB(0)) + CDbl(aB(1)) / 60 + CDbl(aB(2)) / 3600) / Rho 'to radians
            Catch
                Latitude = CDbl(aB(0)) / Rho 'to radians
            End Try
            Try
                Longitude = (CDbl(aL(0)) + CDbl(aL(1)) / 60 + CDbl(aL(2)) / 3600) / Rho 'to radians
            Catch
                Longitude = CDbl(aL(0)) / Rho 'to radians
            End Try
            ElipsoidalHeight = dblElipsoidalHeight
            GeoidOndulation = dblGeoidOndulation
        End Sub

        'Projection
        'New GeodeticPoint() from (datum, map projection, northing, easting and orthometric height)
        Public Sub New(ByVal objDatum As Datum, ByVal objProjection As Projection, ByVal dblNorthing As Double, ByVal dblEasting As Double, ByVal dblOrtometricHeight As Double)
            ' Only projected values are stored; Latitude and Longitude stay 0 until
            ' TransformProjectedToGeographic fills them.
            RefDatum = objDatum
            RefProjection = objProjection
            Northing = dblNorthing
            Easting = dblEasting
            OrthometricHeight = dblOrtometricHeight
        End Sub
        'Projection
        'New GeodeticPoint() from (map projection, northing, easting and orthometric height)
        Public Sub New(ByVal objProjection As Projection, ByVal dblNorthing As Double, ByVal dblEasting As Double, ByVal dblOrtometricHeight As Double)
            RefProjection = objProjection
            Northing = dblNorthing
            Easting = dblEasting
            OrthometricHeight = dblOrtometricHeight
        End Sub

        'Cartesian
        'New GeodeticPoint() from (datum, X, Y and Z)
        Public Sub New(ByVal objDatum As Datum, ByVal dblX As Double, ByVal dblY As Double, ByVal dblZ As Double)
            ' This is the input form for the CAR routes; the Helmert step reads only X, Y and Z.
            RefDatum = objDatum
            X = dblX
            Y = dblY
            Z = dblZ
        End Sub
        'Cartesian
        'New GeodeticPoint() from (X, Y and Z)
        Public Sub New(ByVal dblX As Double, ByVal dblY As Double, ByVal dblZ As Double)
            X = dblX
            Y = dblY
            Z = dblZ
        End Sub

        Public Sub New(ByVal objDatum As Datum, ByVal objProjection As Projection)
            RefDatum = objDatum
            RefProjection = objProjection
        End Sub
        Public Sub New(ByVal objDatum As Datum)
            RefDatum = objDatum
        End Sub
        Public Sub New()
        End Sub


        'Returns Latitude as Degrees|Minutes|Seconds
        Public Function BToDMS() As String
            ' Works on the absolute value in degrees and takes the sign from the radian Latitude,
            ' so -0.5° prints as "-0 30 0.00000" and keeps its sign even though the degree part is
            ' zero. Minutes are Int(Frac(deg)·60), and seconds are the fraction of that product
            ' times 60.
            Dim dblSaniye As Double = Math.Abs(BToDerece())
            Dim strIsaret As String = If(Latitude < 0, "-", "")
            Dim S As Double = Frac(Frac(dblSaniye) * 60) * 60
            ' N5 can round seconds such as 59.999996 up to 60.00000. Then the minute is raised by
            ' one and 0 seconds are printed, and a minute of 60 carries into the degree. Example:
            ' 30.2499999999 degrees gives 30 15 0.00000 instead of 30 14 60.00000, and
            ' 29.9999999999 gives 30 00 0.00000. Right pads the minutes to two digits, so 5 becomes 05.
            If S.ToString(strDMSSaniyeFormat).StartsWith("60") Then
                ' Adding 1/120 degree (half a minute) raises the degree only when the minutes are
                ' 59.5 or more, which in this branch means 59 minutes with seconds rounding to 60;
                ' at 14 minutes the degree is left alone. Mod 60 turns the raised minute value 60
                ' into 00.
                Return strIsaret & Int(dblSaniye + 1 / 120).ToString & " " & Microsoft.VisualBasic.Right("0" & (Int(Frac(dblSaniye) * 60 + 1) Mod 60).ToString, 2) & " " & (0).ToString(strDMSSaniyeFormat)
            Else
                Return strIsaret & Int(dblSaniye).ToString & " " & Microsoft.VisualBasic.Right("0" & Int(Frac(dblSaniye) * 60).ToString, 2) & " " & (Frac(Frac(dblSaniye) * 60) * 60).ToString(strDMSSaniyeFormat)
            End If
        End Function
        'Returns Longitude as Degrees|Minutes|Seconds
        Public Function LToDMS() As String
            ' Same algorithm as BToDMS, applied to Longitude, including the rollover branch.
            Dim dblSaniye As Double = Math.Abs(LToDerece())
            Dim strIsaret As String = If(Longitude < 0, "-", "")
            Dim S As Double = Frac(Frac(dblSaniye) * 60) * 60
            If S.ToString(strDMSSaniyeFormat).StartsWith("60") Then
                Return strIsaret & Int(dblSaniye + 1 / 120).ToString & " " & Microsoft.VisualBasic.Right("0" & (Int(Frac(dblSaniye) * 60 + 1) Mod 60).ToString, 2) & " " & (0).ToString(strDMSSaniyeFormat)
            Else
                Return strIsaret & Int(dblSaniye).ToString & " " & Microsoft.VisualBasic.Right("0" & Int(Frac(dblSaniye) * 60).ToString, 2) & " " & (Frac(Frac(dblSaniye) * 60) * 60).ToString(strDMSSaniyeFormat)
            End If
        End Function
        'Returns Latitude as Degrees° Minutes' Seconds"
        Public Function BToDMS(ByVal mSymbol As Boolean, Optional ByVal mstrDMSSaniyeFormat As String = "N5") As String
            ' Same rounding and rollover as the plain form, but the caller's format drives both
            ' the "60" test and the printed seconds. With "N2", for example, 59.996 seconds
            ' already rolls over. The degree, minute and second marks are always appended.
            Dim dblSaniye As Double = Math.Abs(BToDerece())
            Dim strIsaret As String = If(Latitude < 0, "-", "")
            Dim S As Double = Frac(Frac(dblSaniye) * 60) * 60
            If S.ToString(mstrDMSSaniyeFormat).StartsWith("60") Then
                Return strIsaret & Int(dblSaniye + 1 / 120).ToString & "° " & Microsoft.VisualBasic.Right("0" & (Int(Frac(dblSaniye) * 60 + 1) Mod 60).ToString, 2) & "' " & (0).ToString(mstrDMSSaniyeFormat) & """"
            Else
                Return strIsaret & Int(dblSaniye).ToString & "° " & Microsoft.VisualBasic.Right("0" & Int(Frac(dblSaniye) * 60).ToString, 2) & "' " & (Frac(Frac(dblSaniye) * 60) * 60).ToString(mstrDMSSaniyeFormat) & """"
            End If
        End Function
        'Returns Longitude as Degrees° Minutes' Seconds"
        Public Function LToDMS(ByVal mSymbol As Boolean, Optional ByVal mstrDMSSaniyeFormat As String = "N5") As String
            ' Longitude counterpart of the symbol form of BToDMS.
            Dim dblSaniye As Double = Math.Abs(LToDerece())
            Dim strIsaret As String = If(Longitude < 0, "-", "")
            Dim S As Double = Frac(Frac(dblSaniye) * 60) * 60
            If S.ToString(mstrDMSSaniyeFormat).StartsWith("60") Then
                Return strIsaret & Int(dblSaniye + 1 / 120).ToString & "° " & Microsoft.VisualBasic.Right("0" & (Int(Frac(dblSaniye) * 60 + 1) Mod 60).ToString, 2) & "' " & (0).ToString(mstrDMSSaniyeFormat) & """"
            Else
                Return strIsaret & Int(dblSaniye).ToString & "° " & Microsoft.VisualBasic.Right("0" & Int(Frac(dblSaniye) * 60).ToString, 2) & "' " & (Frac(Frac(dblSaniye) * 60) * 60).ToString(mstrDMSSaniyeFormat) & """"
            End If
        End Function
        'Returns Latitude as Degrees
        Public Function BToDerece() As Double
            Return Latitude * Rho
        End Function
        'Returns Longitude as Degrees
        Public Function LToDerece() As Double
            Return Longitude * Rho
        End Function
        'Returns Latitude as Radian
        Public Function BToRadian() As Double
            ' Latitude is already stored in radians, so it is returned as is.
            Return Latitude
        End Function
        'Returns Longitude as Radian
        Public Function LToRadian() As Double
            Return Longitude
        End Function
        Private Function Frac(ByVal Value As Double) As Double
            ' Int rounds toward negative infinity, so the result lies in [0, 1): Frac(2.75) = 0.75
            ' and Frac(-1.25) = 0.75. The DMS functions pass absolute values, so they only meet
            ' the first case.
            Return Value - Int(Value)
        End Function
    End Class

    ''' <summary>
    ''' A stateless set of steps over Collections of GeodeticPoint. Each step returns a new
    ''' Collection. Every step except the Helmert shift writes its results into the GeodeticPoint
    ''' objects it received, so any step that runs before the Helmert shift also changes the
    ''' caller's source points. The Helmert step builds fresh points, which breaks that sharing.
    ''' </summary>
    Public Class DatumTransformation
        'Rho, Sin1 gibi yaygın kullanılan tekrar veren ifadeler tekrar tekrar hesaplanmasını önlemek amacıyla VB deki 
        '#define ifadesi gibi sabit değerler tanımlanıyor. 
        Const Rho As Double = 180 / Math.PI
        ''' <summary>
        ''' These shadow the outer Geodesy constants inside this class, so every Sin1 below is this
        ''' value, which carries fewer digits than the outer one.
        ''' </summary>
        Const Sin1 As Double = 4.848136811E-06

        ''' <summary>
        ''' Dispatches on codes of the form "SRC-TGT", with CAR for cartesian, GEO for geographic
        ''' and PRO for projected; any other code returns Nothing. Both projections are needed even
        ''' for the CAR and GEO routes, because the source and target datums are read from their
        ''' RefDatum.
        ''' </summary>
        Public Function TransformPoints(ByVal SourcePoints As Collection, _
            ByVal SourceProjection As Projection, ByVal TargetProjection As Projection, ByVal TransformationWay As String) As Collection

            Dim TargetPoints As Collection = Nothing
            Select Case TransformationWay
                Case "CAR-CAR"
                    TargetPoints = TransformPointsCartesianToCartesian(SourcePoints, SourceProjection, TargetProjection)
                Case "GEO-CAR"
                    TargetPoints = TransformPointsGeographicToCartesian(SourcePoints, SourceProjection, TargetProjection)
                Case "PRO-CAR"
                    TargetPoints = TransformPointsProjectedToCartesian(SourcePoints, SourceProjection, TargetProjection)

                Case "CAR-GEO"
                    TargetPoints = TransformPointsCartesianToGeographic(SourcePoints, SourceProjection, TargetProjection)
                Case "GEO-GEO"
                    TargetPoints = TransformPointsGeographicToGeographic(SourcePoints, SourceProjection, TargetProjection)
                Case "PRO-GEO"
                    TargetPoints = TransformPointsProjectedToGeographic(SourcePoints, SourceProjection, TargetProjection)

                Case "CAR-PRO"
                    TargetPoints = TransformPointsCartesianToProjected(SourcePoints, SourceProjection, TargetProjection)
                Case "GEO-PRO"
                    TargetPoints = TransformPointsGeographicToProjected(SourcePoints, SourceProjection, TargetProjection)
                Case "PRO-PRO"
                    TargetPoints = TransformPointsProjectedToProjected(SourcePoints, SourceProjection, TargetProjection)

            End Select
            Return TargetPoints
        End Function
        ''' <summary>
        ''' Cartesian points go straight into the Helmert shift. They are then turned into latitude,
        ''' longitude and height on the target datum and projected with the target projection.
        ''' </summary>
        Private Function TransformPointsCartesianToProjected(ByVal SourcePoints As Collection, _
            ByVal SourceProjection As Projection, ByVal TargetProjection As Projection) As Collection

            Dim result = TransformGeographicToProjected( _
                TransformCartesianToGeographic( _
                TransformCartesianToCartesian( _
                SourcePoints, SourceProjection.RefDatum, TargetProjection.RefDatum), _
                TargetProjection.RefDatum), _
                TargetProjection)

            Return result
        End Function
        ''' <summary>
        ''' Geographic input is first made cartesian on the source datum, because the shift works
        ''' only on X, Y and Z.
        ''' </summary>
        Private Function TransformPointsGeographicToProjected(ByVal SourcePoints As Collection, _
            ByVal SourceProjection As Projection, ByVal TargetProjection As Projection) As Collection

            Dim result = TransformGeographicToProjected( _
                TransformCartesianToGeographic( _
                TransformCartesianToCartesian( _
                TransformGeographicToCartesian( _
                    SourcePoints, SourceProjection.RefDatum), _
                    SourceProjection.RefDatum, TargetProjection.RefDatum), _
                    TargetProjection.RefDatum), _
                TargetProjection)

            Return result
        End Function
        ''' <summary>
        ''' Runs the full chain: inverse projection, cartesian form on the source datum, Helmert
        ''' shift, geographic form on the target datum, then forward projection. Heights travel as
        ''' ellipsoidal heights. They are derived from OrthometricHeight in the first step and
        ''' turned back into OrthometricHeight in the last.
        ''' </summary>
        Private Function TransformPointsProjectedToProjected(ByVal SourcePoints As Collection, _
            ByVal SourceProjection As Projection, ByVal TargetProjection As Projection) As Collection

            Dim result = TransformGeographicToProjected( _
                TransformCartesianToGeographic( _
                TransformCartesianToCartesian( _
                TransformGeographicToCartesian( _
                TransformProjectedToGeographic( _
                    SourcePoints, SourceProjection), _
                    SourceProjection.RefDatum), _
                    SourceProjection.RefDatum, TargetProjection.RefDatum), _
                    TargetProjection.RefDatum), _
                TargetProjection)

            Return result
        End Function
        ''' <summary>
        ''' Same as the CAR-PRO route without the final projection; the result carries Latitude,
        ''' Longitude and ElipsoidalHeight on the target datum.
        ''' </summary>
        Private Function TransformPointsCartesianToGeographic(ByVal SourcePoints As Collection, _
            ByVal SourceProjection As Projection, ByVal TargetProjection As Projection) As Collection

            Dim result = TransformCartesianToGeographic( _
                TransformCartesianToCartesian( _
                SourcePoints, SourceProjection.RefDatum, TargetProjection.RefDatum), _
                TargetProjection.RefDatum)

            Return result
        End Function
        ''' <summary>
        ''' Geographic points pass through cartesian form because datum shifts are applied only
        ''' there. With identical datums the result reproduces the input up to rounding and the
        ''' fixed number of latitude iterations.
        ''' </summary>
        Private Function TransformPointsGeographicToGeographic(ByVal SourcePoints As Collection, _
            ByVal SourceProjection As Projection, ByVal TargetProjection As Projection) As Collection

            Dim result = TransformCartesianToGeographic( _
                TransformCartesianToCartesian( _
                TransformGeographicToCartesian( _
                SourcePoints, SourceProjection.RefDatum), _
                SourceProjection.RefDatum, TargetProjection.RefDatum), _
                TargetProjection.RefDatum)

            Return result
        End Function
        Private Function TransformPointsProjectedToGeographic(ByVal SourcePoints As Collection, _
          ByVal SourceProjection As Projection, ByVal TargetProjection As Projection) As Collection

            Dim result = TransformCartesianToGeographic( _
                TransformCartesianToCartesian( _
                TransformGeographicToCartesian( _
                TransformProjectedToGeographic( _
                SourcePoints, SourceProjection), _
                SourceProjection.RefDatum), _
                SourceProjection.RefDatum, TargetProjection.RefDatum), _
                TargetProjection.RefDatum)

            Return result
        End Function

        ''' <summary>
        ''' Runs the Helmert shift only; the returned points hold X, Y and Z and no geographic or
        ''' projected values.
        ''' </summary>
        Private Function TransformPointsCartesianToCartesian(ByVal SourcePoints As Collection, _
            ByVal SourceProjection As Projection, ByVal TargetProjection As Projection) As Collection

            Dim result = TransformCartesianToCartesian( _
                SourcePoints, SourceProjection.RefDatum, TargetProjection.RefDatum)

            Return result
        End Function
        ''' <summary>
        ''' The source points gain X, Y and Z in place before the shift; the returned points are new
        ''' objects holding only the shifted X, Y and Z.
        ''' </summary>
        Private Function TransformPointsGeographicToCartesian(ByVal SourcePoints As Collection, _
            ByVal SourceProjection As Projection, ByVal TargetProjection As Projection) As Collection

            Dim result = TransformCartesianToCartesian( _
                TransformGeographicToCartesian( _
                SourcePoints, SourceProjection.RefDatum), _
                SourceProjection.RefDatum, TargetProjection.RefDatum)

            Return result
        End Function
        ''' <summary>
        ''' The inverse projection first fills Latitude, Longitude and ElipsoidalHeight on the
        ''' source points, which are then made cartesian and shifted.
        ''' </summary>
        Private Function TransformPointsProjectedToCartesian(ByVal SourcePoints As Collection, _
            ByVal SourceProjection As Projection, ByVal TargetProjection As Projection) As Collection

            Dim result = TransformCartesianToCartesian( _
                TransformGeographicToCartesian( _
                TransformProjectedToGeographic( _
                SourcePoints, SourceProjection), _
                SourceProjection.RefDatum), _
                SourceProjection.RefDatum, TargetProjection.RefDatum)

            Return result
        End Function

        ''' <summary>
        ''' Tm projeksiyonlu bir noktayı, projeksiyonun bağlı olduğu datuma göre (Referans Datum) jeodezik (coğrafi) bir noktaya çevirir.
        ''' </summary>
        Private Function TransformProjectedToGeographic(ByVal Points As Collection, _
            ByVal Projection As Projection) As Collection

            '------------------------------------------------------------------------------
            ' DEGİSKEN TANIMLAMALARI
            '------------------------------------------------------------------------------
            Dim a, a0, a2, a4, a6, a8, Bg, B, dE, N, nn, f, _
            eks1, eks2, E, K, D6, D7, D8, D9, D10, D11, odd, dN As Double

            'DEĞİŞKENLERE SAYISAL DEGERLER

            'a-büyük yarı eksen, f-basıklık, eks1-birinci eksantrisite, eks2-ikinci eksantrisite
            a = Projection.RefDatum.RefElipsoid.a
            eks1 = Projection.RefDatum.RefElipsoid.eks1
            eks2 = Projection.RefDatum.RefElipsoid.eks2
            E = Projection.FalseEasting
            K = Projection.ScaleFactor
            f = Projection.RefDatum.RefElipsoid.f
            ' nn is the third flattening f/(2 − f); with f = 0.25 it is 0.25/1.75 ≈ 0.142857. It
            ' sets the meridian-arc coefficients, and the (1 + nn) factor turns the northing in
            ' metres into the series argument.
            nn = f / (2 - f)

            'ALFA ALBERS'IN A0-A8 POLİNOM ALFALARI
            GetASerieValues(nn, a0, a2, a4, a6, a8)

            '------------------------------------------------------------------------------
            ' TOPLAMIN BASLANGICI
            '------------------------------------------------------------------------------
            Dim returnPoints As New Collection
            ' Each point is updated in place, and that same object is added to the returned
            ' collection.
            For Each Pt As GeodeticPoint In Points
                ' Only the false northing is removed here. The easting offset from the central
                ' meridian is formed inside each term as (dE − E), where E is the false easting.
                dN = Pt.Northing - Projection.FalseNorthing
                dE = Pt.Easting

                ' This is the first guess of the footpoint latitude, inverting the meridian arc
                ' with the a0 term alone. For a sphere (nn = 0, a0 = 1) it is already exact: B =
                ' dN/(K·a).
                B = 1 / a0 * (dN * (1 + nn) / (K * a))

                ' Three fixed refinements follow. Each is a fixed-point step of B = (x + a2·sin2B
                ' − a4·sin4B + a6·sin6B − a8·sin8B)/a0, which rearranges the forward arc formula.
                ' Each step adds the next harmonic, evaluated at the previous estimate. No
                ' convergence test runs; exactly three refinements are made.
                Bg = 1 / a0 * (dN * (1 + nn) / (K * a) + a2 * Sin(2 * B) - a4 * Sin(4 * B))

                odd = 1 / a0 * (dN * (1 + nn) / (K * a) + a2 * Sin(2 * Bg) - a4 * Sin(4 * Bg) + a6 * Sin(6 * Bg))

                Bg = 1 / a0 * (dN * (1 + nn) / (K * a) + a2 * Sin(2 * odd) - a4 * Sin(4 * odd) + a6 * Sin(6 * odd) - a8 * Sin(8 * odd))

                ' RadiusOfCurvature gives the prime-vertical radius a/sqrt(1 − eks1·sin²B). It
                ' equals a at the equator and a²/b, the ellipsoid's c, at the poles. The
                ' coefficients below depend only on Bg, N, eks2 and K, except D6 and D7, which
                ' already contain their power of the easting offset.
                N = RadiusOfCurvature(Bg, Projection.RefDatum)

                ' The offset (dE − E) is scaled by 10^-6 inside each power, and the matching 10^6k
                ' factor (10^30 for the fifth power) restores it, which keeps the intermediate
                ' powers small. Dividing by Sin1 makes each term come out in arcseconds.
                D6 = ((dE - E) * (10 ^ -6)) ^ 5 / ((Cos(Bg)) * 120 * (N ^ 5) * Sin1) * (5 + 28 * (Tan(Bg) ^ 2) + 24 * (Tan(Bg) ^ 4) + 6 * eks2 * Cos(Bg) + 8 * eks2 * (Sin(Bg) ^ 2)) * 10 ^ 30 / (K ^ 5)

                D7 = ((dE - E) * (10 ^ -6)) ^ 6 * Tan(Bg) / (720 * (N ^ 6) * Sin1) * (61 + 90 * (Tan(Bg) ^ 2) + 45 * (Tan(Bg) ^ 4) + 107 * eks2 * (Cos(Bg) ^ 2) - 162 * eks2 * (Sin(Bg) ^ 2) - 45 * eks2 * (Tan(Bg) ^ 2) * (Sin(Bg) ^ 2)) * 10 ^ 36 / (K ^ 6)

                D8 = 1 / (Cos(Bg) * 6 * (N ^ 3) * Sin1) * (1 + 2 * (Tan(Bg) ^ 2) + eks2 * (Cos(Bg) ^ 2)) * 10 ^ 18 / (K ^ 3)

                D9 = Tan(Bg) / (24 * (N ^ 4) * Sin1) * (5 + 3 * (Tan(Bg) ^ 2) + 6 * eks2 * Cos(2 * Bg) - 3 * (eks2 ^ 2) * (Cos(Bg) ^ 4) - 9 * (eks2 ^ 2) * (Cos(Bg) ^ 2) * (Sin(Bg) ^ 2)) * 10 ^ 24 / (K ^ 4)

                ' D10 is the leading longitude term: offset/(N·cosBg·K), turned from radians into
                ' arcseconds. Example: an offset of 100,000 m at Bg = 0, with N = 6,378,000 m and
                ' K = 1, gives about 0.015679 rad, roughly 3234 arcseconds.
                D10 = 1 / (Cos(Bg) * N * Sin1 * K) * 10 ^ 6

                D11 = Tan(Bg) / (2 * (N ^ 2) * Sin1) * (1 + eks2 * (Cos(Bg) ^ 2)) * 10 ^ 12 / (K ^ 2)

                ' The latitude correction terms are in arcseconds, so dividing by the arcseconds
                ' per radian lets them be subtracted from the radian footpoint latitude. Example:
                ' when Easting equals the false easting, the offset is 0, every term vanishes,
                ' Latitude = Bg and Longitude = OriginLongitude.
                Pt.Latitude = Bg - (D11 * ((dE - E) * (10 ^ -6)) ^ 2 - D9 * ((dE - E) * (10 ^ -6)) ^ 4 + D7) / 206264.80624709636
                ' Longitude is summed in arcseconds together with the central meridian (degrees ×
                ' 3600), then divided by 3600 to give degrees and by Rho to give radians.
                Pt.Longitude = (D10 * ((dE - E) * (10 ^ -6)) - D8 * ((dE - E) * (10 ^ -6)) ^ 3 + D6 + (Projection.OriginLongitude * 3600)) / 3600 / Rho


                ' The undulation is interpolated at the new Latitude and Longitude, so this call
                ' must follow their computation. The ellipsoidal height is then taken from the
                ' point's OrthometricHeight.
                Pt.GeoidOndulation = CalcGeoidOndulation(Pt)
                Pt.ElipsoidalHeight = Pt.OrthometricHeight + Pt.GeoidOndulation
                returnPoints.Add(Pt)
            Next

            Return returnPoints

        End Function
        ''' <param name="Points">Geographic Coordinates (Declaration of Coordinate Systems-Cartographic and GPS Systems)</param>
        ''' <remarks>Geographic Coordinates (Declaration of Coordinate Systems-Cartographic and GPS Systems)</remarks>
        Private Function TransformGeographicToCartesian(ByVal Points As Collection, _
            ByVal Datum As Datum) As Collection

            ' Converts latitude, longitude and ellipsoidal height on the given datum into
            ' earth-centred X, Y, Z, with N the prime-vertical radius. Example: latitude 0,
            ' longitude 0 and height 0 give X = a, Y = 0, Z = 0.
            Dim Collection As New Collection
            Dim N As Double 'Radius of curvature
            For Each Pt As GeodeticPoint In Points
                'Short|Middle Polar Curvatures
                N = RadiusOfCurvature(Pt.Latitude, Datum)

                'Cartesian Coordinates (Declaration of Coordinate Systems-Cartographic and GPS Systems)
                Pt.X = (N + Pt.ElipsoidalHeight) * Cos(Pt.Latitude) * Cos(Pt.Longitude)
                Pt.Y = (N + Pt.ElipsoidalHeight) * Cos(Pt.Latitude) * Sin(Pt.Longitude)
                ' (1 − f)² equals b²/a² = 1 − eks1, so this is the (N(1 − e²) + h)·sinB form. At a
                ' pole N = a²/b, which gives Z = b + h.
                Pt.Z = ((1 - Datum.RefElipsoid.f) ^ 2 * N + Pt.ElipsoidalHeight) * Sin(Pt.Latitude)

                ' The updated object itself is added, so the input collection also sees the new X,
                ' Y and Z.
                Collection.Add(Pt)
            Next
            Return Collection
        End Function
        ''' <summary>
        ''' Performs a seven-parameter Helmert shift from the source-minus-target differences of
        ''' each datum's translations, rotations (radians) and scale (10^-6). The rotations enter
        ''' linearly as a skew matrix, which holds for small angles. Example: identical datums give
        ''' zero differences and a factor of 1, so X, Y and Z come out unchanged. With only a scale
        ''' difference of 10, an X of 4,000,000 becomes 4,000,040.
        ''' </summary>
        Private Function TransformCartesianToCartesian(ByVal SourcePoints As Collection, ByVal SourceDatum As Datum, ByVal TargetDatum As Datum) As Collection
            '7 Parametreli Helmert

            Dim Collection As New Collection
            For Each pt As GeodeticPoint In SourcePoints
                ' A fresh point is created, so Latitude, Longitude, the heights, Northing and
                ' Easting are not carried over; the geographic step later starts from zero
                ' latitude and zero height on it.
                Dim newPt = New GeodeticPoint()

                With pt
                    ' The scale factor multiplies the rotated vector, and the translation is added
                    ' afterwards. The rotation matrix rows are (1, wz, −wy), (−wz, 1, wx) and (wy,
                    ' −wx, 1) in the difference values.
                    newPt.X = (SourceDatum.tx - TargetDatum.tx) + (1 + (SourceDatum.k - TargetDatum.k) * 10 ^ -6) * (+1 * .X + (SourceDatum.wz - TargetDatum.wz) * .Y + -(SourceDatum.wy - TargetDatum.wy) * .Z)
                    newPt.Y = (SourceDatum.ty - TargetDatum.ty) + (1 + (SourceDatum.k - TargetDatum.k) * 10 ^ -6) * (-(SourceDatum.wz - TargetDatum.wz) * .X + 1 * .Y + (SourceDatum.wx - TargetDatum.wx) * .Z)
                    newPt.Z = (SourceDatum.tz - TargetDatum.tz) + (1 + (SourceDatum.k - TargetDatum.k) * 10 ^ -6) * ((SourceDatum.wy - TargetDatum.wy) * .X + -(SourceDatum.wx - TargetDatum.wx) * .Y + 1 * .Z)
                End With

                Collection.Add(newPt)
            Next

            Return Collection
        End Function
        ''' <summary>
        ''' Recovers latitude, longitude and ellipsoidal height from X, Y, Z on the given datum.
        ''' Longitude comes directly from atan2. Latitude and height are refined together by
        ''' fixed-point iteration, and each point is updated in place.
        ''' </summary>
        Private Function TransformCartesianToGeographic(ByVal Points As Collection, _
            ByVal Datum As Datum) As Collection
            'Iterative Geographic Coordinates (Declaration of Coordinate Systems-Cartographic and GPS Systems)

            Dim Collection As New Collection
            Dim z As Integer 'döngü sayısı
            Dim N As Double 'Radius of curvature

            For Each Pt As GeodeticPoint In Points
                ' Atan2 returns a value in (−π, π], so points west of the zero meridian come back
                ' with negative longitude.
                Pt.Longitude = Math.Atan2(Pt.Y, Pt.X)

                ' Runs nine fixed rounds with no convergence test. Each round takes N at the
                ' current latitude, then computes latitude as atan2(Z, p·(1 − e²·N/(N + h))) and
                ' height as p/cosB − N, where p = sqrt(X² + Y²). The starting values are the
                ' point's current Latitude and ElipsoidalHeight, which are 0 for points fresh from
                ' the Helmert step.
                For z = 1 To 9
                    '2. adım
                    N = RadiusOfCurvature(Pt.Latitude, Datum)

                    '3. adım
                    Pt.Latitude = Math.Atan2(Pt.Z, Math.Sqrt(Pt.X ^ 2 + Pt.Y ^ 2) * (1 - (Datum.RefElipsoid.eks1) * N / (N + Pt.ElipsoidalHeight)))

                    '4. adım
                    Pt.ElipsoidalHeight = Math.Sqrt(Pt.X ^ 2 + Pt.Y ^ 2) / Cos(Pt.Latitude) - N

                Next
                Collection.Add(Pt)
            Next

            Return Collection
        End Function
        ''' <summary>
        ''' Computes the forward Gauss–Krüger series. Northing is K times the meridian arc plus even
        ''' powers of the longitude offset, and easting is the false easting plus odd powers. The
        ''' offset dK is in arcseconds and is scaled by 10^-4 inside each power; the 10^4k factors
        ''' in the coefficients undo that scaling, and Sin1 turns arcseconds into radians.
        ''' </summary>
        Private Function TransformGeographicToProjected(ByVal Points As Collection, ByVal Projection As Projection) As Collection

            '------------------------------------------------------------------------------
            ' DEGİSKEN TANIMLAMALARI
            '------------------------------------------------------------------------------
            Dim a, a0, a2, a4, a6, a8, dK, dN, nn, f, _
            eks1, eks2, K, RD, D2, D3, D4, D5, D6, D7, D8, D9 As Double

            'DEĞİŞKENLERE SAYISAL DEGERLER

            'a-büyük yarı eksen, f-basıklık, eks1-birinci eksantrisite, eks2-ikinci eksantrisite
            a = Projection.RefDatum.RefElipsoid.a
            eks1 = Projection.RefDatum.RefElipsoid.eks1
            eks2 = Projection.RefDatum.RefElipsoid.eks2
            K = Projection.ScaleFactor
            f = Projection.RefDatum.RefElipsoid.f
            ' Uses the same third flattening and coefficient set as the inverse step, so both
            ' directions share one meridian-arc series.
            nn = f / (2 - f)


            '------------------------------------------------------------------------------
            ' PROJECTION METHODS - ALPHA TERMS OF POLYNOMIAL OF ALBERS
            '------------------------------------------------------------------------------
            'ALFA ALBERS'IN A0-A8 POLİNOM ALFALARI
            GetASerieValues(nn, a0, a2, a4, a6, a8)


            '------------------------------------------------------------------------------
            ' PROJECTION
            '------------------------------------------------------------------------------
            Dim returnPoints As New Collection
            ' Each point is updated in place. dK is the longitude difference from OriginLongitude
            ' in arcseconds, and RD holds the prime-vertical radius at the point's latitude. The
            ' leading easting term, D3·(dK·10^-4), equals K·N·cosB·Δλ in radians. Example: Δλ = 1°
            ' (3600") on the equator, with N = 6,378,000 m and K = 1, gives about 111,317 m. On
            ' the central meridian dK = 0, so Easting = FalseEasting and Northing = FalseNorthing
            ' + K·arc.
            For Each Pt As GeodeticPoint In Points

                '1.ADIM: ORJİNE GÖRE BOYLAMIN SAPMA AÇISI dK BULUNUYOR 
                dK = (Pt.Longitude * Rho - Projection.OriginLongitude) * 3600


                '2. ADIM: PARALEL ÇEMBER YARIÇAPI RD BULUNUYOR 
                RD = RadiusOfCurvature(Pt.Latitude, Projection.RefDatum)


                '3. ADIM: KUZEY KORDİNATI 1. ADIM 
                'METRE CİNSİNDEN YARIM KUTUP MERİDYEN YAYINA GÖRE HESAPLANIR.
                dN = a / (1 + nn) * (a0 * Pt.Latitude - a2 * Sin(2 * Pt.Latitude) + a4 * Sin(4 * Pt.Latitude) - a6 * Sin(6 * Pt.Latitude) + a8 * Sin(8 * Pt.Latitude)) * K


                '4. ADIM: KUZEY KORDİNATI 2. ADIM 
                D4 = RD * Sin(Pt.Latitude) * Cos(Pt.Latitude) * Sin1 ^ 2 / 2 * K * 10 ^ 8


                '5. ADIM: KUZEY KORDİNATI 3. ADIM 
                D5 = Sin1 ^ 4 * RD * Sin(Pt.Latitude) * Cos(Pt.Latitude) ^ 3 * (5 - (Tan(Pt.Latitude) ^ 2) + 9 * eks2 * (Cos(Pt.Latitude) ^ 2) + 4 * (eks2 ^ 2) * (Cos(Pt.Latitude) ^ 4)) * K * 10 ^ 16 / 24


                '6. ADIM: DOGU KORDİNATI 1.ADIM 
                D3 = RD * Cos(Pt.Latitude) * Sin1 * K * 10 ^ 4


                '7. ADIM: DOGU KORDİNATI 2.ADIM 
                D2 = Sin1 ^ 3 * RD * Cos(Pt.Latitude) ^ 3 * (1 - Tan(Pt.Latitude) ^ 2 + eks2 * (Cos(Pt.Latitude) ^ 2)) * K * 10 ^ 12 / 6


                '8. ADIM: DOGU KORDİNATI 3. ADIM 
                D6 = (dK * 10 ^ -4) ^ 6 * Sin1 ^ 6 * RD * Sin(Pt.Latitude) * (Cos(Pt.Latitude) ^ 5) * K * 10 ^ 24 / 720


                '9. ADIM: DOGU KORDİNATI 4. ADIM 
                D7 = (61 - 58 * (Tan(Pt.Latitude) ^ 2) + (Tan(Pt.Latitude) ^ 4) + 270 * eks2 * (Cos(Pt.Latitude) ^ 2) - 330 * eks2 * (Sin(Pt.Latitude) ^ 2))


                '10. ADIM: DOGU KORDİNATI 5. ADIM 
                D8 = (dK * (10 ^ -4)) ^ 5 * Sin1 ^ 5 * RD * (Cos(Pt.Latitude) ^ 5) * K * 10 ^ 20 / 120


                '11. ADIM: DOGU KORDİNATI 6. ADIM 
                D9 = 5 - 18 * (Tan(Pt.Latitude) ^ 2) + (Tan(Pt.Latitude) ^ 4) + 14 * eks2 * (Cos(Pt.Latitude) ^ 2) - 58 * eks2 * (Sin(Pt.Latitude) ^ 2)


                '12. ADIM: DOGU KORDINATI SON ADIM
                Pt.Easting = Projection.FalseEasting + D3 * (dK * 10 ^ -4) + D2 * (dK * 10 ^ -4) ^ 3 + D8 * D9


                '13. ADIM: KUZEY KORDINATI SON ADIM
                Pt.Northing = Projection.FalseNorthing + dN + D4 * (dK * 10 ^ -4) ^ 2 + D5 * (dK * 10 ^ -4) ^ 4 + D6 * D7


                ' This reverses the height step of the inverse projection: the undulation is
                ' interpolated at the point's current latitude and longitude and subtracted from
                ' the ellipsoidal height.
                Pt.GeoidOndulation = CalcGeoidOndulation(Pt)
                Pt.OrthometricHeight = Pt.ElipsoidalHeight - Pt.GeoidOndulation

                returnPoints.Add(Pt)

            Next
            Return returnPoints

        End Function
        'Short|Middle Polar Spherical radius
        Private Function RadiusOfCurvature(ByVal Latitude As Double, ByVal Datum As Datum) As Double
            'v(B,Elipsoid)=a/sqrt(1 - e^2*sin²B)
            Return Datum.RefElipsoid.a / Math.Sqrt(1 - Datum.RefElipsoid.eks1 * (Math.Sin(Latitude) ^ 2)) 'v(N,F)
        End Function
      
        ''' <summary>
        ''' Returns Alpha Terms of Polynomial of Albers
        ''' </summary>
        ''' <param name="nn">n = f / (2 - f)</param>
        ''' <param name="a0">α0</param>
        ''' <param name="a2">α2</param>
        ''' <param name="a4">α4</param>
        ''' <param name="a6">α6</param>
        ''' <param name="a8">α8</param>
        ''' <remarks>Alpha Terms of Polynomial of Albers</remarks>
        Private Sub GetASerieValues(ByVal nn As Double, ByRef a0 As Double, ByRef a2 As Double, ByRef a4 As Double, ByRef a6 As Double, ByRef a8 As Double)
            ' Coefficients of the meridian-arc series in nn. The forward step uses them as arc =
            ' a/(1 + nn)·(a0·B − a2·sin2B + a4·sin4B − a6·sin6B + a8·sin8B), and the inverse step
            ' inverts that formula. For a sphere, nn = 0 gives a0 = 1 and all other coefficients
            ' 0, so arc = a·B.
            a0 = 1 + (nn ^ 2) / 4 + (nn ^ 4) / 64
            a2 = 3 / 2 * (nn - (nn ^ 3) / 8)
            a4 = 15 / 16 * ((nn ^ 2) - (nn ^ 4) / 4)
            a6 = 35 / 48 * (nn ^ 3)
            a8 = 315 / 512 * (nn ^ 4)
        End Sub
        ''' <summary>
        ''' Builds a fixed table of 13 sample points, each with latitude and longitude in degrees,
        ''' height 0 and an undulation as the fourth argument, then interpolates the undulation at
        ''' Point. The table is rebuilt on every call, once per transformed point. Only Point's
        ''' Latitude and Longitude are read, so they must already be set.
        ''' </summary>
        Private Function CalcGeoidOndulation(ByVal Point As GeodeticPoint) As Double

            'Geoid Ondulation

            'IDW Usıng Around Nearest Neighbours

            Dim GeoidPoints As New Collection
            ' The constructor stores these angles in radians, matching the query point, so the
            ' distances below are in radians.
            Dim Ref_Konya As New GeodeticPoint(38.00618, 43.517184, 0, 23)
            Dim Ref_Didim As New GeodeticPoint(39.849946, 27.420194, 0, 39)

            'Points From NIMA Département des Operations Géodésiques, http://earth-info.nga.mil/
            Dim NIMA_Agri As New GeodeticPoint(40.330746, 43.065147, 0, 25)
            Dim NIMA_Antalya As New GeodeticPoint(37.428291, 34.213776, 0, 33)
            Dim NIMA_Buyukcekmece As New GeodeticPoint(41.034182, 28.864679, 0, 37)
            Dim NIMA_Cesme As New GeodeticPoint(38.364076, 26.887104, 0, 38)
            Dim NIMA_Cigli As New GeodeticPoint(37.92665, 27.793774, 0, 36)
            Dim NIMA_Datca As New GeodeticPoint(37.017259, 29.755304, 0, 30)
            Dim NIMA_Kagizman As New GeodeticPoint(41.908551, 34.386913, 0, 31)
            Dim NIMA_Kayseri As New GeodeticPoint(40.423861, 33.571529, 0, 36)
            Dim NIMA_Karapinar As New GeodeticPoint(40.159091, 34.296464, 0, 35)
            Dim NIMA_Malazgirt As New GeodeticPoint(39.629209, 40.943737, 0, 29)
            Dim NIMA_Mus As New GeodeticPoint(38.731481, 40.586119, 0, 27)

            GeoidPoints.Add(Ref_Konya)
            GeoidPoints.Add(Ref_Didim)
            GeoidPoints.Add(NIMA_Agri)
            GeoidPoints.Add(NIMA_Antalya)
            GeoidPoints.Add(NIMA_Buyukcekmece)
            GeoidPoints.Add(NIMA_Cesme)
            GeoidPoints.Add(NIMA_Cigli)
            GeoidPoints.Add(NIMA_Datca)
            GeoidPoints.Add(NIMA_Kagizman)
            GeoidPoints.Add(NIMA_Kayseri)
            GeoidPoints.Add(NIMA_Karapinar)
            GeoidPoints.Add(NIMA_Malazgirt)
            GeoidPoints.Add(NIMA_Mus)

            Return CalcArithmeticOndulation(Point, GeoidPoints)
        End Function
        ''' <summary>
        ''' Returns the inverse distance weighted geoid ondulation of the sample points at the used map point
        ''' </summary>
        ''' <param name="Point">A point out of geoid map sheet</param>
        ''' <param name="Points">Projected points to calculate geoid ondulation</param>
        ''' <returns>Ondulation value</returns>
        Private Function CalcArithmeticOndulation(ByVal Point As GeodeticPoint, ByVal Points As Collection) As Double
            'Interpolation Method is IDW (Inverse Distance Weighted) Methods
            'm power of distance
            Dim Dist(Points.Count) As Double
            ' Uses inverse-distance weighting: each sample weighs 1/d³, where d is the planar
            ' distance in radians of latitude and longitude, and the result is Σ(Nᵢ/dᵢ³)/Σ(1/dᵢ³).
            ' Example: samples of 20 and 30 at distances 1 and 2 give (20 + 30/8)/(1 + 1/8) ≈
            ' 21.11. An empty collection gives 0/0, which is NaN.
            Dim numerator, denominator As Double
            Dim m As Short = 3
            ' The loop counter is a Byte and Collection indexing starts at 1, so the samples are
            ' Points(1) to Points(Count); more than 255 samples would overflow the counter.
            For i As Byte = 1 To Points.Count
                'Klasik interpolasyon uzaklık ölçüsü:
                'd(i)=√((xi-x0)²+(yi-y0)²)
                'Anlaşılır olması bakımından λ (Longitude) değeri y yerine ve 
                'φ(Latitude) değeri x yerine yazılmıştır.
                Dist(i) = Math.Sqrt((Point.Latitude - Points(i).Latitude) ^ 2 + (Point.Longitude - Points(i).Longitude) ^ 2) + 0.000000000000000001
                ' The added 1e-18 keeps d above zero. A query lying exactly on a sample gives that
                ' sample a weight near 1e54, so the result is that sample's undulation.
                numerator += Points(i).GeoidOndulation / (Dist(i) ^ m)
                denominator += 1 / (Dist(i) ^ m)
            Next

            Return numerator / denominator
        End Function

    End Class

    'Şablon Sınıfı : MapSheet
    'Bu sınıf TH-TM Kadastro Harita Şablonu ve MGM Mekansal Veri Şablonunu yorumlayabilecek, 
    'geometrisini planlayabilecek, uyumlu hale getirme işlemlerinde kullanabilecek özelliklerdeki bir şablonu yerleştirmek için geliştirilmeye devam edilen bir sınıftır.
    'Local bir koordinat aracılığı ile bu uygulamada kullanılabilir.
    Public Class MapSheet
        ''' <summary>
        ''' Describes a map sheet found from its code. For 1:100,000 to 1:10,000 names the corners
        ''' are in degrees, with X as latitude and Y as longitude. For 1:5,000, 1:2,000 and 1:1,000
        ''' names they are Gauss–Krüger northing (X) and easting (Y) on a 3° zone.
        ''' </summary>
        Public Name As String
        Public Scale As Double
        ''' <summary>
        ''' Sol Üst (Batı Üst) Köşe
        ''' </summary>
        ''' <remarks></remarks>
        Public ULPoint As Point
        ''' <summary>
        ''' Sağ Üst (Kuzey Doğu) Köşe
        ''' </summary>
        ''' <remarks></remarks>
        Public URPoint As Point
        ''' <summary>
        ''' Sağ Alt (Doğu Güney) Köşe
        ''' </summary>
        ''' <remarks></remarks>
        Public LRPoint As Point
        ''' <summary>
        ''' Sol Alt (Güney Batı) Köşe
        ''' </summary>
        ''' <remarks></remarks>
        Public LLPoint As Point

        Public UpNeighbour, RightNeighbour, LeftNeighbour, DownNeighbour As MapSheet
        Public Datum As Datum
        Public UTMDOM, GKDOM As Byte
        Public Sub New()
        End Sub
        Public Sub New(ByVal mScale As Double)
            Scale = mScale
        End Sub
        Public Sub New(ByVal mULPoint As Point, _
           ByVal mURPoint As Point, ByVal mLRPoint As Point, _
           ByVal mLLPoint As Point)

            ULPoint = mULPoint
            URPoint = mURPoint
            LRPoint = mLRPoint
            LLPoint = mLLPoint

        End Sub
        ''' <summary>
        ''' MapSheet(pafta adı, datum)
        ''' </summary>
        Public Sub New(ByVal mName As String, ByVal mDatum As Datum)
            ' The name's length sets how deep the cut goes. Three characters give the 1:100,000
            ' sheet, 5 a 1:50,000 quarter and 8 a 1:10,000 cell. Lengths 10, 12 and 14 add
            ' 1:5,000, 1:2,000 and 1:1,000 sheets, whose corners are then projected. Each level is
            ' cut from its parent. Characters 0–2, 4, 6–7, 9, 11 and 13 are read, and the ones
            ' between are skipped. Any other length leaves the temporary sheet empty, so the
            ' corners end as Nothing and Scale as 0.
            Dim mResult As New MapSheet

            Select Case mName.Length
                Case 3
                    mResult = Get100KSheet(mName)
                    mResult.Scale = 100000
                Case 5
                    Dim mParent1 As MapSheet = Get100KSheet(mName)
                    mResult = GetSheet(mParent1, 50000, mName.Trim.Substring(4, 1).ToLower)
                Case 8
                    Dim mParent1 As MapSheet = Get100KSheet(mName)
                    Dim mParent2 As MapSheet = GetSheet(mParent1, 50000, mName.Trim.Substring(4, 1).ToLower)
                    mResult = Get10KSheet(mParent2, 10000, mName.Trim.Substring(6, 2).ToLower)
                Case 10
                    Dim mParent1 As MapSheet = Get100KSheet(mName)
                    Dim mParent2 As MapSheet = GetSheet(mParent1, 50000, mName.Trim.Substring(4, 1).ToLower)
                    Dim mParent3 As MapSheet = Get10KSheet(mParent2, 10000, mName.Trim.Substring(6, 2).ToLower)
                    Dim mParent4 As MapSheet = GetSheet(mParent3, 5000, mName.Trim.Substring(9, 1).ToLower)
                    mResult = ToProjectedSheet(mParent4, 5000, mDatum)
                Case 12
                    Dim mParent1 As MapSheet = Get100KSheet(mName)
                    Dim mParent2 As MapSheet = GetSheet(mParent1, 50000, mName.Trim.Substring(4, 1).ToLower)
                    Dim mParent3 As MapSheet = Get10KSheet(mParent2, 10000, mName.Trim.Substring(6, 2).ToLower)
                    Dim mParent4 As MapSheet = GetSheet(mParent3, 5000, mName.Trim.Substring(9, 1).ToLower)
                    Dim mParent5 As MapSheet = GetGridSheet(mParent4, 2000, mName.Trim.Substring(11, 1).ToLower)
                    mResult = ToProjectedSheet(mParent5, 2000, mDatum)

                Case 14
                    Dim mParent1 As MapSheet = Get100KSheet(mName)
                    Dim mParent2 As MapSheet = GetSheet(mParent1, 50000, mName.Trim.Substring(4, 1).ToLower)
                    Dim mParent3 As MapSheet = Get10KSheet(mParent2, 10000, mName.Trim.Substring(6, 2).ToLower)
                    Dim mParent4 As MapSheet = GetSheet(mParent3, 5000, mName.Trim.Substring(9, 1).ToLower)
                    Dim mParent5 As MapSheet = GetGridSheet(mParent4, 2000, mName.Trim.Substring(11, 1).ToLower)
                    Dim mParent6 As MapSheet = GetGridSheet(mParent5, 1000, mName.Trim.Substring(13, 1).ToLower)
                    mResult = ToProjectedSheet(mParent6, 1000, mDatum)
            End Select

            ' Only the corners and scale are copied from the temporary sheet; Datum and Name come
            ' from the arguments at every depth.
            ULPoint = mResult.ULPoint
            URPoint = mResult.URPoint
            LRPoint = mResult.LRPoint
            LLPoint = mResult.LLPoint
            Scale = mResult.Scale
            Datum = mDatum
            Name = mName
        End Sub

        ''' <summary>
        ''' Rows are letters, each half a degree of latitude further south: bottom = 76 − code/2, so
        ''' "F" (code 70) spans 41° to 41.5°. Columns are two digits, each half a degree further
        ''' east: west = 18 + column/2, so "19" spans 27.5° to 28°.
        ''' </summary>
        Private Function Get100KSheet(ByVal mName As String) As MapSheet
            ' A Turkish-culture ToUpper maps "i" to a dotted capital, so the row letter is folded
            ' back to ASCII "I" to keep the letter order for the row formula.
            Dim mRowKey As Char = CChar(mName.Trim.ToUpper.Substring(0, 1).Replace("İ", "I"))
            Dim mBottom As Double = 76 - Asc(mRowKey) / 2
            Dim mTop As Double = 76.5 - Asc(mRowKey) / 2
            Dim mColumn As Double = CDbl(mName.Substring(1, 2))
            Dim mWest As Double = 18 + mColumn - mColumn / 2
            Dim mEast As Double = 18.5 + mColumn - mColumn / 2

            Return New MapSheet(New Point(mTop, mWest), New Point(mTop, mEast), New Point(mBottom, mEast), New Point(mBottom, mWest))
        End Function

        ''' <summary>
        ''' Cuts a 5 × 5 grid of 0.05° cells (k = 10,000/200,000) from the parent's upper-left
        ''' corner, numbered 1 to 25 left to right, then top to bottom. The two-digit key converts
        ''' implicitly to a number. Example: "07" gives row Int(6/5) = 1 and column 6 − 5 = 1, so
        ''' the cell's upper-left corner lies 0.05° south and 0.05° east of the parent's.
        ''' </summary>
        Private Function Get10KSheet(ByVal mParentSheet As MapSheet, ByVal mScale As Double, ByVal mLastKey As String) As MapSheet
            Dim mRes As MapSheet = New MapSheet(mScale)
            Dim k As Double = mRes.Scale / 200000

            mRes.ULPoint = New Point(mParentSheet.ULPoint.X - k * Int((mLastKey - 1) / 5), mParentSheet.ULPoint.Y + k * (mLastKey - 1 - 5 * Int((mLastKey - 1) / 5)))
            mRes.URPoint = New Point(mParentSheet.ULPoint.X - k * Int((mLastKey - 1) / 5), mParentSheet.ULPoint.Y + k * (mLastKey - 5 * Int((mLastKey - 1) / 5)))
            mRes.LRPoint = New Point(mParentSheet.ULPoint.X - k * (Int((mLastKey - 1) / 5) + 1), mParentSheet.ULPoint.Y + k * (mLastKey - 5 * Int((mLastKey - 1) / 5)))
            mRes.LLPoint = New Point(mParentSheet.ULPoint.X - k * (Int((mLastKey - 1) / 5) + 1), mParentSheet.ULPoint.Y + k * (mLastKey - 1 - 5 * Int((mLastKey - 1) / 5)))

            Return mRes
        End Function
        ''' <summary>
        ''' Splits the parent into four k × k quarters from its upper-left corner, with k =
        ''' scale/200,000 (0.25° at 1:50,000, 0.025° at 1:5,000). The quarters run clockwise from
        ''' north-west: a/1 NW, b/2 NE, c/3 SE, d/4 SW. The parent must be 2k wide, which holds for
        ''' a 1:100,000 or 1:10,000 parent. Any other key leaves all corners Nothing.
        ''' </summary>
        Private Function GetSheet(ByVal mParentSheet As MapSheet, ByVal mScale As Double, ByVal mLastKey As String) As MapSheet
            Dim mRes As MapSheet = New MapSheet(mScale)
            Dim k As Double = mRes.Scale / 200000

            Select Case mLastKey.ToLower
                Case "a", "1"
                    mRes.ULPoint = New Point(mParentSheet.ULPoint.X, mParentSheet.ULPoint.Y)
                    mRes.URPoint = New Point(mParentSheet.ULPoint.X, mParentSheet.ULPoint.Y + k)
                    mRes.LRPoint = New Point(mParentSheet.ULPoint.X - k, mParentSheet.ULPoint.Y + k)
                    mRes.LLPoint = New Point(mParentSheet.ULPoint.X - k, mParentSheet.ULPoint.Y)
                Case "b", "2"
                    mRes.ULPoint = New Point(mParentSheet.ULPoint.X, mParentSheet.ULPoint.Y + k)
                    mRes.URPoint = New Point(mParentSheet.ULPoint.X, mParentSheet.ULPoint.Y + k * 2)
                    mRes.LRPoint = New Point(mParentSheet.ULPoint.X - k, mParentSheet.ULPoint.Y + k * 2)
                    mRes.LLPoint = New Point(mParentSheet.ULPoint.X - k, mParentSheet.ULPoint.Y + k)
                Case "c", "3"
                    mRes.ULPoint = New Point(mParentSheet.ULPoint.X - k, mParentSheet.ULPoint.Y + k)
                    mRes.URPoint = New Point(mParentSheet.ULPoint.X - k, mParentSheet.ULPoint.Y + k * 2)
                    mRes.LRPoint = New Point(mParentSheet.ULPoint.X - k * 2, mParentSheet.ULPoint.Y + k * 2)
                    mRes.LLPoint = New Point(mParentSheet.ULPoint.X - k * 2, mParentSheet.ULPoint.Y + k)

                Case "d", "4"
                    mRes.ULPoint = New Point(mParentSheet.ULPoint.X - k, mParentSheet.ULPoint.Y)
                    mRes.URPoint = New Point(mParentSheet.ULPoint.X - k, mParentSheet.ULPoint.Y + k)
                    mRes.LRPoint = New Point(mParentSheet.ULPoint.X - k * 2, mParentSheet.ULPoint.Y + k)
                    mRes.LLPoint = New Point(mParentSheet.ULPoint.X - k * 2, mParentSheet.ULPoint.Y)
            End Select

            Return mRes
        End Function
        ''' <summary>
        ''' Quarters the parent using midpoints of its own corners rather than a fixed size, so the
        ''' cut follows whatever shape the parent has; the order is the same clockwise a/1 NW, b/2
        ''' NE, c/3 SE, d/4 SW. The inner corner is the midpoint of the two centre-line midpoints,
        ''' which for a rectangle is its centre. Example: a parent from (41, 27.5) to (40.975,
        ''' 27.525) has its centre at (40.9875, 27.5125).
        ''' </summary>
        Private Function GetGridSheet(ByVal mParentSheet As MapSheet, ByVal mScale As Double, ByVal mLastKey As String) As MapSheet
            Dim mRes As MapSheet = New MapSheet(mScale)

            Select Case mLastKey.ToLower
                Case "a", "1"
                    mRes.ULPoint = mParentSheet.ULPoint
                    mRes.URPoint = MidPoint(mParentSheet.ULPoint, mParentSheet.URPoint)
                    mRes.LRPoint = MidPoint( _
                    MidPoint(MidPoint(mParentSheet.ULPoint, mParentSheet.URPoint), MidPoint(mParentSheet.LLPoint, mParentSheet.LRPoint)), _
                    MidPoint(MidPoint(mParentSheet.ULPoint, mParentSheet.LLPoint), MidPoint(mParentSheet.URPoint, mParentSheet.LRPoint)) _
                    )
                    mRes.LLPoint = MidPoint(mParentSheet.ULPoint, mParentSheet.LLPoint)
                Case "b", "2"
                    mRes.ULPoint = MidPoint(mParentSheet.ULPoint, mParentSheet.URPoint)
                    mRes.URPoint = mParentSheet.URPoint
                    mRes.LRPoint = MidPoint(mParentSheet.URPoint, mParentSheet.LRPoint)
                    mRes.LLPoint = MidPoint( _
                    MidPoint(MidPoint(mParentSheet.ULPoint, mParentSheet.URPoint), MidPoint(mParentSheet.LLPoint, mParentSheet.LRPoint)), _
                    MidPoint(MidPoint(mParentSheet.ULPoint, mParentSheet.LLPoint), MidPoint(mParentSheet.URPoint, mParentSheet.LRPoint)) _
                    )
                Case "c", "3"
                    mRes.ULPoint = MidPoint( _
                    MidPoint(MidPoint(mParentSheet.ULPoint, mParentSheet.URPoint), MidPoint(mParentSheet.LLPoint, mParentSheet.LRPoint)), _
                    MidPoint(MidPoint(mParentSheet.ULPoint, mParentSheet.LLPoint), MidPoint(mParentSheet.URPoint, mParentSheet.LRPoint)) _
                    )
                    mRes.URPoint = MidPoint(mParentSheet.URPoint, mParentSheet.LRPoint)
                    mRes.LRPoint = mParentSheet.LRPoint
                    mRes.LLPoint = MidPoint(mParentSheet.LLPoint, mParentSheet.LRPoint)

                Case "d", "4"
                    mRes.ULPoint = MidPoint(mParentSheet.ULPoint, mParentSheet.LLPoint)
                    mRes.URPoint = MidPoint( _
                    MidPoint(MidPoint(mParentSheet.ULPoint, mParentSheet.URPoint), MidPoint(mParentSheet.LLPoint, mParentSheet.LRPoint)), _
                    MidPoint(MidPoint(mParentSheet.ULPoint, mParentSheet.LLPoint), MidPoint(mParentSheet.URPoint, mParentSheet.LRPoint)) _
                    )
                    mRes.LRPoint = MidPoint(mParentSheet.LLPoint, mParentSheet.LRPoint)
                    mRes.LLPoint = mParentSheet.LLPoint
            End Select

            Return mRes
        End Function

        ''' <summary>
        ''' Projects the four geographic corners, in UL, UR, LR, LL order with height and undulation
        ''' 0, through the GEO-PRO chain. Each step keeps insertion order, so the results are read
        ''' back in the same order. The source and target projections are built identically, so the
        ''' Helmert step sees equal datums and leaves X, Y and Z unchanged.
        ''' </summary>
        Private Function ToProjectedSheet(ByVal mMapSheet As MapSheet, ByVal mScale As Double, ByVal mDatum As Datum) As MapSheet
            Dim mGeoPoints As New Collection
            mGeoPoints.Add(New GeodeticPoint(mMapSheet.ULPoint.X, mMapSheet.ULPoint.Y, 0, 0))
            mGeoPoints.Add(New GeodeticPoint(mMapSheet.URPoint.X, mMapSheet.URPoint.Y, 0, 0))
            mGeoPoints.Add(New GeodeticPoint(mMapSheet.LRPoint.X, mMapSheet.LRPoint.Y, 0, 0))
            mGeoPoints.Add(New GeodeticPoint(mMapSheet.LLPoint.X, mMapSheet.LLPoint.Y, 0, 0))

            Dim Trafo = New DatumTransformation

            Dim BLPt, BRPt, TRPt, TLPt As GeodeticPoint
            Dim res As MapSheet
            Dim mCol As Collection


            ' The central meridian is the multiple of 3° nearest to the midpoint of the top edge's
            ' longitudes. Example: 27.5125 gives Int(29.0125/3)·3 = 27, and 28.6 gives
            ' Int(30.1/3)·3 = 30. The false easting is 500,000, the false northing 0 and the scale
            ' 1.
            Dim SourceProj = New Projection( _
                "GK", "Gauss-Kruger", mDatum, 500000.0, _
                0, 1.0, _
                Int(((mMapSheet.ULPoint.Y + mMapSheet.URPoint.Y) / 2 + 1.5) / 3) * 3 _
                )
            Dim TargetProj = New Projection( _
                "GK", "Gauss-Kruger", mDatum, 500000.0, _
                0, 1.0, _
                Int(((mMapSheet.ULPoint.Y + mMapSheet.URPoint.Y) / 2 + 1.5) / 3) * 3 _
                )
            mCol = Trafo.TransformPoints(mGeoPoints, SourceProj, TargetProj, "GEO-PRO")
            TLPt = mCol(1)
            TRPt = mCol(2)
            BRPt = mCol(3)
            BLPt = mCol(4)

            res = New MapSheet
            ' The projected sheet stores northing in X and easting in Y.
            res.ULPoint = New Point(TLPt.Northing, TLPt.Easting)
            res.URPoint = New Point(TRPt.Northing, TRPt.Easting)
            res.LRPoint = New Point(BRPt.Northing, BRPt.Easting)
            res.LLPoint = New Point(BLPt.Northing, BLPt.Easting)
            res.Scale = mScale
            res.Datum = mDatum

            Return res
        End Function

        ''' <summary>
        ''' Averages X and Y only; Z is not averaged and comes back as the constructor's default of
        ''' 0.
        ''' </summary>
        Private Function MidPoint(ByVal Pt1 As Point, ByVal Pt2 As Point) As Point
            Return New Point((Pt1.X + Pt2.X) / 2, (Pt1.Y + Pt2.Y) / 2)
        End Function


        Public Class Point
            Public Name As String
            Public X, Y, Z As Double
            Public Sub New(ByVal sx As Double, ByVal sy As Double, Optional ByVal sz As Double = 0)
                X = sx
                Y = sy
                Z = sz
            End Sub
        End Class
    End Class
End Class
