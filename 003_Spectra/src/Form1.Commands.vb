' Turns rows of the observation grid into X, Y and Z coordinates and writes the grids out as text
' files. A compute run passes through four steps. GetJob groups consecutive rows by station into
' sessions, SolveJob finds each station and its first known target in the points grid, CalcJob
' works out each target by polar computation, and WriteJob puts the results back into columns 8 to
' 10. Each observation carries its grid row index as ID, so the grid must keep its row order for
' the whole run. Angles are in gon: 63.66197723675813 equals 200/π, so dividing by it turns gon
' into radians.
Imports System.IO
Imports System.Data.OleDb
Imports System.Globalization
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Partial Public Class Form1
#Region "Quick Save Functions"
    ''' <summary>
    ''' Writes a header line, then one line for each observation row whose station cell is not
    ''' blank, joining the eleven cells with the list separator. Cell text is written as it stands,
    ''' without quoting. The loop stops one row short of the grid's end, so the grid's last row is
    ''' never written. Any error is shown in a message box and ends writing, including a station
    ''' cell that holds no value at all.
    ''' </summary>
    Private Sub CSVWriter(ByVal MyFile As String)
        Dim MyString As String = ""
        Using MyStreamWriter As New StreamWriter(MyFile)
            Try
                ' The separator comes from the current culture rather than being a fixed comma, so
                ' it follows the machine's regional settings.
                Dim MyListSeparator As String = CultureInfo.CurrentCulture.TextInfo.ListSeparator
                MyString = "Durulan Nokta" + MyListSeparator + "Alet Yuksekligi" + MyListSeparator + "Bakilan Nokta" + MyListSeparator + "Ref. Yuksekligi" + MyListSeparator + "Yatay Aci" + MyListSeparator + "Dusey Aci" + MyListSeparator + "Egik Mesafe" + MyListSeparator + "Aciklama" + MyListSeparator + "X" + MyListSeparator + "Y" + MyListSeparator + "Z"
                MyStreamWriter.WriteLine(MyString)
                For i = 0 To ObservationsGridView.RowCount - 2
                    If ObservationsGridView.Rows(i).Cells(0).Value.ToString <> "" Then
                        MyString = CStr(ObservationsGridView.Rows(i).Cells(0).Value) + MyListSeparator + CStr(ObservationsGridView.Rows(i).Cells(1).Value) + MyListSeparator + CStr(ObservationsGridView.Rows(i).Cells(2).Value) + MyListSeparator + CStr(ObservationsGridView.Rows(i).Cells(3).Value) + MyListSeparator + CStr(ObservationsGridView.Rows(i).Cells(4).Value) + MyListSeparator + CStr(ObservationsGridView.Rows(i).Cells(5).Value) + MyListSeparator + CStr(ObservationsGridView.Rows(i).Cells(6).Value) + MyListSeparator + CStr(ObservationsGridView.Rows(i).Cells(7).Value) + MyListSeparator + CStr(ObservationsGridView.Rows(i).Cells(8).Value) + MyListSeparator + CStr(ObservationsGridView.Rows(i).Cells(9).Value) + MyListSeparator + CStr(ObservationsGridView.Rows(i).Cells(10).Value)
                        MyStreamWriter.WriteLine(MyString)
                    End If
                Next
                MyStreamWriter.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub
#End Region
#Region "Menu Functions"
    ''' <summary>
    ''' Menu and toolbar entries call the same command routines, so New and Open behave the same
    ''' from either place.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        MyCommandNew(0)
    End Sub
    Private Sub NewToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click
        MyCommandNew(0)
    End Sub
    Private Sub OpenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click
        MyCommandOpenFileDialog()
    End Sub
    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        MyCommandOpenFileDialog()
    End Sub
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        AboutBox1.Show()
    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Application.Exit()
    End Sub
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        MyCommandSaveAsFileDialog()
    End Sub
