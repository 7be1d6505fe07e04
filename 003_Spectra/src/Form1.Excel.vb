' Builds a two-sheet Excel workbook from a collection of surveyed point records through Office COM
' interop, then saves it to a given path. Records whose ID contains the letter P, in either case,
' go to the first sheet; every other record goes to the second. Each sheet gets a logo picture, a
' merged title, a two-row column header, fixed column widths and number formats, one row per point
' starting at row 9, and borders around the filled area. The Finally block closes the workbook,
' quits Excel and releases each COM reference whether or not the save succeeded.
Imports Microsoft.Office.Interop

Partial Public Class Form1
#Region "EXCEL'E GÖNDERME"

    ''' <summary>
    ''' Writes the records to MyOutputFile in a single pass per sheet. Errors are reported in a
    ''' message box and not rethrown, so callers get no signal that the file was not written.
    ''' </summary>
    Private Sub SendToExcelThis(ByVal MyPointRecords As Collection, ByVal MyOutputFile As String)

        ' Shared by both sheets as the row of the last written line. It is reset to the header's
        ' last row before each sheet's loop.
        Dim index As Integer = 0
        ' Passed wherever an optional COM argument is left out, so Excel applies its own default
        ' for that parameter.
        Dim misValue As Object = System.Reflection.Missing.Value

        Dim xlApp As Excel.Application
        Dim xlWorkBook As Excel.Workbook
        Dim xlPoligon As Excel.Worksheet
        Dim xlDetay As Excel.Worksheet

        Try

            ' The wait cursor stays until the Finally block restores the default, including when
            ' an exception is thrown.
            Me.Cursor = Cursors.WaitCursor
            xlApp = New Excel.ApplicationClass
            ' Opens a new workbook in a fresh Excel instance started just for this export. The
            ' sheets are then filled by position, index 1 and then index 2, not by name.
            xlWorkBook = xlApp.Workbooks.Add(misValue)

            '#############################################################################################################################################################
            'POLİGON 
            '#############################################################################################################################################################

            xlPoligon = xlWorkBook.Sheets(1)
            xlPoligon.Name = "POLİGON"
            xlPoligon.Cells(1, 16) = "(EK 3)"
            xlPoligon.Cells(1, 16).Font.Bold = True
            ' Right-aligns the annex label in column P, the sheet's last column, so it sits at the
            ' top right of the table.
            xlPoligon.Cells(1, 16).HorizontalAlignment = Excel.Constants.xlRight

            ' Inserts the image from the Resources folder next to the executable. It is embedded
            ' rather than linked, so the saved file does not depend on that path. It is placed 5
            ' points from the top-left corner at 83 by 60 points, which covers the rows above the
            ' title.
            xlPoligon.Shapes.AddPicture(My.Application.Info.DirectoryPath & "\Resources\tkgm.jpg", Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoCTrue, 5, 5, 83, 60)
            ' Merges A5:P5 so the title is centred across all 16 table columns.
            xlPoligon.Range("A5:P5").Merge()
            xlPoligon.Cells(5, 1) = "GNSS RTK YÖNTEMİ İLE POLİGON NOKTALARININ KOORDİNATLARININ BELİRLENMESİ DURUMUNDA DÜZENLENECEK ÇİZELGE"
            xlPoligon.Cells(5, 1).Font.Bold = True
            xlPoligon.Cells(5, 1).Font.Size = 12
            xlPoligon.Cells(5, 1).HorizontalAlignment = Excel.Constants.xlCenter

            xlPoligon.Cells(7, 14).Font.Bold = True
            ' Columns A to J each span both header rows. K7:M7 and N7:P7 become group headings
            ' over the three coordinate sub-headers written into row 8.
            xlPoligon.Range("A7:A8").Merge()
            xlPoligon.Range("B7:B8").Merge()
            xlPoligon.Range("C7:C8").Merge()
            xlPoligon.Range("D7:D8").Merge()
            xlPoligon.Range("E7:E8").Merge()
            xlPoligon.Range("F7:F8").Merge()
            xlPoligon.Range("G7:G8").Merge()
            xlPoligon.Range("H7:H8").Merge()
            xlPoligon.Range("I7:I8").Merge()
            xlPoligon.Range("J7:J8").Merge()
            xlPoligon.Range("K7:M7").Merge()
            xlPoligon.Range("N7:P7").Merge()
            xlPoligon.Range("A7:A8").WrapText = True
            xlPoligon.Range("B7:B8").WrapText = True
            xlPoligon.Range("C7:C8").WrapText = True
            xlPoligon.Range("D7:D8").WrapText = True
            xlPoligon.Range("E7:E8").WrapText = True
            xlPoligon.Range("F7:F8").WrapText = True
            xlPoligon.Range("G7:G8").WrapText = True
            xlPoligon.Range("H7:H8").WrapText = True
            xlPoligon.Range("I7:I8").WrapText = True
            xlPoligon.Range("J7:J8").WrapText = True

            xlPoligon.Cells(7, 1) = "NOKTA NO"
            xlPoligon.Cells(7, 2) = "OTURUM NO"
            xlPoligon.Cells(7, 3) = "OKUMA ZAMANI (UTC)"
            xlPoligon.Cells(7, 4) = "EPOK SAYISI"
            xlPoligon.Cells(7, 5) = "VERİ TOPLAMA ARALIĞI"
            xlPoligon.Cells(7, 6) = "UYDU SAYISI (GPS/GLONASS)"
            xlPoligon.Cells(7, 7) = "RMS (m)"
            xlPoligon.Cells(7, 8) = "PDOP"
            xlPoligon.Cells(7, 9) = "TAM SAYI BELİRSİZLİK ÇÖZÜM DURUMU"
            xlPoligon.Cells(7, 10) = "YÖNTEM (VRS,FKP,MAC) (KLASİK RTK)"
            xlPoligon.Cells(7, 11) = "KOORDİNAT (DATUM_DOM_DG)"
            xlPoligon.Cells(7, 14) = "KESİN KOORDİNAT (DATUM_DOM_DG)"
            xlPoligon.Cells(8, 11) = "SAĞA DEĞER (y) (m)"
            xlPoligon.Cells(8, 12) = "YUKARI DEĞER (x) (m)"
            xlPoligon.Cells(8, 13) = "ELİPSOİT YÜKSEKLİĞİ (h) (m)"
            xlPoligon.Cells(8, 14) = "SAĞA DEĞER (y) (m)"
            xlPoligon.Cells(8, 15) = "YUKARI DEĞER (x) (m)"
            xlPoligon.Cells(8, 16) = "ELİPSOİT YÜKSEKLİĞİ (h) (m)"

            ' Row 8 holds the longest sub-header texts, so it gets extra height and wrapping to
            ' show them in full.
            xlPoligon.Rows(8, misValue).RowHeight = 45
            xlPoligon.Rows(8, misValue).WrapText = True
            xlPoligon.Rows(8, misValue).VerticalAlignment = Excel.Constants.xlCenter

            xlPoligon.Range("A7:P8").HorizontalAlignment = Excel.Constants.xlCenter
            xlPoligon.Range("A7:P8").VerticalAlignment = Excel.Constants.xlCenter

            ' The widths are in Excel character units and match the 16 header columns above.
            ' Changing a column layout means keeping the widths, merges and cell indexes in step.
            xlPoligon.Columns(1, misValue).ColumnWidth = 12
            xlPoligon.Columns(2, misValue).ColumnWidth = 8
            xlPoligon.Columns(3, misValue).ColumnWidth = 18
            xlPoligon.Columns(4, misValue).ColumnWidth = 6
            xlPoligon.Columns(5, misValue).ColumnWidth = 10
            xlPoligon.Columns(6, misValue).ColumnWidth = 12
            xlPoligon.Columns(7, misValue).ColumnWidth = 6
            xlPoligon.Columns(8, misValue).ColumnWidth = 6
            xlPoligon.Columns(9, misValue).ColumnWidth = 14
            xlPoligon.Columns(10, misValue).ColumnWidth = 20
            xlPoligon.Columns(11, misValue).ColumnWidth = 14
            xlPoligon.Columns(12, misValue).ColumnWidth = 14
            xlPoligon.Columns(13, misValue).ColumnWidth = 14
            xlPoligon.Columns(14, misValue).ColumnWidth = 14
            xlPoligon.Columns(15, misValue).ColumnWidth = 14
            xlPoligon.Columns(16, misValue).ColumnWidth = 14

            xlPoligon.Columns(1, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlPoligon.Columns(2, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlPoligon.Columns(3, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlPoligon.Columns(4, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlPoligon.Columns(5, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlPoligon.Columns(6, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlPoligon.Columns(7, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlPoligon.Columns(8, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlPoligon.Columns(9, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlPoligon.Columns(10, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            ' The coordinate columns K to P take whatever format string
            ' ValidateNumberDecimalSeparator returns for this pattern.
            xlPoligon.Columns(11, misValue).NumberFormat = ValidateNumberDecimalSeparator("### ##0,000")
            xlPoligon.Columns(12, misValue).NumberFormat = ValidateNumberDecimalSeparator("### ##0,000")
            xlPoligon.Columns(13, misValue).NumberFormat = ValidateNumberDecimalSeparator("### ##0,000")
            xlPoligon.Columns(14, misValue).NumberFormat = ValidateNumberDecimalSeparator("### ##0,000")
            xlPoligon.Columns(15, misValue).NumberFormat = ValidateNumberDecimalSeparator("### ##0,000")
            xlPoligon.Columns(16, misValue).NumberFormat = ValidateNumberDecimalSeparator("### ##0,000")

            Dim LastRow As String

            ' Row 8 is the last header row, so the first traverse point lands on row 9.
            index = 8
            Dim PR As New PointRecord

            ' The Collection is read in its own order, so rows appear in the order the records
            ' were added. Each item is cast to PointRecord on assignment.
            For Each PR In MyPointRecords

                ' The upper-cased ID is tested for "P". For example, "P12" and "p3" are placed
                ' here, while "1001" goes to the detail sheet. The test is the exact negation of
                ' the one on the detail sheet, so each record appears on exactly one sheet.
                If PR.ID.ToString.ToUpper.Contains("P") Then

                    index = index + 1
                    xlPoligon.Cells(index, 1) = PR.ID
                    ' The session number, epoch count and recording interval are fixed text values
                    ' here: "1", "5" and "1". They are not taken from the record.
                    xlPoligon.Cells(index, 2) = "1"
                    xlPoligon.Cells(index, 3) = PR.TimeStamp
                    xlPoligon.Cells(index, 4) = "5"
                    xlPoligon.Cells(index, 5) = "1"
                    xlPoligon.Cells(index, 6) = PR.NumberOfSatellites
                    ' F3 gives RMS in metres to the millimetre and writes it as text, e.g. 0.012
                    ' becomes "0.012".
                    xlPoligon.Cells(index, 7) = PR.RMS.ToString("F3")
                    xlPoligon.Cells(index, 8) = PR.PDOP
                    xlPoligon.Cells(index, 9) = PR.SurveyMethod
                    xlPoligon.Cells(index, 10) = PR.Method
                    ' The same East, North and Elevation values fill both the measured group (K to
                    ' M) and the final-coordinate group (N to P).
                    xlPoligon.Cells(index, 11) = PR.East
                    xlPoligon.Cells(index, 12) = PR.North
                    xlPoligon.Cells(index, 13) = PR.Elevation
                    xlPoligon.Cells(index, 14) = PR.East
                    xlPoligon.Cells(index, 15) = PR.North
                    xlPoligon.Cells(index, 16) = PR.Elevation

                End If

            Next

            ' Borders run from the header top to the last written row. With three traverse points,
            ' index ends at 11, giving "A7:P11". With none, only the header block A7:P8 is
            ' bordered.
            LastRow = "A7:P" & index.ToString
            xlPoligon.Range(LastRow).Borders.LineStyle = Excel.XlLineStyle.xlContinuous

            '#############################################################################################################################################################
            'DETAY 
            '#############################################################################################################################################################

            xlDetay = xlWorkBook.Sheets(2)
            ' The second sheet repeats the first sheet's layout, minus the session column and the
            ' measured-coordinate group, giving 12 columns A to L.
            xlDetay.Name = "DETAY"
            xlDetay.Cells(1, 12) = "(EK 4)"
            xlDetay.Cells(1, 12).Font.Bold = True
            xlDetay.Cells(1, 12).HorizontalAlignment = Excel.Constants.xlRight

            xlDetay.Shapes.AddPicture(My.Application.Info.DirectoryPath & "\Resources\tkgm.jpg", Microsoft.Office.Core.MsoTriState.msoFalse, Microsoft.Office.Core.MsoTriState.msoCTrue, 5, 5, 83, 60)
            ' The title and annex label are aligned to column L, the last column of this narrower
            ' table.
            xlDetay.Range("A5:L5").Merge()
            xlDetay.Cells(5, 1) = "GNSS RTK YÖNTEMİ İLE DETAY NOKTALARININ KOORDİNATLARININ BELİRLENMESİ DURUMUNDA DÜZENLENECEK ÇİZELGE"
            xlDetay.Cells(5, 1).Font.Bold = True
            xlDetay.Cells(5, 1).Font.Size = 12
            xlDetay.Cells(5, 1).HorizontalAlignment = Excel.Constants.xlCenter

            xlDetay.Cells(7, 10).Font.Bold = True

            xlDetay.Range("A7:A8").Merge()
            xlDetay.Range("B7:B8").Merge()
            xlDetay.Range("C7:C8").Merge()
            xlDetay.Range("D7:D8").Merge()
            xlDetay.Range("E7:E8").Merge()
            xlDetay.Range("F7:F8").Merge()
            xlDetay.Range("G7:G8").Merge()
            xlDetay.Range("H7:H8").Merge()
            xlDetay.Range("I7:I8").Merge()
            ' Only one coordinate group exists here, so J7:L7 is the single group heading over the
            ' row-8 sub-headers.
            xlDetay.Range("J7:L7").Merge()
            xlDetay.Range("A7:A8").WrapText = True
            xlDetay.Range("B7:B8").WrapText = True
            xlDetay.Range("C7:C8").WrapText = True
            xlDetay.Range("D7:D8").WrapText = True
            xlDetay.Range("E7:E8").WrapText = True
            xlDetay.Range("F7:F8").WrapText = True
            xlDetay.Range("G7:G8").WrapText = True
            xlDetay.Range("H7:H8").WrapText = True
            xlDetay.Range("I7:I8").WrapText = True

            xlDetay.Cells(7, 1) = "NOKTA NO"
            xlDetay.Cells(7, 2) = "OKUMA ZAMANI (UTC)"
            xlDetay.Cells(7, 3) = "EPOK SAYISI"
            xlDetay.Cells(7, 4) = "VERİ TOPLAMA ARALIĞI"
            xlDetay.Cells(7, 5) = "UYDU SAYISI (GPS/GLONASS)"
            xlDetay.Cells(7, 6) = "RMS (m)"
            xlDetay.Cells(7, 7) = "PDOP"
            xlDetay.Cells(7, 8) = "TAM SAYI BELİRSİZLİK ÇÖZÜM DURUMU"
            xlDetay.Cells(7, 9) = "YÖNTEM (VRS,FKP,MAC) (KLASİK RTK)"
            xlDetay.Cells(7, 10) = "KESİN KOORDİNAT (DATUM_DOM_DG)"
            xlDetay.Cells(8, 10) = "SAĞA DEĞER (y) (m)"
            xlDetay.Cells(8, 11) = "YUKARI DEĞER (x) (m)"
            xlDetay.Cells(8, 12) = "ELİPSOİT YÜKSEKLİĞİ (h) (m)"

            ' Unlike the first sheet, row 8 here gets no explicit vertical alignment. The A7:L8
            ' range setting below covers the header cells.
            xlDetay.Rows(8, misValue).RowHeight = 45
            xlDetay.Rows(8, misValue).WrapText = True

            xlDetay.Range("A7:L8").HorizontalAlignment = Excel.Constants.xlCenter
            xlDetay.Range("A7:L8").VerticalAlignment = Excel.Constants.xlCenter

            ' The widths correspond to the 12 detail columns. Columns J to L below hold the
            ' coordinates.
            xlDetay.Columns(1, misValue).ColumnWidth = 12
            xlDetay.Columns(2, misValue).ColumnWidth = 18
            xlDetay.Columns(3, misValue).ColumnWidth = 10
            xlDetay.Columns(4, misValue).ColumnWidth = 12
            xlDetay.Columns(5, misValue).ColumnWidth = 12
            xlDetay.Columns(6, misValue).ColumnWidth = 6
            xlDetay.Columns(7, misValue).ColumnWidth = 6
            xlDetay.Columns(8, misValue).ColumnWidth = 14
            xlDetay.Columns(9, misValue).ColumnWidth = 20
            xlDetay.Columns(10, misValue).ColumnWidth = 14
            xlDetay.Columns(11, misValue).ColumnWidth = 14
            xlDetay.Columns(12, misValue).ColumnWidth = 14

            xlDetay.Columns(1, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlDetay.Columns(2, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlDetay.Columns(3, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlDetay.Columns(4, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlDetay.Columns(5, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlDetay.Columns(6, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlDetay.Columns(7, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlDetay.Columns(8, misValue).HorizontalAlignment = Excel.Constants.xlCenter
            xlDetay.Columns(9, misValue).HorizontalAlignment = Excel.Constants.xlCenter

            xlDetay.Columns(10, misValue).NumberFormat = ValidateNumberDecimalSeparator("### ##0,000")
            xlDetay.Columns(11, misValue).NumberFormat = ValidateNumberDecimalSeparator("### ##0,000")
            xlDetay.Columns(12, misValue).NumberFormat = ValidateNumberDecimalSeparator("### ##0,000")

            ' Restarts at the header's last row so detail points begin on row 9, independent of
            ' how many traverse rows were written.
            index = 8

            For Each PR In MyPointRecords

                If PR.ID.ToString.ToUpper.Contains("P") = False Then

                    index = index + 1
                    xlDetay.Cells(index, 1) = PR.ID
                    xlDetay.Cells(index, 2) = PR.TimeStamp
                    ' The epoch count and recording interval are fixed as "1" and "1" for detail
                    ' points, compared with "5" and "1" on the traverse sheet.
                    xlDetay.Cells(index, 3) = "1"
                    xlDetay.Cells(index, 4) = "1"
                    xlDetay.Cells(index, 5) = PR.NumberOfSatellites
                    ' Same format as the traverse sheet: 0.021 becomes "0.021".
                    xlDetay.Cells(index, 6) = PR.RMS.ToString("F3")
                    xlDetay.Cells(index, 7) = PR.PDOP
                    xlDetay.Cells(index, 8) = PR.SurveyMethod
                    xlDetay.Cells(index, 9) = PR.Method
                    ' Only one coordinate set is written, into J to L.
                    xlDetay.Cells(index, 10) = PR.East
                    xlDetay.Cells(index, 11) = PR.North
                    xlDetay.Cells(index, 12) = PR.Elevation

                End If

            Next

            ' This is the same border rule as the first sheet. For example, four detail points end
            ' at index 12, giving "A7:L12".
            LastRow = "A7:L" & index.ToString
            xlDetay.Range(LastRow).Borders.LineStyle = Excel.XlLineStyle.xlContinuous

            ' Saves under MyOutputFile with the other options left to Excel. Any failure here
            ' jumps to the Catch, and the file may then be missing or incomplete.
            xlWorkBook.SaveAs(MyOutputFile, misValue, misValue, misValue, misValue, misValue, Excel.XlSaveAsAccessMode.xlNoChange, misValue, misValue, misValue, misValue, misValue)

        Catch ex As Exception

            ' Shows the exception text with the form's caption as the title, then continues into
            ' Finally.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            Me.Cursor = Cursors.Default

            ' Closes the workbook and then quits the Excel instance started above. Without this,
            ' the hidden Excel process would stay running after each export.
            If xlWorkBook IsNot Nothing Then xlWorkBook.Close(misValue, misValue, misValue)
            If xlApp IsNot Nothing Then xlApp.Quit()

            ' releaseObject is called for the application, the workbook and both sheets after
            ' Quit. This lets the COM references be let go once Excel has been told to exit.
            releaseObject(xlApp)
            releaseObject(xlWorkBook)
            releaseObject(xlDetay)
            releaseObject(xlPoligon)

        End Try

    End Sub

#End Region

End Class
