''' <summary>
''' Exercises frmMain's conversion grid and buttons. Points typed in columns 1 to 3 are converted by
''' btnDonustur into columns 4 to 6. The sheet index fills both meridian boxes, and btnGrafik loads
''' the points into the drawing tables and opens frmCAD. Open shows the form first and only then
''' sets the source and target system boxes.
''' </summary>
Public Class FrmMainTests
    Private Function Open(ByVal source As String, ByVal target As String) As frmMain
        Dim f As New frmMain
        f.Show()
        f.cmbKaynakSistem.Text = source
        f.cmbHedefSistem.Text = target
        Return f
    End Function

    <Fact>
    Public Sub Donustur_GeoToProAndBack()
        Using f = Open("GEO", "PRO")
            ' GEO to PRO lists three target datums and selects TM 3 Derece by default.
            Assert.Equal({"ITRF96", "WGS84", "ED50"}, f.cmbHedefDatum.Items.Cast(Of String).ToArray())
            Assert.Equal("TM 3 Derece", f.cmbKaynakProjeksiyon.Text)
            f.DataGridView1.Rows.Add("1", "40 10 20", "30 0 0", "100")
            ' An empty row, as Mono leaves one where the user clicked into the new row.
            f.DataGridView1.Rows.Add()
            f.DataGridView1.Rows.Add("2", "39.5", "31.5", "50")
            ' The empty middle row is skipped without a message and gets no output, while both
            ' filled rows are converted.
            Assert.Equal(0, MessageBoxesDuring(Sub() f.btnDonustur.PerformClick()))
            Dim row = f.DataGridView1.Rows(0)
            Assert.Equal((500000).ToString("N3"), row.Cells(5).Value)
            Assert.Equal(4448651.947, CDbl(row.Cells(4).Value), 2)
            Assert.Null(f.DataGridView1.Rows(1).Cells(5).Value)
            Assert.True(CDbl(f.DataGridView1.Rows(2).Cells(5).Value) > 600000)
            For i = 1 To 3
                ' The result strings are parsed back with CDbl into the input cells to run the
                ' reverse conversion.
                row.Cells(i).Value = CDbl(row.Cells(i + 3).Value).ToString()
            Next
            f.cmbKaynakSistem.Text = "PRO"
            f.cmbHedefSistem.Text = "GEO"
            f.btnDonustur.PerformClick()
            ' The grid keeps millimetres, about 0.00003" of latitude.
            Assert.StartsWith("40 10 20.0000", CStr(row.Cells(4).Value).Replace(",", "."))
            Assert.Equal("30 00 " & (0).ToString("N5"), row.Cells(5).Value)
            Assert.Equal(100, CDbl(row.Cells(6).Value), 3)
        End Using
    End Sub

    <Fact>
    Public Sub Donustur_EmptyValueShowsMessageAndWritesNothing()
        Using f = Open("CAR", "GEO")
            f.DataGridView1.Rows.Add("1", "4000000", "2500000", "4300000")
            f.DataGridView1.Rows.Add("2", "", "2500000", "4300000")
            ' An empty cell in any row raises one message and stops the whole run, so even the
            ' complete first row gets no output.
            Assert.Equal(1, MessageBoxesDuring(Sub() f.btnDonustur.PerformClick()))
            Assert.Null(f.DataGridView1.Rows(0).Cells(4).Value)
        End Using
    End Sub

    <Fact>
    Public Sub PaftaIndeksi_FillsMeridianOfThreeDegreeSide()
        Using f = Open("GEO", "PRO")
            f.cmbHedefProjeksiyon.Text = "UTM"
            WhenShown(Of dlgPaftaIndex)(Sub(d)
                                            Mouse(d.PictureBox1, "MouseDown", MouseButtons.Left, 520, 100)
                                            d.OK_Button.PerformClick()
                                        End Sub)
            f.btnPaftaIndeksi.PerformClick()
            ' Longitude 25.5 + 0.025 * 520 = 38.5.
            Assert.Equal("39", f.txtKaynakDOM.Text)
            ' 38.5 lies in UTM zone 37 (36° to 42°, central meridian 39) and in the 3° band 37.5°
            ' to 40.5°, also centred on 39.
            Assert.Equal("39", f.txtHedefDOM.Text)
        End Using
    End Sub

    <Fact>
    Public Sub GrafikGorunum_FillsTablesAndOpensFrmCAD()
        Using f = Open("PRO", "GEO")
            f.DataGridView1.Rows.Add("A", "4400000", "500000", "10")
            f.DataGridView1.Rows.Add()
            f.DataGridView1.Rows.Add("B", "4400300", "500800", "12")
            ' The empty row is skipped, giving two points on layer NOKTA. The world extent takes
            ' easting as X and northing as Y, and exactly one frmCAD is opened.
            Assert.Equal(0, MessageBoxesDuring(Sub() f.btnGrafik.PerformClick()))
            Assert.Equal(2, MyDataEnvironment.Ds.Tables("Point").Rows.Count)
            Assert.Equal("NOKTA", MyDataEnvironment.Ds.Tables("Layer").Rows(0)("Name"))
            Assert.Equal(500000, MyWorld.MinPoint.X)
            Assert.Equal(4400300, MyWorld.MaxPoint.Y)
            Dim cad = Application.OpenForms.OfType(Of frmCAD)().Single()
            Assert.True(cad.Visible)
            cad.Close()
        End Using
    End Sub
End Class
