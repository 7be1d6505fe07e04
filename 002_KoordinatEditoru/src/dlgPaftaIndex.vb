' Lets the user click a point on a map image and shows its latitude and longitude, its 6° UTM zone
' and central meridian, and its 3° Gauss-Krüger central meridian. Mouse movement only updates a
' floating readout. A click fills the result labels, marks the point and enables OK. OK parses the
' two meridians back out of those label texts into the public fields for the caller.
Imports Geomatics.Geodesy
Public Class dlgPaftaIndex

    ''' <summary>
    ''' Both fields stay 0 unless OK parses meridians from a clicked point.
    ''' </summary>
    Public SelectedUTMDOM As Integer = 0
    Public SelectedGKDOM As Integer = 0

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles OK_Button.Click
        Try
            ' Reads the last two characters of each label, so "... D.O.M.: 27" gives 27. If
            ' parsing fails, the Catch swallows the error, the fields keep their old values, and
            ' the dialog still returns OK.
            SelectedUTMDOM = CInt(Label3.Text.Substring(Label3.Text.Length - 2, 2))
            SelectedGKDOM = CInt(Label4.Text.Substring(Label4.Text.Length - 2, 2))
        Catch ex As Exception
        Finally
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles PictureBox1.MouseDown
        Try
            ' Maps pixels linearly to degrees: 1/48° of latitude per pixel upward from 36° at 12
            ' px above the bottom edge, and 0.025° of longitude per pixel from 25.5° at the left
            ' edge, so x = 100 gives L = 28.0.
            Dim B As Double = 36 + 0.020833333333333332 * (PictureBox1.Height - e.Y - 12)
            Dim L As Double = 25.5 + 0.025 * e.X
            Dim DD As New GeodeticPoint(B, L, 0, 0)
            Label1.Text = "Enlem: " + DD.BToDMS(True, "N0")
            Label2.Text = "Boylam: " + DD.LToDMS(True, "N0")
            Label3.Text = "6° Dilim No: " + FindUTMZone(L).ToString + "  D.O.M.: " + FindCentralMeridianUTM(L).ToString
            Label4.Text = "3° D.O.M.: " + FindCentralMeridianGK(L).ToString
            PictureBox2.Top = CInt(e.Y - PictureBox2.Height / 2 + 1)
            PictureBox2.Left = CInt(e.X - PictureBox2.Width / 2 + 2)
            PictureBox2.Visible = True
            OK_Button.Enabled = True
            OK_Button.Select()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles PictureBox1.MouseMove
        Try
            Dim B As Double = 36 + 0.020833333333333332 * (PictureBox1.Height - e.Y - 12)
            Dim L As Double = 25.5 + 0.025 * (e.X)
            Dim DD As New GeodeticPoint(B, L, 0, 0)
            Label5.Text = "Enlem: " + DD.BToDMS(True, "N0")
            Label6.Text = "Boylam: " + DD.LToDMS(True, "N0")
            ' Puts the readout above or to the left of the cursor near the bottom or right edge.
            If e.Y > 275 Then
                Label5.Top = e.Y - 35
                Label6.Top = e.Y - 20
            Else
                Label5.Top = e.Y + 5
                Label6.Top = e.Y + 20
            End If
            If e.X > 640 Then
                Label5.Left = e.X - 120
                Label6.Left = e.X - 120
            Else
                Label5.Left = e.X + 5
                Label6.Left = e.X + 5
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles PictureBox2.Click
        PictureBox2.Visible = False
    End Sub

    Private Sub dlgPaftaIndex_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PictureBox1.Load(IO.Path.Combine(My.Application.Info.DirectoryPath, "Resources", "Tr.png"))
    End Sub

    Public Function FindCentralMeridianGK(ByVal mL As Double) As Short
        ' Rounds to the nearest multiple of 3: L = 28.7 gives Int(30.2 / 3) * 3 = 30.
        Return CShort(Int((mL + 1.5) / 3) * 3)
    End Function

    Public Function FindCentralMeridianUTM(ByVal mL As Double) As Short
        Return CShort(Int(mL / 6) * 6 + 3)
    End Function

    Public Function FindUTMZone(ByVal mL As Double) As Short
        ' Derives the zone from the 6° meridian: L = 28.7 gives meridian 27 and zone (27 - 3) / 6
        ' + 31 = 35.
        Return CShort((FindCentralMeridianUTM(mL) - 3) / 6 + 31)
    End Function

End Class
