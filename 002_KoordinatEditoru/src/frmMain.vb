Imports Geomatics.Geodesy
''' <summary>
''' Coordinate editor: points typed into the grid are transformed between datums, projections and
''' systems, or shown in the graphic view.
''' </summary>
Public Class frmMain

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MyGeodesy.LoadProjectionXML(IO.Path.Combine(My.Application.Info.DirectoryPath, "Resources", "Projections.xml"))
        ' Combo item i is collection item i + 1 in MyGeodesy.
        For Each mCombo As ComboBox In {cmbKaynakDatum, cmbHedefDatum}
            For Each mDatum As Datum In MyGeodesy.Datums
                mCombo.Items.Add(mDatum.Adi)
            Next
            mCombo.SelectedIndex = 0
        Next
        For Each mCombo As ComboBox In {cmbKaynakProjeksiyon, cmbHedefProjeksiyon}
            For Each mProjection As Projection In MyGeodesy.Projections
                mCombo.Items.Add(mProjection.Adi)
            Next
            mCombo.SelectedIndex = 0
        Next
        cmbKaynakSistem.SelectedIndex = 1
        cmbHedefSistem.SelectedIndex = 2
    End Sub

    ''' <summary>
    ''' The projections in MyGeodesy carry no datum and origin, so each side gets its own copy with
    ''' the chosen datum and central meridian.
    ''' </summary>
    Private Function SideProjection(ByVal cmbDatum As ComboBox, ByVal cmbProjection As ComboBox, ByVal txtDOM As TextBox) As Projection
        Dim mProjection As Projection = MyGeodesy.Projections(cmbProjection.SelectedIndex + 1)
        Return New Projection(mProjection.Id, mProjection.Adi, MyGeodesy.Datums(cmbDatum.SelectedIndex + 1), mProjection.FalseEasting, _
                              mProjection.FalseNorthing, mProjection.ScaleFactor, CDbl(ValidateNumberDecimalSeparator(txtDOM.Text)))
    End Function

    ''' <summary>
    ''' The cell's text with the local decimal separator; an empty cell gives "".
    ''' </summary>
    Private Function CellText(ByVal mRow As DataGridViewRow, ByVal mColumn As Integer) As String
        Return ValidateNumberDecimalSeparator(Convert.ToString(mRow.Cells(mColumn).Value))
    End Function

    ''' <summary>
    ''' CAR reads X, Y, Z; GEO reads latitude and longitude as degrees or "d m s" text and the
    ''' ellipsoidal height; PRO reads northing, easting and orthometric height.
    ''' </summary>
    Private Function ToGeodeticPoint(ByVal mRow As DataGridViewRow, ByVal mProjection As Projection) As GeodeticPoint
        Dim mX As String = CellText(mRow, 1)
        Dim mY As String = CellText(mRow, 2)
        Dim mZ As String = CellText(mRow, 3)
        Select Case cmbKaynakSistem.Text
            Case "CAR"
                Return New GeodeticPoint(mProjection.RefDatum, CDbl(mX), CDbl(mY), CDbl(mZ))
            Case "GEO"
                Return New GeodeticPoint(mProjection.RefDatum, mX, mY, CDbl(mZ), 0)
            Case Else
                Return New GeodeticPoint(mProjection.RefDatum, mProjection, CDbl(mX), CDbl(mY), CDbl(mZ))
        End Select
    End Function

    Private Sub btnDonustur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDonustur.Click
        Dim mSource As Projection
        Dim mTarget As Projection
        Dim mPoints As New Collection
        Try
            mSource = SideProjection(cmbKaynakDatum, cmbKaynakProjeksiyon, txtKaynakDOM)
            mTarget = SideProjection(cmbHedefDatum, cmbHedefProjeksiyon, txtHedefDOM)
            For Each mRow As DataGridViewRow In DataGridView1.Rows
                If Not mRow.IsNewRow AndAlso Convert.ToString(mRow.Cells(0).Value) <> "" Then mPoints.Add(ToGeodeticPoint(mRow, mSource))
            Next
        Catch ex As Exception
            ' One bad value stops the whole transformation, so no result is written.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        Dim mResult As Collection = New DatumTransformation().TransformPoints(mPoints, mSource, mTarget, cmbKaynakSistem.Text & "-" & cmbHedefSistem.Text)
        Dim i As Integer = 0
        For Each Pt As GeodeticPoint In mResult
            ' Rows without a No were skipped above and get no result.
            While Convert.ToString(DataGridView1.Rows(i).Cells(0).Value) = ""
                i += 1
            End While
            With DataGridView1.Rows(i)
                Select Case cmbHedefSistem.Text
                    Case "CAR"
                        .Cells(4).Value = Pt.X.ToString("N3")
                        .Cells(5).Value = Pt.Y.ToString("N3")
                        .Cells(6).Value = Pt.Z.ToString("N3")
                    Case "GEO"
                        .Cells(4).Value = Pt.BToDMS
                        .Cells(5).Value = Pt.LToDMS
                        .Cells(6).Value = Pt.ElipsoidalHeight.ToString("N3")
                    Case "PRO"
                        .Cells(4).Value = Pt.Northing.ToString("N3")
                        .Cells(5).Value = Pt.Easting.ToString("N3")
                        .Cells(6).Value = Pt.OrthometricHeight.ToString("N3")
                End Select
            End With
            i += 1
        Next
    End Sub

    Private Sub btnPaftaIndeksi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaftaIndeksi.Click
        Dim mDialog As New dlgPaftaIndex
        If mDialog.ShowDialog = DialogResult.OK Then
            ' A UTM side takes the 6° meridian and a 3° side the 3° meridian.
            Dim mCombos() As ComboBox = {cmbKaynakProjeksiyon, cmbHedefProjeksiyon}
            Dim mTexts() As TextBox = {txtKaynakDOM, txtHedefDOM}
            For i As Integer = 0 To 1
                Select Case CType(MyGeodesy.Projections(mCombos(i).SelectedIndex + 1), Projection).ScaleFactor
                    Case 0.9996
                        mTexts(i).Text = mDialog.SelectedUTMDOM.ToString
                    Case 1
                        mTexts(i).Text = mDialog.SelectedGKDOM.ToString
                End Select
            Next
        End If
    End Sub

    Private Sub btnGrafik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrafik.Click
        MyDataEnvironment.Clear()
        MyDataEnvironment.NewLayer("NOKTA", Color.Yellow.ToArgb(), True)
        Try
            For Each mRow As DataGridViewRow In DataGridView1.Rows
                If Not mRow.IsNewRow AndAlso Convert.ToString(mRow.Cells(0).Value) <> "" Then
                    MyDataEnvironment.NewPoint("NOKTA", Convert.ToString(mRow.Cells(0).Value), CDbl(CellText(mRow, 1)), CDbl(CellText(mRow, 2)), CDbl(CellText(mRow, 3)))
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' The loaded points are the state that a Cancel in Tabakalar rolls back to.
        MyDataEnvironment.Ds.AcceptChanges()
        MyWorld = WorldExtrem(MyDataEnvironment.Ds)
        Dim mCAD As New frmCAD
        MyScreen = ScreenExtrem(MyWorld, mCAD.PictureBox1, 100, 100)
        mCAD.Show()
    End Sub

End Class
