' Turns a JXL survey file into an Excel workbook, shifting grid coordinates by user-entered
' offsets along the way. The menu handler runs the sequence: pick a .jxl file, ask for dX, dY and
' dZ, parse the XML into PointRecord objects with JXLReader, shift them with Dengele, then pick an
' .xlsx target and pass the collection to SendToExcelThis. Both dialog helpers return an empty
' string on cancel or error, and the handler stops at whichever step yields one. The handler and
' the reader show errors in a message box instead of rethrowing them.
Imports System.Xml

Partial Public Class Form1
#Region "O Grid Dönüştürme Kodları"
    Private Sub JXLDetayToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JXLDetayToolStripMenuItem.Click
        Try
            Dim sSaveFile As String
            Dim dX, dY, dZ As Double
            Dim sOpenFile As String = OpenJXL()
            ' InputBox returns text that is implicitly converted to Double. Text that is not a
            ' number throws, and the Catch below reports it, so nothing is read or written. The
            ' offsets are asked for before the file path is checked.
            dX = InputBox("dX:", "Dengeleme Değerlerini Giriniz", 0)
            dY = InputBox("dY:", "Dengeleme Değerlerini Giriniz", 0)
            dZ = InputBox("dZ:", "Dengeleme Değerlerini Giriniz", 0)
            ' An empty path means the open dialog was cancelled, so no reading, shifting or saving
            ' happens.
            If sOpenFile <> "" Then
                Dim vPointRecordsPreFromJXL As New Collection
                vPointRecordsPreFromJXL = JXLReader(sOpenFile)
                ' Dengele changes the same PointRecord objects in place and returns that same
                ' collection, so the reassignment does not make a copy.
                vPointRecordsPreFromJXL = Dengele(vPointRecordsPreFromJXL, dX, dY, dZ)

                sSaveFile = SaveXLS()
                If sSaveFile <> "" Then
                    SendToExcelThis(vPointRecordsPreFromJXL, sSaveFile)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Hata", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds dx to North, dy to East and dz to Elevation of each record. For example, dx = 0.125
    ''' moves a North of 4512345.000 to 4512345.125. The first offset pairs with the northing, not
    ''' an easting. Any exception, such as an item that is not a PointRecord, makes it return
    ''' Nothing instead of the collection.
    ''' </summary>
    Private Function Dengele(ByVal MyPointRecords As Collection, ByVal dx As Double, ByVal dy As Double, ByVal dz As Double) As Collection
        Try
            For Each pr As PointRecord In MyPointRecords
                pr.North = pr.North + dx
                pr.East = pr.East + dy
                pr.Elevation = pr.Elevation + dz
            Next
            Return MyPointRecords
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows an open dialog limited to .jxl files and returns the chosen path, or an empty string
    ''' on cancel or error. RestoreDirectory puts the process's current directory back after the
    ''' dialog closes.
    ''' </summary>
    Private Function OpenJXL() As String
        Try
            Dim sOpenFileName As String = ""
            Dim JXLOpenFileDialog As OpenFileDialog = New OpenFileDialog()
            JXLOpenFileDialog.Filter = "JXL Dosyası|*.jxl"
            JXLOpenFileDialog.FilterIndex = 0
            JXLOpenFileDialog.RestoreDirectory = True
            If JXLOpenFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sOpenFileName = JXLOpenFileDialog.FileName
            End If
            Return sOpenFileName
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as OpenJXL for the .xlsx destination. The click handler checks the
    ''' empty-string result before exporting.
    ''' </summary>
    Private Function SaveXLS() As String
        Try
            Dim sSaveFileName As String = ""
            Dim XLSSaveFileDialog As SaveFileDialog = New SaveFileDialog()
            XLSSaveFileDialog.Filter = "Excel Çalışma Kitabı|*.xlsx"
            XLSSaveFileDialog.FilterIndex = 0
            XLSSaveFileDialog.RestoreDirectory = True
            If XLSSaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                sSaveFileName = XLSSaveFileDialog.FileName
            End If
            Return sSaveFileName
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Builds one PointRecord per PointRecord element, then overlays position data from Point
    ''' elements with the same ID. The result collection is created before the Try, so after a
    ''' failure the caller still gets the records added so far, possibly none, rather than Nothing.
    ''' </summary>
    Private Function JXLReader(ByVal MyFile As String) As Collection
        JXLReader = New Collection()
        Try
            Dim MyXmlDocument As XmlDocument = New XmlDocument
            ' With no resolver, Load does not fetch external DTDs or entities that the file
            ' references.
            MyXmlDocument.XmlResolver = Nothing
            MyXmlDocument.Load(MyFile)

            ' JXL dosyasındaki detay veri içeren ayrıt etiketlerini oku
            Dim MyPointRecordNodes As XmlNodeList = MyXmlDocument.GetElementsByTagName("PointRecord")
            Dim MyPointRecordNode As XmlNode

            ' JXL dosyasındaki detay veri içeren ayrıtları koleksiyona yaz
            For Each MyPointRecordNode In MyPointRecordNodes

                Dim MyPointRecord As PointRecord = New PointRecord()
                With MyPointRecord
                    ' ID and TimeStamp are taken by attribute position, not by name. The first
                    ' attribute must be the ID and the second the time stamp, and an element with
                    ' fewer than two attributes throws and ends the whole read.
                    .ID = MyPointRecordNode.Attributes.Item(0).Value
                    .TimeStamp = MyPointRecordNode.Attributes.Item(1).Value
                    ' Name, SurveyMethod and Method are required. A missing element makes Item
                    ' return Nothing, the FirstChild access throws, and every later record is
                    ' skipped.
                    .Name = MyPointRecordNode.Item("Name").FirstChild.Value
                    .SurveyMethod = MyPointRecordNode.Item("SurveyMethod").FirstChild.Value
                    .Method = MyPointRecordNode.Item("Method").FirstChild.Value

                    ' Genel alanlar
                    If Not IsNothing(MyPointRecordNode.Item("ECEFDeltas")) Then
                        .DeltaX = MyPointRecordNode.Item("ECEFDeltas").Item("DeltaX").FirstChild.Value
                        .DeltaY = MyPointRecordNode.Item("ECEFDeltas").Item("DeltaY").FirstChild.Value
                        .DeltaZ = MyPointRecordNode.Item("ECEFDeltas").Item("DeltaZ").FirstChild.Value
                    End If
                    If Not IsNothing(MyPointRecordNode.Item("QualityControl1")) Then
                        .NumberOfSatellites = MyPointRecordNode.Item("QualityControl1").Item("NumberOfSatellites").FirstChild.Value
                        .RelativeDOPs = MyPointRecordNode.Item("QualityControl1").Item("RelativeDOPs").FirstChild.Value
                        .PDOP = MyPointRecordNode.Item("QualityControl1").Item("PDOP").FirstChild.Value
                        .HDOP = MyPointRecordNode.Item("QualityControl1").Item("HDOP").FirstChild.Value
                        .VDOP = MyPointRecordNode.Item("QualityControl1").Item("VDOP").FirstChild.Value
                        .RMS = MyPointRecordNode.Item("QualityControl1").Item("RMS").FirstChild.Value
                    End If
                    If Not IsNothing(MyPointRecordNode.Item("WGS84")) Then
                        .Latitude = MyPointRecordNode.Item("WGS84").Item("Latitude").FirstChild.Value
                        .Longitude = MyPointRecordNode.Item("WGS84").Item("Longitude").FirstChild.Value
                        .Height = MyPointRecordNode.Item("WGS84").Item("Height").FirstChild.Value
                    End If
                    If Not IsNothing(MyPointRecordNode.Item("Grid")) Then
                        .North = MyPointRecordNode.Item("Grid").Item("North").FirstChild.Value
                        .East = MyPointRecordNode.Item("Grid").Item("East").FirstChild.Value
                        .Elevation = MyPointRecordNode.Item("Grid").Item("Elevation").FirstChild.Value
                    End If
                End With

                JXLReader.Add(MyPointRecord)
            Next
            ' Döngüde kullanılan değişkenleri boşalt
            MyPointRecordNode = Nothing
            MyPointRecordNodes = Nothing

            ' JXL dosyasındaki nokta ayrıtlarını koleksiyona yaz
            Dim MyDetailPoints As Collection = New Collection()
            ' GetElementsByTagName searches the whole document, so Point elements are found at any
            ' depth. Unlike PointRecord, a Point carries its ID as a child element.
            Dim MyPointNodes As XmlNodeList = MyXmlDocument.GetElementsByTagName("Point")
            Dim MyPointNode As XmlNode

            For Each MyPointNode In MyPointNodes
                Dim MyDetailPoint As PointRecord = New PointRecord()
                With MyDetailPoint
                    .ID = MyPointNode.Item("ID").FirstChild.Value
                    .Name = MyPointNode.Item("Name").FirstChild.Value
                    .SurveyMethod = MyPointNode.Item("SurveyMethod").FirstChild.Value
                    ' Classification is read here but is not carried into the merged records
                    ' below.
                    .Classification = MyPointNode.Item("Classification").FirstChild.Value

                    ' Genel alanlar
                    If Not IsNothing(MyPointNode.Item("WGS84")) Then
                        .Latitude = MyPointNode.Item("WGS84").Item("Latitude").FirstChild.Value
                        .Longitude = MyPointNode.Item("WGS84").Item("Longitude").FirstChild.Value
                        .Height = MyPointNode.Item("WGS84").Item("Height").FirstChild.Value
                    End If
                    If Not IsNothing(MyPointNode.Item("Grid")) Then
                        .North = MyPointNode.Item("Grid").Item("North").FirstChild.Value
                        .East = MyPointNode.Item("Grid").Item("East").FirstChild.Value
                        .Elevation = MyPointNode.Item("Grid").Item("Elevation").FirstChild.Value
                    End If
                End With

                MyDetailPoints.Add(MyDetailPoint)
            Next
            ' Döngüde kullanılan değişkenleri boşalt
            MyPointNode = Nothing
            MyPointNodes = Nothing

            ' JXL dosyasındaki detay veri içeren ayrıtlardaki verileri ayrıt noktalara işle
            For Each MyPointRecord As PointRecord In JXLReader
                For Each MyDetailPoint As PointRecord In MyDetailPoints
                    If MyPointRecord.ID = MyDetailPoint.ID Then
                        MyPointRecord.Latitude = MyDetailPoint.Latitude
                        MyPointRecord.Longitude = MyDetailPoint.Longitude
                        MyPointRecord.Height = MyDetailPoint.Height
                        MyPointRecord.North = MyDetailPoint.North
                        MyPointRecord.East = MyDetailPoint.East
                        MyPointRecord.Elevation = MyDetailPoint.Elevation
                    End If
                Next
            Next

            ' XML dökümanının işi bittikten sonra boşaltılması
            MyXmlDocument = Nothing
        Catch ex As Exception
            ' After the message, the function still returns the collection filled so far, so the
            ' handler goes on to shift and save a partial or empty result.
            MessageBox.Show(ex.Message, "Hata", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

End Class
