''' <summary>
''' Shows the dataset's "Layer" table in an editable grid and pushes each cell edit into that table
''' as soon as the cell changes. OK calls AcceptChanges on the whole shared dataset and Cancel calls
''' RejectChanges on it, so either button also commits or rolls back pending changes in every other
''' table of that dataset.
''' </summary>
Public Class dlgLayer

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        MyDataEnvironment.Ds.AcceptChanges()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        MyDataEnvironment.Ds.RejectChanges()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgLayer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGridView1.DataSource = MyDataEnvironment.Ds.Tables("Layer")
    End Sub

    Private Sub DataGridView1_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles DataGridView1.CurrentCellDirtyStateChanged
        If DataGridView1.IsCurrentCellDirty Then
            ' Bir değişiklik olur olmaz veri kaynağına yansıt
            DataGridView1.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

End Class
