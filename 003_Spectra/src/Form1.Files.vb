' Loads survey data into the form's two grids from comma-separated raw files in two layouts, from
' space-separated YDE observation files and from NCN point files, and writes the observation grid
' back out as YDE. The filter picked in the open dialog decides which reader runs and, through
' MyCommandNew, which grid is emptied first; the filter picked in the save dialog chooses the
' writer. While walking a file, the observation readers keep the current station, instrument and
' target in a Survey.Session and stamp each grid row with them. Observation rows use the column
' order station, instrument height, target, reflector height, horizontal, vertical, slope
' distance, then description where the format has one. YDEWriter writes a zero-angle station line
' before each change of station, which is the marker YDEReader uses to split stations when the
' file is read back.
Imports Spectra.Survey
Imports System.IO
Imports Microsoft.VisualBasic.FileIO


Partial Public Class Form1
#Region "Raw Okuyucu v8"
    ''' <summary>
    ''' Reads a comma-separated raw file line by line, branching on the record code in the first
    ''' field. Every field after the code has a prefix that is cut off before use: Remove(0, 2)
    ''' turns "AB12" into "12", while the X and Y fields of a point lose only one character. Codes
    ''' not listed, and "--", are ignored. An exception from any row shows a message and ends the
    ''' read, and rows already added stay in the grids.
    ''' </summary>
    Private Sub SpectraRawReader8(ByVal MyFile As String)

        ' One session lasts for the whole file, so the station, target and instrument set by one
        ' record carry over to later records until replaced.
        Dim MySession As New Survey.Session

        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(MyFile)
            MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")

            Dim MyNoktaGozlemRow As String()
            Dim MyGozlem As Survey.Observation
            Dim MyNokta As Survey.PoligonPoint

            ObservationsGridView.Cursor = Cursors.WaitCursor
            Try
                Do While MyReader.EndOfData = False
                    MyNoktaGozlemRow = MyReader.ReadFields

                    ' A fresh Observation for every line; no LS field sets a slope distance, so
                    ' the LS row takes it from this new object.
                    MyGozlem = New Observation

                    Select Case MyNoktaGozlemRow(0)
                        Case "OC", "SP"
                            ' Point records go straight to the points grid as ID, X, Y, Z,
                            ' description and never touch the session.
                            MyNokta = New PoligonPoint(MyNoktaGozlemRow(1).Remove(0, 2))
                            MyNokta.X = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(2).Remove(0, 1))
                            MyNokta.Y = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(3).Remove(0, 1))
                            MyNokta.Z = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(4).Remove(0, 2))
                            MyNokta.Aciklama = MyNoktaGozlemRow(5).Remove(0, 2)
                            PointsGridView.Rows.Add(MyNokta.ID, MyNokta.X, MyNokta.Y, MyNokta.Z, MyNokta.Aciklama)
                        Case "LS"
                            ' LS puts the instrument height on a new TotalStation and the
                            ' reflector height on whatever target point MySession.BN holds, which
                            ' BK records create. Its grid row shows the initial direction
                            ' IlkDogrultu as horizontal and 0 as vertical, so it is tinted later
                            ' only when that direction is 0.
                            MySession.Alet = New TotalStation(ValidateNumberDecimalSeparator(MyNoktaGozlemRow(1).Remove(0, 2)))
                            MySession.BN.Reflektor = New Reflector(ValidateNumberDecimalSeparator(MyNoktaGozlemRow(2).Remove(0, 2)))
                            ObservationsGridView.Rows.Add(MySession.DN.ID, MySession.Alet.AletYuksekligi, MySession.BN.ID, MySession.BN.Reflektor.ReflektorYuksekligi, MySession.IlkDogrultu, 0, MyGozlem.EgikMesafe, MySession.BN.Aciklama)
                        Case "OB", "SS", "TR"
                            ' Each observation record replaces the station but only renames the
                            ' existing target point, so the reflector height from the last LS
                            ' record stays with every later sighting. The fields here come in the
                            ' order horizontal, vertical, slope distance.
                            MySession.DN = New PoligonPoint(MyNoktaGozlemRow(1).Remove(0, 2))
                            MySession.BN.ID = MyNoktaGozlemRow(2).Remove(0, 2)
                            MyGozlem.YatayAci = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(3).Remove(0, 2))
                            MyGozlem.DuseyAci = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(4).Remove(0, 2))
                            MyGozlem.EgikMesafe = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(5).Remove(0, 2))
                            MySession.BN.Aciklama = MyNoktaGozlemRow(6).Remove(0, 2)
                            ObservationsGridView.Rows.Add(MySession.DN.ID, MySession.Alet.AletYuksekligi, MySession.BN.ID, MySession.BN.Reflektor.ReflektorYuksekligi, MyGozlem.YatayAci, MyGozlem.DuseyAci, MyGozlem.EgikMesafe, MySession.BN.Aciklama)
                        Case "BK"
                            ' BK builds a new station and target and stores Semt and IlkDogrultu;
                            ' the next LS row shows IlkDogrultu as its horizontal angle. BK adds
                            ' no grid row itself.
                            MySession.DN = New Survey.PoligonPoint(MyNoktaGozlemRow(1).Remove(0, 2))
                            MySession.BN = New ObservationPoint(MyNoktaGozlemRow(2).Remove(0, 2))
                            MySession.Semt = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(3).Remove(0, 2))
                            MySession.IlkDogrultu = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(4).Remove(0, 2))
                        Case "--"
                    End Select
                Loop

                ' Tints rows whose horizontal (cell 4) and vertical (cell 5) values both equal 0.
                ' The loop stops at Count - 2, so the last grid row is never tinted.
                For i = 0 To ObservationsGridView.Rows.Count - 2
                    If ObservationsGridView.Rows.Item(i).Cells(4).Value = 0 And ObservationsGridView.Rows.Item(i).Cells(5).Value = 0 Then
                        ObservationsGridView.Rows.Item(i).DefaultCellStyle.BackColor = Color.LightYellow
                    End If
                Next

            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ObservationsGridView.Cursor = Cursors.Default
            End Try

        End Using

    End Sub
#End Region

#Region "Raw Okuyucu v6"
    ''' <summary>
    ''' Reads the older comma-separated raw layout, whose fields carry no prefixes. ST sets station,
    ''' target and instrument height, F1 replaces the target and adds a sighting, and SS adds a
    ''' sighting to its own point. Unlike the v8 reader, fields 3 to 5 hold slope distance,
    ''' horizontal and vertical in that order. As in the v8 reader, a failing row ends the read
    ''' after a message.
    ''' </summary>
    Private Sub SpectraRawReader6(ByVal MyFile As String)

        Dim MySession As New Survey.Session

        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(MyFile)
            MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            MyReader.SetDelimiters(",")

            Dim MyNoktaGozlemRow As String()
            Dim MyGozlem As Survey.Observation
            Dim MyTGozlem As Survey.Observation

            ObservationsGridView.Cursor = Cursors.WaitCursor
            Try
                Do While MyReader.EndOfData = False
                    MyNoktaGozlemRow = MyReader.ReadFields

                    Select Case MyNoktaGozlemRow(0)
                        Case "ST"
                            MySession.DN = New PoligonPoint(MyNoktaGozlemRow(1))
                            MySession.BN = New ObservationPoint(MyNoktaGozlemRow(3))
                            ' Instrument height is read from field 5; fields 2 and 4 of an ST
                            ' record are not read.
                            MySession.Alet = New TotalStation(ValidateNumberDecimalSeparator(MyNoktaGozlemRow(5)))

                        Case "F1"
                            MyGozlem = New Observation()

                            ' Each F1 row builds a new target point, so its reflector height comes
                            ' from its own field 2 and not from an earlier row.
                            MySession.BN = New ObservationPoint(MyNoktaGozlemRow(1))
                            MySession.BN.Reflektor = New Reflector(ValidateNumberDecimalSeparator(MyNoktaGozlemRow(2)))

                            MyGozlem.EgikMesafe = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(3))
                            MyGozlem.YatayAci = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(4))
                            MyGozlem.DuseyAci = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(5))

                            MySession.BN.Aciklama = MyNoktaGozlemRow(6)

                            ObservationsGridView.Rows.Add(MySession.DN.ID, MySession.Alet.AletYuksekligi, MySession.BN.ID, MySession.BN.Reflektor.ReflektorYuksekligi, MyGozlem.YatayAci, MyGozlem.DuseyAci, MyGozlem.EgikMesafe, MySession.BN.Aciklama)

                        Case "SS"
                            ' Side shots keep their point in TakeometriNokta, so MySession.BN
                            ' still names the last F1 target afterwards.
                            MyTGozlem = New Observation

                            MyTGozlem.TakeometriNokta = New ObservationPoint(MyNoktaGozlemRow(1))
                            MyTGozlem.TakeometriNokta.Reflektor = New Reflector(ValidateNumberDecimalSeparator(MyNoktaGozlemRow(2)))

                            MyTGozlem.EgikMesafe = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(3))
                            MyTGozlem.YatayAci = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(4))
                            MyTGozlem.DuseyAci = ValidateNumberDecimalSeparator(MyNoktaGozlemRow(5))

                            MyTGozlem.TakeometriNokta.Aciklama = MyNoktaGozlemRow(6)

                            ObservationsGridView.Rows.Add(MySession.DN.ID, MySession.Alet.AletYuksekligi, MyTGozlem.TakeometriNokta.ID, MyTGozlem.TakeometriNokta.Reflektor.ReflektorYuksekligi, MyTGozlem.YatayAci, MyTGozlem.DuseyAci, MyTGozlem.EgikMesafe, MyTGozlem.TakeometriNokta.Aciklama)
                        Case "--"
                    End Select
                Loop

                For i = 0 To ObservationsGridView.Rows.Count - 2
                    If ObservationsGridView.Rows.Item(i).Cells(4).Value = 0 And ObservationsGridView.Rows.Item(i).Cells(5).Value = 0 Then
                        ObservationsGridView.Rows.Item(i).DefaultCellStyle.BackColor = Color.LightYellow
                    End If
                Next


            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ObservationsGridView.Cursor = Cursors.Default
            End Try

        End Using

    End Sub
