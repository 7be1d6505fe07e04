Imports Geomatics.Geodesy
Public Class dlgPafta

    ''' <summary>
    ''' The sheet built from the name and datum when OK closes the dialog.
    ''' </summary>
    Public MyPafta As MapSheet

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim mSheet As MapSheet = Nothing
        Try
            mSheet = New MapSheet(TextBox1.Text.Trim, MyGeodesy.Datums(ComboBox1.SelectedIndex + 1))
        Catch ex As Exception
        End Try
        ' A name of another length or with an unknown key leaves the corners empty.
        If IsNothing(mSheet) OrElse IsNothing(mSheet.ULPoint) Then
            MessageBox.Show("Geçerli bir pafta adı giriniz (örnek: N24-a-13-b-2-c).", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        MyPafta = mSheet
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgPafta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Items follow the order of MyGeodesy.Datums, so item i is datum i + 1.
        ComboBox1.Items.Clear()
        For Each mDatum As Datum In MyGeodesy.Datums
            ComboBox1.Items.Add(mDatum.Adi)
        Next
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub

End Class
