Imports System.IO
Imports ClosedXML.Excel

''' <summary>
''' Each test opens a shown Form1, fills its grids or calls a private reader or writer by
''' reflection, then checks grid cells, written files or a workbook. Message boxes are counted or
''' answered through the UI module's timers.
''' </summary>
Public Class Form1Tests
    ' The file dialogs are stood in for by calling the private method behind them.
    Private Function Run(ByVal f As Form1, ByVal name As String, ParamArray args() As Object) As Object
        ' The flags find only non-public instance methods, so a public or misspelt name gives
        ' Nothing and the call fails. An exception thrown inside the method reaches the test
        ' wrapped in a TargetInvocationException.
        Return GetType(Form1).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, args)
    End Function

    Private Function Temp(ByVal ParamArray lines() As String) As String
        ' GetTempFileName creates an empty, uniquely named file, which WriteAllLines then
        ' overwrites; the file is left behind after the test.
        Dim path = IO.Path.GetTempFileName()
        File.WriteAllLines(path, lines)
        Return path
    End Function

    Private Function Row(ByVal grid As DataGridView, ByVal i As Integer, ByVal count As Integer) As String
        ' Convert.ToString turns an empty cell into an empty string, so a blank remark shows as a
        ' trailing bar, as in "A1|1.5|B1|1.6|0|0|0|".
        Return String.Join("|", Enumerable.Range(0, count).Select(Function(c) Convert.ToString(grid.Rows(i).Cells(c).Value)))
    End Function

    Private Function Open() As Form1
        Dim f As New Form1
        ' Showing the form raises its Load event before any test touches the grids.
        f.Show()
        Return f
    End Function

    ''' <summary>Known points and one backsight and one sighting from each of two stations.</summary>
    Private Function Job() As Form1
        ' Rows 0 and 2 are backsights to the known points B1 and B2; rows 1 and 3 sight the new
        ' points P1 and P2. The final click computes columns 8 to 10.
        Dim f = Open()
        f.PointsGridView.Rows.Add("S1", "1000", "1000", "100", "")
        f.PointsGridView.Rows.Add("B1", "900", "1100", "0", "")
        f.PointsGridView.Rows.Add("S2", "2000", "2000", "50", "")
        f.PointsGridView.Rows.Add("B2", "2100", "1900", "0", "")
        f.ObservationsGridView.Rows.Add("S1", "1.5", "B1", "1.6", "0", "100", "141.421", "bn")
        f.ObservationsGridView.Rows.Add("S1", "1.5", "P1", "1.6", "100", "100", "100", "bina")
        f.ObservationsGridView.Rows.Add("S2", "1.4", "B2", "1.4", "50", "100", "141.421", "bn")
        f.ObservationsGridView.Rows.Add("S2", "1.4", "P2", "1.2", "150", "90", "200", "direk")
        f.ToolStripMenuItem1.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub Start_SplashThenForm1WithMenusAndGrids()
        Dim app As New Spectra.My.MyApplication
        ' OnCreateSplashScreen is non-public, so it is invoked by reflection to get the splash
        ' form without starting the application.
        GetType(Spectra.My.MyApplication).GetMethod("OnCreateSplashScreen", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app, Nothing)
        Using s = CType(app.SplashScreen, SplashScreen1)
            s.Show()
            Assert.Equal("Spectra", s.ApplicationTitle.Text)
            Assert.Equal("Version 1.00", s.Version.Text)
        End Using
        Using f = Open()
            Assert.Equal("Spectra", f.Text)
            Assert.Equal(5, f.PointsGridView.ColumnCount)
            ' Eleven columns are the eight observation columns plus the three computed ones (8 to
            ' 10) read in the Hesapla test.
            Assert.Equal(11, f.ObservationsGridView.ColumnCount)
            Assert.Equal("JXL Dönüşüm", f.JXLDetayToolStripMenuItem.Text)
            Assert.True(f.ToolsToolStripMenuItem.DropDownItems.Contains(f.GelismisKoordinatDuzenleyiciToolStripMenuItem))
        End Using
    End Sub

    <Fact>
    Public Sub Focus8Raw_FillsPointsAndObservations()
        Using f = Open()
            ' The OP, BP and FP prefixes are stripped from names, and text after "--" becomes the
            ' remark. The LS heights appear on the backsight row even though the LS line comes
            ' after the BK line.
            Run(f, "SpectraRawReader8", Temp("OC,OPA1,N 4000.5,E 5000.25,EL100.1,--durak",
                                             "BK,OPA1,BPB1,BS0.00000,BC0.00000",
                                             "LS,HI1.500,HR1.600",
                                             "SS,OPA1,FP101,AR45.12340,ZE98.76540,SD123.456,--agac"))
            Assert.Equal("A1|4000.5|5000.25|100.1|durak", Row(f.PointsGridView, 0, 5))
            Assert.Equal("A1|1.5|B1|1.6|0|0|0|", Row(f.ObservationsGridView, 0, 8))
            Assert.Equal("A1|1.5|101|1.6|45.1234|98.7654|123.456|agac", Row(f.ObservationsGridView, 1, 8))
            ' Only the backsight row is tinted light yellow; the sighting row keeps another
            ' colour.
            Assert.Equal(Color.LightYellow, f.ObservationsGridView.Rows(0).DefaultCellStyle.BackColor)
            Assert.NotEqual(Color.LightYellow, f.ObservationsGridView.Rows(1).DefaultCellStyle.BackColor)
        End Using
    End Sub

    <Fact>
    Public Sub Focus6Raw_FillsObservations()
        Using f = Open()
            ' Each F1 and SS line gives target height, distance, horizontal angle and vertical
            ' angle in that order; the grid holds them as height, horizontal, vertical, distance.
            Run(f, "SpectraRawReader6", Temp("ST,A1,,B1,,1.500", "F1,B1,1.600,141.421,0.00000,100.00000,bn", "SS,101,1.700,50.000,120.00000,99.00000,detay"))
            Assert.Equal("A1|1.5|B1|1.6|0|100|141.421|bn", Row(f.ObservationsGridView, 0, 8))
            Assert.Equal("A1|1.5|101|1.7|120|99|50|detay", Row(f.ObservationsGridView, 1, 8))
        End Using
    End Sub

    <Fact>
    Public Sub YdeAndNcn_AreRead_AndYeniClears()
        Using f = Open()
            ' The first line becomes the station, with its last field as instrument height, and
            ' each later line becomes a sighting from it. The doubled spaces check that repeated
            ' separators are skipped.
            Run(f, "YDEReader", Temp("A1  0.00000 0.00000 0.000 1.500", "B1 0.00000 0.00000 141.421 1.600", "P1 100.00000 99.50000 100.000 1.700"))
            Assert.Equal("A1|1.5|B1|1.6|0|0|141.421", Row(f.ObservationsGridView, 0, 7))
            Assert.Equal("A1|1.5|P1|1.7|100|99.5|100", Row(f.ObservationsGridView, 1, 7))
            ' The first two numbers land in the grid swapped, so 5000.5 4000.25 becomes 4000.25
            ' then 5000.5. The quoted empty fields are ignored, and N3, which has no fifth field,
            ' leaves that cell blank.
            Run(f, "NCNReader", Temp("N1 5000.5 4000.25 100.1 0 """" """" """"", "N2  5100 4100 90 0", "N3  5200  4200  95"))
            Assert.Equal("N1|4000.25|5000.5|100.1|0", Row(f.PointsGridView, 0, 5))
            Assert.Equal("N2|4100|5100|90|0", Row(f.PointsGridView, 1, 5))
            Assert.Equal("N3|4200|5200|95|", Row(f.PointsGridView, 2, 5))
            f.NewToolStripMenuItem.PerformClick()
            ' A count of 1 rather than 0 fits the grid keeping its blank row for new entries after
            ' New clears it.
            Assert.Equal(1, f.PointsGridView.RowCount)
            Assert.Equal(1, f.ObservationsGridView.RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub YdeWriter_WrittenFileReadsBackTheSameObservations()
        Using f = Open()
            ' Six lines make two setups, so four observation rows result. The station lines
            ' themselves add no rows.
            Run(f, "YDEReader", Temp("S1 0.00000 0.00000 0.000 1.500", "B1 0.00000 99.80000 141.421 1.600", "P1 100.00000 99.50000 1234.567 1.700",
                                     "S2 0.00000 0.00000 0.000 1.400", "B2 0.00000 100.00000 90.000 1.400", "P2 150.00000 90.00000 200.000 1.200"))
            Dim before = Enumerable.Range(0, 4).Select(Function(i) Row(f.ObservationsGridView, i, 7)).ToArray()
            Dim path = IO.Path.GetTempFileName()
            Run(f, "YDEWriter", path)
            ' Angles are written with five decimals and distances and heights with three, so the
            ' first line is written exactly as it was read.
            Assert.Equal("S1 0.00000 0.00000 0.000 1.500", File.ReadLines(path).First())
            f.ObservationsGridView.Rows.Clear()
            ' A count of zero shows the reader raised no warning on the written file.
            Assert.Equal(0, MessageBoxesDuring(Sub() Run(f, "YDEReader", path)))
            Assert.Equal(before, Enumerable.Range(0, 4).Select(Function(i) Row(f.ObservationsGridView, i, 7)).ToArray())
            ' Each backsight is the line after its station line, whatever its zenith angle.
            Assert.Equal("S2|1.4|B2|1.4|0|100|90", before(2))
            Assert.Equal("S2|1.4|P2|1.2|150|90|200", before(3))
            Assert.Equal("S1|1.5|P1|1.7|100|99.5|1234.567", before(1))
        End Using
    End Sub

    <Fact>
    Public Sub Hesapla_ComputesSightingsFromBothQuadrants()
        ' Worked example for P1: the bearing is 150 plus 100 minus the backsight reading 0, giving
        ' 250 gon; the horizontal distance is 100 at zenith 100. The shifts are therefore 100·cos
        ' 250g = −70.711 and 100·sin 250g = −70.711, giving 929.289, and the height is 100 + 1.5 −
        ' 1.6 + 0 = 99.9.
        Using f = Job()
            ' Backsight bearings: S1 to B1 needs +200 (150 gon), S2 to B2 needs +400 (350 gon).
            Assert.Equal({"929.289", "929.289", "99.900"}, {f.ObservationsGridView.Rows(1).Cells(8).Value, f.ObservationsGridView.Rows(1).Cells(9).Value, f.ObservationsGridView.Rows(1).Cells(10).Value})
            ' For P2 the bearing is 350 + 150 − 50 = 450, reduced to 50 gon. The horizontal
            ' distance is 200·sin 90g = 197.538, so each coordinate moves by 139.680. The height
            ' is 50 + 1.4 − 1.2 + 200·cos 90g = 81.487.
            Assert.Equal({"2139.680", "2139.680", "81.487"}, {f.ObservationsGridView.Rows(3).Cells(8).Value, f.ObservationsGridView.Rows(3).Cells(9).Value, f.ObservationsGridView.Rows(3).Cells(10).Value})
            ' The backsight row itself gets coordinates too: 141.421 at bearing 150 gon lands on
            ' B1's first coordinate, 900.
            Assert.Equal(900, CDbl(f.ObservationsGridView.Rows(0).Cells(8).Value), 2)
            ' A second setup on S1 is oriented by its own backsight reading, and a station with no
            ' known backsight, continued with Yes, gets no coordinates.
            f.ObservationsGridView.Rows.Add("S1", "1.5", "B1", "1.6", "50", "100", "141.421", "bn")
            f.ObservationsGridView.Rows.Add("S1", "1.5", "P3", "1.6", "150", "100", "100", "bina")
            f.ObservationsGridView.Rows.Add("S3", "1.5", "X1", "1.6", "0", "100", "10", "")
            ' The answer is queued before the click because the modal box blocks PerformClick
            ' until the timer clicks Yes.
            AnswerMessageBox("Yes")
            f.ToolStripMenuItem1.PerformClick()
            ' The second S1 setup gives 150 + 150 − 50 = 250 gon, the same bearing as P1, so P3
            ' lands on the same coordinates.
            Assert.Equal({"929.289", "929.289"}, {f.ObservationsGridView.Rows(5).Cells(8).Value, f.ObservationsGridView.Rows(5).Cells(9).Value})
            Assert.Null(f.ObservationsGridView.Rows(6).Cells(8).Value)
        End Using
    End Sub

    <Fact>
    Public Sub Csv_FromFocus8BeforeAndAfterHesapla_HasElevenFieldsARow()
        Using f = Open()
            Run(f, "SpectraRawReader8", Temp("OC,OPS1,N 4000,E 5000,EL100,--durak", "OC,OPB1,N 3900,E 5100,EL0,--bn",
                                             "BK,OPS1,BPB1,BS0.00000,BC0.00000", "LS,HI1.500,HR1.600",
                                             "SS,OPS1,FPP1,AR100.00000,ZE100.00000,SD100.000,--bina"))
            Dim csv = IO.Path.GetTempFileName()
            Assert.Equal(0, MessageBoxesDuring(Sub() Run(f, "CSVWriter", csv)))
            ' Three lines means one header and one line per observation row; no computed values
            ' exist yet.
            Assert.Equal(3, File.ReadAllLines(csv).Length)
            f.ToolStripMenuItem1.PerformClick()
            Assert.Equal(0, MessageBoxesDuring(Sub() Run(f, "CSVWriter", csv)))
            Dim sep = Globalization.CultureInfo.CurrentCulture.TextInfo.ListSeparator
            ' The file is split on the current culture's list separator, which is the separator
            ' the test expects the writer to use.
            Dim rows = File.ReadAllLines(csv).Select(Function(l) l.Split({sep}, StringSplitOptions.None)).ToArray()
            Assert.Equal(3, rows.Length)
            Assert.All(rows, Sub(r) Assert.Equal(11, r.Length))
            ' The backsight has no distance, so it gets the station's own coordinates, with height
            ' 100 + 1.5 − 1.6 = 99.9.
            Assert.Equal({4000, 5000, 99.9}, rows(1).Skip(8).Select(Function(v) CDbl(v)).ToArray())
            Assert.Equal({3929.289, 4929.289, 99.9}, rows(2).Skip(8).Select(Function(v) CDbl(v)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Ncn_IsWrittenFromComputedJob()
        Using f = Job()
            ' A station with no known backsight, continued with Yes, leaves its point row empty;
            ' that row is skipped and the rows after it are written.
            f.ObservationsGridView.Rows.Add("S3", "1.5", "X1", "1.6", "0", "100", "10", "")
            f.ObservationsGridView.Rows.Add("S1", "1.5", "B1", "1.6", "50", "100", "141.421", "bn")
            f.ObservationsGridView.Rows.Add("S1", "1.5", "P3", "1.6", "150", "100", "100", "bina")
            AnswerMessageBox("Yes")
            ' The S3 row receives no coordinates; the second S1 setup is still computed.
            f.ToolStripMenuItem1.PerformClick()
            ' After this click, point rows line up with observation rows, so points row 3 holds
            ' P2, which is observation row 3.
            f.ToolStripMenuItem4.PerformClick()
            Assert.Equal("P2|2139.68|2139.68|81.487", Row(f.PointsGridView, 3, 4))
            Dim ncn = IO.Path.GetTempFileName()
            Assert.Equal(0, MessageBoxesDuring(Sub() Run(f, "NCNWriter", ncn)))
            ' Six lines are the seven observation rows less the S3 row that has no coordinates.
            Assert.Equal(6, File.ReadAllLines(ncn).Length)
            ' The trailing space shows more fields follow. Heights are written as 99.9, without
            ' padded zeros.
            Assert.StartsWith("P3 929.289 929.289 99.9 ", File.ReadAllLines(ncn).Last())
            f.PointsGridView.Rows.Clear()
            Run(f, "NCNReader", ncn)
            Assert.Equal("P1|929.289|929.289|99.9", Row(f.PointsGridView, 1, 4))
            Assert.Equal("P2|2139.68|2139.68|81.487", Row(f.PointsGridView, 3, 4))
            ' Dot decimals in the grid are read right under a comma culture.
            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("tr-TR")
            ' Under tr-TR the decimal separator is a comma, yet the grid's dot values must still
            ' be read as 2139.68.
            Run(f, "NCNWriter", ncn)
            Threading.Thread.CurrentThread.CurrentCulture = culture
            Assert.StartsWith("P2 2139.68 2139.68 81.487 ", File.ReadAllLines(ncn)(3))
            ' A points grid shorter than the observations grid gives a message, not a crash.
            f.PointsGridView.Rows.Clear()
            Assert.Equal(1, MessageBoxesDuring(Sub() Run(f, "NCNWriter", ncn)))
        End Using
    End Sub

    <Fact>
    Public Sub YdeYmk_ConvertsAndConvertsBack()
        Using f = Job()
            AnswerMessageBox("Yes")
            ' Each conversion first asks for confirmation, answered Yes. Afterwards column 5 holds
            ' 200·sin 90g = 197.538 and column 6 holds 200·cos 90g = 31.287.
            f.ToolStripMenuItem3.PerformClick()
            Assert.Equal("Mesafe", f.ObservationsGridView.Columns(5).HeaderText)
            Dim r = f.ObservationsGridView.Rows(3)
            Assert.Equal(200 * Math.Sin(90 * Math.PI / 200), CDbl(r.Cells(5).Value), 9)
            Assert.Equal(200 * Math.Cos(90 * Math.PI / 200), CDbl(r.Cells(6).Value), 9)
            AnswerMessageBox("Yes")
            f.ToolStripMenuItem2.PerformClick()
            Assert.Equal("Düşey Açı", f.ObservationsGridView.Columns(5).HeaderText)
            ' Converting back restores the vertical angle and slope distance to nine decimals.
            Assert.Equal(90, CDbl(r.Cells(5).Value), 9)
            Assert.Equal(200, CDbl(r.Cells(6).Value), 9)
        End Using
    End Sub

    <Fact>
    Public Sub JxlDonusum_WritesShiftedWorkbook()
        Dim jxl = Temp("<JOBFile><FieldBook>",
            "<PointRecord ID=""P1"" TimeStamp=""2026-05-04T10:00:00""><Name>P1</Name><SurveyMethod>Fixed</SurveyMethod><Method>RTK</Method>",
            "<QualityControl1><NumberOfSatellites>12</NumberOfSatellites><RelativeDOPs>false</RelativeDOPs><PDOP>1.5</PDOP><HDOP>0.8</HDOP><VDOP>1.2</VDOP><RMS>0.012</RMS></QualityControl1></PointRecord>",
            "<PointRecord ID=""D1"" TimeStamp=""2026-05-04T10:05:00""><Name>D1</Name><SurveyMethod>Fixed</SurveyMethod><Method>RTK</Method>",
            "<QualityControl1><NumberOfSatellites>9</NumberOfSatellites><RelativeDOPs>false</RelativeDOPs><PDOP>2.1</PDOP><HDOP>1.1</HDOP><VDOP>1.8</VDOP><RMS>0.021</RMS></QualityControl1></PointRecord>",
            "</FieldBook><Reductions>",
            "<Point><ID>P1</ID><Name>P1</Name><SurveyMethod>Fixed</SurveyMethod><Classification>Normal</Classification><Grid><North>4400000.10</North><East>500000.20</East><Elevation>100.30</Elevation></Grid></Point>",
            "<Point><ID>D1</ID><Name>D1</Name><SurveyMethod>Fixed</SurveyMethod><Classification>Normal</Classification><Grid><North>4400100.00</North><East>500100.00</East><Elevation>90.00</Elevation></Grid></Point>",
            "</Reductions></JOBFile>")
        Using f = Open()
            Dim records As Collection = Run(f, "JXLReader", jxl)
            ' The shifts add 0.25 to north and −0.5 to east, as the workbook checks below confirm.
            records = Run(f, "Dengele", records, 0.25, -0.5, 1.0)
            Dim xlsx = IO.Path.GetTempFileName() & ".xlsx"
            ' Extension ".xlsx" is appended to the temp name, so the empty temp file is left
            ' beside the workbook.
            Run(f, "SendToExcelThis", records, xlsx)
            Using book As New XLWorkbook(xlsx)
                Assert.Equal({"POLİGON", "DETAY", "Sheet3"}, book.Worksheets.Select(Function(w) w.Name).ToArray())
                Dim pol = book.Worksheet("POLİGON"), det = book.Worksheet("DETAY")
                ' Data starts on row 9. P1 goes to the POLİGON sheet and D1 to DETAY, and the two
                ' sheets use different column layouts, so north is column 12 on one and column 11
                ' on the other.
                Assert.Equal("P1", pol.Cell(9, 1).GetString())
                Assert.Equal(500000.2 - 0.5, pol.Cell(9, 11).GetDouble(), 6)
                Assert.Equal(4400000.1 + 0.25, pol.Cell(9, 12).GetDouble(), 6)
                Assert.Equal("0.012", pol.Cell(9, 7).GetString())
                Assert.True(pol.Range("A5:P5").IsMerged())
                Assert.Equal(1, pol.Pictures.Count)
                Assert.Equal("D1", det.Cell(9, 1).GetString())
                Assert.Equal(4400100.25, det.Cell(9, 11).GetDouble(), 6)
                Assert.Equal("0.021", det.Cell(9, 6).GetString())
                ' Row 10 is empty because only one point went to DETAY.
                Assert.True(det.Cell(10, 1).IsEmpty())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Hakkinda_AndKoordinatDuzenleyici_Open()
        Using f = Open()
            f.ToolStripMenuItem8.PerformClick()
            ' The about box is found while the click has already returned, so it must be shown
            ' modelessly; Single also fails on two copies.
            Dim about = Application.OpenForms.OfType(Of AboutBox1)().Single()
            Assert.Equal("Spectra", about.ApplicationTitle.Text)
            about.OKButton.PerformClick()
            Assert.Empty(Application.OpenForms.OfType(Of AboutBox1)())
            f.GelismisKoordinatDuzenleyiciToolStripMenuItem.PerformClick()
            Dim editor = Application.OpenForms.OfType(Of KoordinatEditoru.frmMain)().Single()
            Assert.True(editor.Visible)
            ' The editor is closed here because the Using block disposes only Form1.
            editor.Close()
        End Using
    End Sub
End Class