#End Region

    ''' <summary>
    ''' Empties the grid that the chosen open filter is about to fill. Index 3 (YDE) clears only
    ''' observations and 4 (NCN) only points; any other index, including both raw formats, clears
    ''' both. The title is reset to the bare application title, and the open command adds the file
    ''' name after reading.
    ''' </summary>
    Private Sub MyCommandNew(ByVal MyIndex As Integer)

        Try
            Select Case MyIndex
                Case 3
                    ObservationsGridView.Rows.Clear()
                Case 4
                    PointsGridView.Rows.Clear()
                Case Else
                    PointsGridView.Rows.Clear()
                    ObservationsGridView.Rows.Clear()
            End Select

            Me.Text = My.Application.Info.Title
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "Dosya İşlemleri"

    Private Sub MyCommandOpenFileDialog()
        Dim MyFileDialog As New OpenFileDialog
        With MyFileDialog
            ' Both raw entries share the *.raw pattern, so the reader is chosen by the filter
            ' entry the user picks, not by the file's content.
            .Filter = "Spectra Precision Raw (Focus 8)|*.raw|Spectra Precision Raw (Focus 6)|*.raw|YDE Dosyası|*.yde|NetCAD Nokta Dosyaları|*.NCN"
            .FilterIndex = 0
            .RestoreDirectory = True
        End With
        If MyFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                Dim FileName As String = MyFileDialog.FileName
                If Not FileName Is Nothing Then
                    Me.UseWaitCursor = True
                    Me.Refresh()
                    ' After the dialog, FilterIndex is 1-based and follows the order of the
                    ' entries in Filter, which lets the same number drive both the clearing and
                    ' the reader choice.
                    MyCommandNew(MyFileDialog.FilterIndex)

                    Select Case MyFileDialog.FilterIndex
                        Case 1
                            SpectraRawReader8(FileName)
                        Case 2
                            SpectraRawReader6(FileName)
                        Case 3
                            YDEReader(FileName)
                        Case 4
                            NCNReader(FileName)
                    End Select
                End If
                ' Readers catch row errors themselves, so the title names the file even after a
                ' partial read. A failure to open the file is raised by TextFieldParser before
                ' each reader's Try, reaches the Catch here and skips this line.
                Me.Text = My.Application.Info.Title & " - " & FileName


            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Me.UseWaitCursor = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the grid data in the format picked in the save dialog. While writing, the status
    ''' label shows a wait message, and the Finally sets it back to "Hazır". If an error reaches
    ''' this Catch, the title falls back to the bare application title.
    ''' </summary>
    Private Sub MyCommandSaveAsFileDialog()
        Dim MyFileDialog As New SaveFileDialog
        Dim MyFilename As String

        With MyFileDialog
            .Filter = "YDE Dosyaları|*.yde|YMK Dosyaları|*.ymk|Excel CSV Dosyaları|*.csv|NetCAD Nokta Dosyaları|*.NCN"
            .FilterIndex = 0
            .RestoreDirectory = True
        End With

        If MyFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                MyFilename = MyFileDialog.FileName
                If Not MyFilename Is Nothing Then
                    Me.UseWaitCursor = True
                    ToolStripStatusLabel1.Text = "Dosya kaydediliyor. Lütfen Bekleyin."
                    Me.Refresh()

                    Select Case MyFileDialog.FilterIndex
                        Case 1
                            ' YDE
                            YDEWriter(MyFilename)
                        ' The YMK entry writes exactly the same YDE layout; only the chosen
                        ' extension differs.
                        Case 2
                            ' YMK
                            YDEWriter(MyFilename)
                        Case 3
                            ' Excel CSV
                            CSVWriter(MyFilename)
                        Case 4
                            NCNWriter(MyFilename)
                    End Select

                    ' YDEWriter handles row errors itself, so this title update runs even if its
                    ' write stopped early. A StreamWriter that cannot open the file throws before
                    ' the writer's Try and lands in the Catch below.
                    Me.Text = My.Application.Info.Title & " - " & MyFilename
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Text = My.Application.Info.Title
            Finally
                ToolStripStatusLabel1.Text = "Hazır"
                Me.UseWaitCursor = False
            End Try
        End If
    End Sub
#End Region

#Region "YDE okuyucu"

    ''' <summary>
    ''' Reads a space-separated YDE file into the observation grid. Each line's values are packed
    ''' into a five-slot array, dropping the empty fields that runs of spaces produce. They are then
    ''' read as ID, horizontal, vertical, slope distance and height. Rows added here have no
    ''' description column, and a failing line ends the read after a message.
    ''' </summary>
    Private Sub YDEReader(ByVal MyFile As String)
        Dim MySession As New Survey.Session
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(MyFile)
            MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            MyReader.SetDelimiters(" ")

            Dim MyNoktaGozlem As String()
            Dim MyNoktaGozlemRowTemp As String()

            Dim MyGozlem As Survey.Observation
            Dim MyTakeometriGozlemi As Survey.Observation

            Dim MoveY As Boolean = False
            PointsGridView.Cursor = Cursors.WaitCursor
            Try
                Do While MyReader.EndOfData = False
                    MyNoktaGozlem = MyReader.ReadFields()
                    MyNoktaGozlemRowTemp = MyNoktaGozlem
                    ' Resize makes a new five-element array, so Temp no longer shares storage with
                    ' the parsed fields. A line with more than five non-empty values overruns it
                    ' in the loop below and ends the read through the Catch.
                    Array.Resize(MyNoktaGozlemRowTemp, 5)

                    Dim j As Int32 = 0

                    ' Example: "P7   12.5 90" parses with empty fields between the values, and the
                    ' packing puts P7, 12.5 and 90 into slots 0 to 2.
                    For i = 0 To MyNoktaGozlem.Length - 1
                        If MyNoktaGozlem(i) <> "" Then
                            MyNoktaGozlemRowTemp(j) = MyNoktaGozlem(i)
                            j += 1
                        End If
                    Next
                    ' A line whose first two values are both zero marks a station change. Val
                    ' returns 0 for blank or non-numeric text and always reads "." as the decimal
                    ' point. Such a line is the station (ID and instrument height), and the line
                    ' after it is the backsight, whatever its angles. Any other line with non-zero
                    ' angles is a sighting under the current station.
                    If (Val(MyNoktaGozlemRowTemp(1)) = 0 And Val(MyNoktaGozlemRowTemp(2)) = 0) Or MoveY Then
                        ' MoveY is set by the station line, so the first row the writer emits
                        ' under each station reads back as its backsight.
                        If Not MoveY Then
                            MySession.DN = New PoligonPoint(MyNoktaGozlemRowTemp(0))
                            ' Instrument height is the fifth value, the same slot that YDEWriter
                            ' fills from grid cell 1 on a station line.
                            MySession.Alet = New TotalStation(ValidateNumberDecimalSeparator(MyNoktaGozlemRowTemp(4)))
                            MoveY = True
                        Else
                            MySession.BN = New ObservationPoint(MyNoktaGozlemRowTemp(0))
                            MyGozlem = New Observation

                            MyGozlem.YatayAci = ValidateNumberDecimalSeparator(MyNoktaGozlemRowTemp(1))
                            MyGozlem.DuseyAci = ValidateNumberDecimalSeparator(MyNoktaGozlemRowTemp(2))
                            MyGozlem.EgikMesafe = ValidateNumberDecimalSeparator(MyNoktaGozlemRowTemp(3))
                            MySession.BN.Reflektor = New Reflector(ValidateNumberDecimalSeparator(MyNoktaGozlemRowTemp(4)))
                            ObservationsGridView.Rows.Add(MySession.DN.ID, MySession.Alet.AletYuksekligi, MySession.BN.ID, MySession.BN.Reflektor.ReflektorYuksekligi, MyGozlem.YatayAci, MyGozlem.DuseyAci, MyGozlem.EgikMesafe)
                            ' Clearing MoveY makes the following lines sightings again until the
                            ' next line with two zero values.
                            MoveY = False
                        End If

                    Else
                        ' Sightings use TakeometriNokta and leave MySession.BN as the backsight.
                        MyTakeometriGozlemi = New Observation

                        MyTakeometriGozlemi.TakeometriNokta = New ObservationPoint(MyNoktaGozlemRowTemp(0))
                        MyTakeometriGozlemi.YatayAci = ValidateNumberDecimalSeparator(MyNoktaGozlemRowTemp(1))
                        MyTakeometriGozlemi.DuseyAci = ValidateNumberDecimalSeparator(MyNoktaGozlemRowTemp(2))
                        MyTakeometriGozlemi.EgikMesafe = ValidateNumberDecimalSeparator(MyNoktaGozlemRowTemp(3))
                        MyTakeometriGozlemi.TakeometriNokta.Reflektor = New Reflector(ValidateNumberDecimalSeparator(MyNoktaGozlemRowTemp(4)))

                        ObservationsGridView.Rows.Add(MySession.DN.ID, MySession.Alet.AletYuksekligi, MyTakeometriGozlemi.TakeometriNokta.ID, MyTakeometriGozlemi.TakeometriNokta.Reflektor.ReflektorYuksekligi, MyTakeometriGozlemi.YatayAci, MyTakeometriGozlemi.DuseyAci, MyTakeometriGozlemi.EgikMesafe)
                    End If

                Loop
                ' This uses the same tinting as the raw readers, so a backsight read with zero
                ' angles is tinted too.
                For i = 0 To ObservationsGridView.Rows.Count - 2
                    If ObservationsGridView.Rows.Item(i).Cells(4).Value = 0 And ObservationsGridView.Rows.Item(i).Cells(5).Value = 0 Then
                        ObservationsGridView.Rows.Item(i).DefaultCellStyle.BackColor = Color.LightYellow
                    End If
                Next

            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                PointsGridView.Cursor = Cursors.Default
            End Try
        End Using

    End Sub

#End Region

#Region "NCN Okuyucu"
    ''' <summary>
    ''' Reads a space-separated NCN point file into the points grid. Unlike the other readers, each
    ''' line has its own Try, so a bad line shows a message and reading goes on with the next line.
    ''' </summary>
    Private Sub NCNReader(ByVal MyFile As String)
        Dim NCNRow As String()
        Dim NCNRowtemp As String()
        Dim MyX, MyY, MyZ As Double
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(MyFile)
            MyReader.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
            MyReader.SetDelimiters(" ")
            PointsGridView.Cursor = Cursors.WaitCursor
            Do While MyReader.EndOfData = False
                Try
                    NCNRow = MyReader.ReadFields
                    NCNRowtemp = NCNRow
                    ' Up to eight values are kept. Values after Z are passed through to the grid
                    ' unchanged, as many as the grid has columns.
                    Array.Resize(NCNRowtemp, 8)
                    Dim j As Int32 = 0
                    For i = 0 To NCNRow.Length - 1
                        If Not NCNRow(i) = "" Then
                            NCNRowtemp(j) = NCNRow(i)
                            j += 1
                        End If
                    Next
                    ' Clearing from j onward wipes any values Resize copied from the raw fields,
                    ' so the slots after the last real value hold Nothing; a four-value line
                    ' leaves slots 4 to 7 empty.
                    Array.Clear(NCNRowtemp, j, NCNRowtemp.Length - j)
                    ' The file lists Y before X. Reading field 1 into MyY and field 2 into MyX,
                    ' then writing them back swapped, gives the grid order ID, X, Y, Z: a line "P1
                    ' a b c" becomes P1, b, a, c after conversion.
                    MyY = ValidateNumberDecimalSeparator(NCNRowtemp(1))
                    MyX = ValidateNumberDecimalSeparator(NCNRowtemp(2))
                    MyZ = ValidateNumberDecimalSeparator(NCNRowtemp(3))
                    ' ToString("G") uses the current culture, so the grid holds text with that
                    ' culture's decimal separator.
                    NCNRowtemp(1) = MyX.ToString("G")
                    NCNRowtemp(2) = MyY.ToString("G")
                    NCNRowtemp(3) = MyZ.ToString("G")
                    ' Fits the row to the grid: extra values are dropped and missing ones are
                    ' padded with Nothing.
                    Array.Resize(NCNRowtemp, PointsGridView.ColumnCount)
                    PointsGridView.Rows.Add(NCNRowtemp)
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    PointsGridView.Cursor = Cursors.Default
                End Try
            Loop
        End Using
    End Sub
#End Region

#Region "YDE Yazıcı"

    ''' <summary>
    ''' Writes the observation grid as YDE lines that YDEReader can read back; the last grid row is
    ''' not written. A station line is written whenever the station cell differs from the last one
    ''' written, followed by that row as the backsight. For stations A, A, B the output is
    ''' A-station, row 1, row 2, B-station, row 3. The order A, B, A would give A a second station
    ''' line, so rows should be grouped by station.
    ''' </summary>
    Private Sub YDEWriter(ByVal MyFile As String)
        Dim MyLastStation As String = ""
        Dim MyLine As String = ""
        Using MyDoc As New StreamWriter(MyFile)
            With MyDoc
                Try
                    Dim MySpace As String = " "

                    For i As Int64 = 0 To ObservationsGridView.RowCount - 2
                        ' Rows with an empty or unset station cell are skipped and do not change
                        ' MyLastStation.
                        If Not CStr(ObservationsGridView.Rows.Item(i).Cells(0).Value) = "" Then

                            If MyLastStation = ObservationsGridView.Rows.Item(i).Cells(0).Value.ToString Then
                                ' Field order is target, horizontal (5 decimals), vertical (5
                                ' decimals), slope distance (3 decimals), reflector height (3
                                ' decimals), with no group separators. Replace turns a comma
                                ' decimal into a point: 12.5 formatted "F5" under a comma culture
                                ' is "12,50000", written as "12.50000".
                                MyLine = ObservationsGridView.Rows.Item(i).Cells(2).Value.ToString & MySpace & (CDbl(ObservationsGridView.Rows.Item(i).Cells(4).Value)).ToString("F5").Replace(",", ".") & MySpace & (CDbl(ObservationsGridView.Rows.Item(i).Cells(5).Value)).ToString("F5").Replace(",", ".") & MySpace & (CDbl(ObservationsGridView.Rows.Item(i).Cells(6).Value)).ToString("F3").Replace(",", ".") & MySpace & (CDbl(ObservationsGridView.Rows.Item(i).Cells(3).Value)).ToString("F3").Replace(",", ".")
                                .WriteLine(MyLine)
                            Else
                                ' Zero horizontal, vertical and distance make YDEReader treat this
                                ' as a station line. Its last value is the instrument height from
                                ' cell 1, where sighting lines carry the reflector height.
                                MyLine = ObservationsGridView.Rows.Item(i).Cells(0).Value.ToString & MySpace & (CDbl(0).ToString("F5").Replace(",", ".")) & MySpace & (CDbl(0).ToString("F5").Replace(",", ".")) & MySpace & (CDbl(0).ToString("F3").Replace(",", ".")) & MySpace & (CDbl(ObservationsGridView.Rows.Item(i).Cells(1).Value)).ToString("F3").Replace(",", ".")
                                .WriteLine(MyLine)

                                ' Written right after the station line, this row is what YDEReader
                                ' reads back as the backsight, whatever its angles.
                                MyLine = ObservationsGridView.Rows.Item(i).Cells(2).Value.ToString & MySpace & (CDbl(ObservationsGridView.Rows.Item(i).Cells(4).Value)).ToString("F5").Replace(",", ".") & MySpace & (CDbl(ObservationsGridView.Rows.Item(i).Cells(5).Value)).ToString("F5").Replace(",", ".") & MySpace & (CDbl(ObservationsGridView.Rows.Item(i).Cells(6).Value)).ToString("F3").Replace(",", ".") & MySpace & (CDbl(ObservationsGridView.Rows.Item(i).Cells(3).Value)).ToString("F3").Replace(",", ".")
                                .WriteLine(MyLine)
                            End If

                            MyLastStation = ObservationsGridView.Rows.Item(i).Cells(0).Value.ToString
                        End If
                    Next

                    ' Close flushes and ends the file inside the Try. If a row throws first, the
                    ' Using still disposes the writer, keeping the lines written before it.
                    .Close()
                Catch ex As Exception
                    ' Row errors, such as a cell CDbl cannot convert, stop the write here and are
                    ' not seen by the save command's Catch.
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally

                End Try
            End With
        End Using

    End Sub

#End Region

End Class