#End Region
#Region "LMN Functions"
    ''' <summary>
    ''' Returns the first matching point row. If nothing matches, the point keeps the asked ID and
    ''' zero coordinates, which ReferansNoktalariSec reads as "not known".
    ''' </summary>
    Private Function GetPoint(ByVal sID As String) As Survey.PoligonPoint
        Dim mPoint As New Survey.PoligonPoint(sID)
        ' Rows are scanned top to bottom and the first matching ID wins, so a later duplicate ID
        ' is never read. Coordinates are parsed with CDbl under the current culture.
        For i = 0 To PointsGridView.RowCount - 2
            If sID = PointsGridView.Rows(i).Cells(0).Value.ToString Then
                mPoint.X = CDbl(PointsGridView.Rows(i).Cells(1).Value)
                mPoint.Y = CDbl(PointsGridView.Rows(i).Cells(2).Value)
                mPoint.Z = CDbl(PointsGridView.Rows(i).Cells(3).Value)
                Exit For
            End If
        Next
        Return mPoint
    End Function
    ''' <summary>
    ''' Looks a target ID up in column 2 of the observation grid and returns the computed X, Y and Z
    ''' from columns 8 to 10 of the first matching row. When nothing matches, the ID is never set. A
    ''' blank coordinate cell makes CDbl throw, and with no handler here the error goes to the
    ''' caller.
    ''' </summary>
    Private Function GetCalculatedPoint(ByVal sID As String) As Survey.PoligonPoint
        Dim mPoint As New Survey.PoligonPoint
        For i = 0 To ObservationsGridView.RowCount - 2
            If sID = ObservationsGridView.Rows(i).Cells(2).Value.ToString Then
                mPoint.ID = sID
                mPoint.X = CDbl(ObservationsGridView.Rows(i).Cells(8).Value)
                mPoint.Y = CDbl(ObservationsGridView.Rows(i).Cells(9).Value)
                mPoint.Z = CDbl(ObservationsGridView.Rows(i).Cells(10).Value)
                Exit For
            End If
        Next
        Return mPoint
    End Function
    ''' <summary>
    ''' Builds the job as a collection of sessions, one for each run of consecutive rows that share
    ''' the same station cell, and skips rows with a blank station. A station that comes back after
    ''' another starts a new session: rows A, A, B, A give three sessions, A with rows 0 and 1, B
    ''' with row 2, and A with row 3. On error a message is shown and the finished sessions are
    ''' returned, while the session being built is dropped.
    ''' </summary>
    Private Function GetJob(ByVal OG As DataGridView) As Collection
        Dim mJob As New Collection
        Dim mRealSession As New Survey.Session
        Try
            Dim lastSession As String = ""
            'Load Observation Values
            For l = 0 To OG.RowCount - 2
                If OG.Rows(l).Cells(0).Value.ToString <> "" Then
                    ' A change of station closes the current session. The empty starting session
                    ' is never added because it has no observations.
                    If lastSession <> OG.Rows(l).Cells(0).Value Then
                        If mRealSession.Observations.Count > 0 Then
                            mJob.Add(mRealSession)
                        End If
                        mRealSession = New Survey.Session

                        mRealSession.DN = New Survey.PoligonPoint(CStr(OG.Rows(l).Cells(0).Value))
                        ' Instrument height is taken from the session's first row only; column 1
                        ' on its later rows is not read.
                        mRealSession.Alet = New Survey.TotalStation(CDbl(OG.Rows(l).Cells(1).Value))

                        ' lastSession holds the text of the station cell, and the following rows
                        ' are compared against it.
                        lastSession = mRealSession.DN.ID

                        Dim BilinmeyenNokta As New Survey.ObservationPoint(CStr(OG.Rows(l).Cells(2).Value))
                        BilinmeyenNokta.Reflektor = New Survey.Reflector(CDbl(OG.Rows(l).Cells(3).Value))
                        BilinmeyenNokta.Aciklama = CStr(OG.Rows(l).Cells(7).Value)

                        Dim mRealObs As New Survey.Observation
                        ' The row index becomes the observation ID. WriteJob writes results back
                        ' to this row, and GetIlkDogrultu starts its search here.
                        mRealObs.ID = l
                        mRealObs.TakeometriNokta = BilinmeyenNokta
                        mRealObs.YatayAci = CDbl(OG.Rows(l).Cells(4).Value)
                        mRealObs.DuseyAci = CDbl(OG.Rows(l).Cells(5).Value)
                        mRealObs.EgikMesafe = CDbl(OG.Rows(l).Cells(6).Value)

                        mRealSession.Observations.Add(mRealObs)
                    Else
                        ' Same station as the previous kept row, so the observation joins the open
                        ' session.
                        Dim BilinmeyenNokta As New Survey.ObservationPoint(CStr(OG.Rows(l).Cells(2).Value))
                        BilinmeyenNokta.Reflektor = New Survey.Reflector(CDbl(OG.Rows(l).Cells(3).Value))
                        BilinmeyenNokta.Aciklama = CStr(OG.Rows(l).Cells(7).Value)

                        Dim mRealObs As New Survey.Observation
                        mRealObs.ID = l
                        mRealObs.TakeometriNokta = BilinmeyenNokta
                        mRealObs.YatayAci = CDbl(OG.Rows(l).Cells(4).Value)
                        mRealObs.DuseyAci = CDbl(OG.Rows(l).Cells(5).Value)
                        mRealObs.EgikMesafe = CDbl(OG.Rows(l).Cells(6).Value)

                        mRealSession.Observations.Add(mRealObs)
                    End If
                End If
            Next

            ' The last open session has no later station change to close it, so it is added here.
            If mRealSession.Observations.Count > 0 Then
                mJob.Add(mRealSession)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mJob
    End Function
    Private Function SolveJob(ByVal mJob As Collection) As Collection
        Dim mSolved As New Collection
        Try
            ' Each session goes through ReferansNoktalariSec to receive station coordinates, a
            ' backsight point and its horizontal reading. An error stops the loop, and only the
            ' sessions handled before it are returned.
            For Each mSession As Survey.Session In mJob
                Dim CurrentSession As Survey.Session = ReferansNoktalariSec(mSession)
                mSolved.Add(CurrentSession)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mSolved
    End Function
    Private Function ReferansNoktalariSec(ByVal mSession As Survey.Session) As Survey.Session
        Try
            ' Observations are tried in recorded order, and the first whose target has known
            ' coordinates in the points grid becomes the backsight. If none has, BN is left as it
            ' was, and CalcJob checks it with IsNothing.
            For Each mObs As Survey.Observation In mSession.Observations
                ' The station is replaced by its points-grid copy, so its X, Y and Z come from
                ' that grid.
                mSession.DN = GetPoint(mSession.DN.ID)
                Dim BN As Survey.PoligonPoint = GetPoint(mObs.TakeometriNokta.ID)
                ' VB binds = tighter than Not, so this reads X ≠ 0 Or Y ≠ 0. A point lying exactly
                ' at 0, 0 counts as unknown and is passed over.
                If Not BN.X = 0 Or Not BN.Y = 0 Then
                    mSession.BN = BN.ToObservationPoint
                    ' mObs.ID is the backsight's own grid row, so the reading search starts there
                    ' and does not pick up an earlier row with the same station and target.
                    mSession.IlkDogrultu = GetIlkDogrultu(mSession.DN, mSession.BN, mObs.ID)
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mSession
    End Function
    ''' <summary>
    ''' Horizontal reading toward the backsight from the first matching observation row at or
    ''' after IlkSatir, the session's own backsight row. Stays 0 when no row matches or on error.
    ''' </summary>
    Private Function GetIlkDogrultu(ByVal DurulanNokta As Survey.PoligonPoint, ByVal BakilanNokta As Survey.ObservationPoint, ByVal IlkSatir As Long) As Double
        GetIlkDogrultu = 0
        Try
            For k = IlkSatir To ObservationsGridView.RowCount - 2
                If (ObservationsGridView.Rows(k).Cells(0).Value.ToString = DurulanNokta.ID) And (ObservationsGridView.Rows(k).Cells(2).Value.ToString = BakilanNokta.ID) Then
                    GetIlkDogrultu = CDbl(ValidateNumberDecimalSeparator(ObservationsGridView.Rows(k).Cells(4).Value.ToString))
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Function CalcJob(ByVal mJob As Collection) As Collection
        Dim mCalculated As New Collection
        Try
            For Each mSession As Survey.Session In mJob
                ' A session whose station has no sight to a known point has no BN. "No" stops the
                ' remaining sessions. Only computed sessions are returned for WriteJob.
                If Not IsNothing(mSession.BN) Then
                    ' The bearing from station to backsight is set before the loop because every
                    ' target direction is built on it.
                    mSession.Semt = CDbl(mSession.SemtHesapla)
                    For Each mObs As Survey.Observation In mSession.Observations
                        ' The direction to a target is the bearing plus its horizontal reading
                        ' minus the backsight reading. Horizontal distance is the slope distance
                        ' times the sine of the zenith angle; X takes the cosine of the direction
                        ' and Y the sine. Example: Semt 50, YatayAci 120 and IlkDogrultu 20 give
                        ' 150 gon, which is 135 degrees. With DuseyAci 100 and EgikMesafe 10 the
                        ' horizontal distance is 10, so X = DN.X − 7.071 and Y = DN.Y + 7.071.
                        mObs.TakeometriNokta.X = mSession.DN.X + (mObs.EgikMesafe * Math.Sin(mObs.DuseyAci / 63.66197723675813) * Math.Cos((mSession.Semt + mObs.YatayAci - mSession.IlkDogrultu) / 63.66197723675813))
                        mObs.TakeometriNokta.Y = mSession.DN.Y + (mObs.EgikMesafe * Math.Sin(mObs.DuseyAci / 63.66197723675813) * Math.Sin((mSession.Semt + mObs.YatayAci - mSession.IlkDogrultu) / 63.66197723675813))
                        ' Height is station Z plus instrument height, minus reflector height, plus
                        ' slope distance times the cosine of the zenith angle. At DuseyAci 100
                        ' that last term is 0, leaving DN.Z + AletYuksekligi −
                        ' ReflektorYuksekligi.
                        mObs.TakeometriNokta.Z = mSession.DN.Z + mSession.Alet.AletYuksekligi - mObs.TakeometriNokta.Reflektor.ReflektorYuksekligi + mObs.EgikMesafe * Math.Cos(mObs.DuseyAci / 63.66197723675813)
                    Next
                    mCalculated.Add(mSession)
                Else
                    ' Answering Yes skips only this session, and its rows keep whatever columns 8
                    ' to 10 already held.
                    If MessageBox.Show(mSession.DN.ID.ToString + " noktasından bilinen noktalara bakış yapılmamış." + Chr(13) + Chr(10) + "Diğer noktaların hesabına devam edilsin mi?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mCalculated
    End Function
    ''' <summary>
    ''' Writes with three decimals ("F3"), using the current culture's decimal mark and no group
    ''' separators. Any error ends writing with no message.
    ''' </summary>
    Private Sub WriteJob(ByVal CalculatedJob)
        Try
            For Each mSession As Survey.Session In CalculatedJob
                For Each mObs As Survey.Observation In mSession.Observations
                    ' mObs.ID is the row index stored by GetJob, so this lands on the right row
                    ' only while the grid keeps the rows and order it had when the job was read.
                    ObservationsGridView.Rows(mObs.ID).Cells(8).Value = mObs.TakeometriNokta.X.ToString("F3")
                    ObservationsGridView.Rows(mObs.ID).Cells(9).Value = mObs.TakeometriNokta.Y.ToString("F3")
                    ObservationsGridView.Rows(mObs.ID).Cells(10).Value = mObs.TakeometriNokta.Z.ToString("F3")
                Next
            Next
        Catch ex As Exception
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Runs the compute steps in the order their data needs: rows to sessions, sessions to
    ''' backsights and readings, then coordinates, then write-back. Each step catches its own errors
    ''' and returns what it has, so a failure in one step still lets the next steps run on the
    ''' partial result.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Dim mJob As Collection = GetJob(ObservationsGridView)
        Dim mSolved As Collection = SolveJob(mJob)
        Dim mCalculated As Collection = CalcJob(mSolved)
        WriteJob(mCalculated)
    End Sub
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' Yes converts columns 5 and 6 of each non-blank row from horizontal distance and height
        ' difference into zenith angle and slope distance. No only relabels the columns and moves
        ' the check mark. Cancel changes nothing.
        Select Case MessageBox.Show("Değerler hesaplansın mı?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case DialogResult.Yes
                Try
                    For k = 0 To ObservationsGridView.RowCount - 2
                        If ObservationsGridView.Rows(k).Cells(0).Value.ToString <> "" Then
                            Dim mObs As New Survey.Observation
                            mObs.YatayMesafe = CDbl(ObservationsGridView.Rows(k).Cells(5).Value)
                            mObs.KotFarki = CDbl(ObservationsGridView.Rows(k).Cells(6).Value)
                            ' The zenith angle in gon is 100 minus the elevation angle. Example:
                            ' horizontal 10 and height difference 10 give Atan(1) = π/4, which is
                            ' 50 gon, so zenith 50 and slope √200 ≈ 14.142. A horizontal distance
                            ' of 0 gives zenith 0 for a positive height difference, and NaN when
                            ' both values are 0.
                            mObs.DuseyAci = 100 - (Math.Atan(mObs.KotFarki / mObs.YatayMesafe) * 63.66197723675813)
                            ObservationsGridView.Rows(k).Cells(5).Value = mObs.DuseyAci
                            ObservationsGridView.Rows(k).Cells(6).Value = Math.Sqrt(Math.Pow(mObs.YatayMesafe, 2) + Math.Pow(mObs.KotFarki, 2))
                            ' Check marks and headers are set inside the loop, so when no row has
                            ' a station the Yes path leaves them unchanged.
                            ToolStripMenuItem2.Checked = True
                            ToolStripMenuItem3.Checked = False
                            ObservationsGridView.Columns(5).HeaderText = "Düşey Açı"
                            ObservationsGridView.Columns(6).HeaderText = "Eğik Mesafe"
                        End If
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Case DialogResult.No
                ToolStripMenuItem2.Checked = True
                ToolStripMenuItem3.Checked = False
                ObservationsGridView.Columns(5).HeaderText = "Düşey Açı"
                ObservationsGridView.Columns(6).HeaderText = "Eğik Mesafe"
            Case DialogResult.Cancel

        End Select
    End Sub
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' The reverse of ToolStripMenuItem2_Click: Yes turns zenith angle and slope distance into
        ' horizontal distance and height difference, No only relabels, and Cancel changes nothing.
        Select Case MessageBox.Show("Değerler hesaplansın mı?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case DialogResult.Yes
                Try
                    For k = 0 To ObservationsGridView.RowCount - 2
                        If ObservationsGridView.Rows(k).Cells(0).Value.ToString <> "" Then
                            Dim mObs As New Survey.Observation
                            mObs.DuseyAci = CDbl(ObservationsGridView.Rows(k).Cells(5).Value)
                            mObs.EgikMesafe = CDbl(ObservationsGridView.Rows(k).Cells(6).Value)
                            ' Horizontal distance is slope times the sine of the zenith angle, and
                            ' height difference is slope times its cosine. A zenith of 50 gon with
                            ' slope 14.142 gives back 10 and 10.
                            ObservationsGridView.Rows(k).Cells(5).Value = mObs.EgikMesafe * Math.Sin(mObs.DuseyAci / 63.66197723675813)
                            ObservationsGridView.Rows(k).Cells(6).Value = mObs.EgikMesafe * Math.Cos(mObs.DuseyAci / 63.66197723675813)
                            ToolStripMenuItem2.Checked = False
                            ToolStripMenuItem3.Checked = True
                            ObservationsGridView.Columns(5).HeaderText = "Mesafe"
                            ObservationsGridView.Columns(6).HeaderText = "Kot Farkı"
                        End If
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Case DialogResult.No
                ToolStripMenuItem2.Checked = False
                ToolStripMenuItem3.Checked = True
                ObservationsGridView.Columns(5).HeaderText = "Mesafe"
                ObservationsGridView.Columns(6).HeaderText = "Kot Farkı"
            Case DialogResult.Cancel

        End Select
    End Sub
    ''' <summary>
    ''' Writes each filled point row as a space-separated line. The line holds the ID, then point
    ''' columns 2, 1 and 3 in that order, then 0 and three fields that are each an empty pair of
    ''' quote characters. Numbers are reparsed and written in general format, with any comma turned
    ''' into a dot.
    ''' </summary>
    Private Sub NCNWriter(ByVal MyFile As String)
        ' The file is opened before the Try, so an error creating it is not caught here and goes
        ' to the caller.
        Using MyStreamWriter As New StreamWriter(MyFile)
            Try
                Dim MySeparator As String = " "
                Dim MyString As String = ""
                ' Loops over observation rows but reads points by the same index. This relies on
                ' ToolStripMenuItem4 having copied observation row i into point row i. A point row
                ' it left empty, for a session that Hesapla did not compute, is skipped.
                For i = 0 To ObservationsGridView.RowCount - 2
                    If ObservationsGridView.Rows(i).Cells(0).Value.ToString <> "" AndAlso Convert.ToString(PointsGridView.Rows(i).Cells(0).Value) <> "" Then
                        MyString = PointsGridView.Rows(i).Cells(0).Value.ToString + MySeparator + CDbl(ValidateNumberDecimalSeparator(Convert.ToString(PointsGridView.Rows(i).Cells(2).Value))).ToString("G").Replace(",", ".") + MySeparator + CDbl(ValidateNumberDecimalSeparator(Convert.ToString(PointsGridView.Rows(i).Cells(1).Value))).ToString("G").Replace(",", ".") + MySeparator + CDbl(ValidateNumberDecimalSeparator(Convert.ToString(PointsGridView.Rows(i).Cells(3).Value))).ToString("G").Replace(",", ".") + MySeparator + "0" + MySeparator + """""" + MySeparator + """""" + MySeparator + """"""
                        MyStreamWriter.WriteLine(MyString)
                    End If
                Next
                MyStreamWriter.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' The cursor is set back to default whether writing succeeded or not.
                ObservationsGridView.Cursor = Cursors.Default
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Copies each computed observation row into the points grid at the same index: the target ID,
    ''' plus X, Y and Z from columns 8 to 10. The points grid is first resized to the observation
    ''' row count, so that row i lines up with observation row i. Rows without a computed X keep
    ''' whatever the points grid already held at that index.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' Only MalformedLineException is caught below. Any other error, such as a non-numeric
        ' coordinate reaching CDbl, leaves the handler.
        Try
            Dim MySeparator As String = " "
            PointsGridView.RowCount = ObservationsGridView.RowCount
            For i = 0 To ObservationsGridView.RowCount - 2
                If ObservationsGridView.Rows(i).Cells(8).Value <> "" Then
                    PointsGridView.Rows(i).Cells(0).Value = ObservationsGridView.Rows(i).Cells(2).Value
                    ' Format "G" writes no group separators, so swapping a comma for a dot changes
                    ' only the decimal mark: 1234,5 becomes 1234.5.
                    PointsGridView.Rows(i).Cells(1).Value = CDbl(ObservationsGridView.Rows(i).Cells(8).Value).ToString("G").Replace(",", ".")
                    PointsGridView.Rows(i).Cells(2).Value = CDbl(ObservationsGridView.Rows(i).Cells(9).Value).ToString("G").Replace(",", ".")
                    PointsGridView.Rows(i).Cells(3).Value = CDbl(ObservationsGridView.Rows(i).Cells(10).Value).ToString("G").Replace(",", ".")
                End If
            Next
        Catch ex As FileIO.MalformedLineException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ObservationsGridView.Cursor = Cursors.Default
        End Try
    End Sub

#Region "Form Load"
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Each click creates and shows a new editor window without blocking, so several can be open at
    ''' once.
    ''' </summary>
    Private Sub GelismisKoordinatDuzenleyiciToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GelismisKoordinatDuzenleyiciToolStripMenuItem.Click
        Dim mFormMain As New KoordinatEditoru.frmMain
        mFormMain.Show()
    End Sub

    Private Sub ToolStripMenuItem6_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click

    End Sub

    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click

    End Sub
End Class
