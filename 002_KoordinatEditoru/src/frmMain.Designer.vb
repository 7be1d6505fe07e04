<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Y As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Z As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SonucX As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SonucY As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SonucZ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grpKaynak As System.Windows.Forms.GroupBox
    Friend WithEvents cmbKaynakDatum As System.Windows.Forms.ComboBox
    Friend WithEvents cmbKaynakProjeksiyon As System.Windows.Forms.ComboBox
    Friend WithEvents cmbKaynakSistem As System.Windows.Forms.ComboBox
    Friend WithEvents txtKaynakDOM As System.Windows.Forms.TextBox
    Friend WithEvents lblKaynakDatum As System.Windows.Forms.Label
    Friend WithEvents lblKaynakProjeksiyon As System.Windows.Forms.Label
    Friend WithEvents lblKaynakSistem As System.Windows.Forms.Label
    Friend WithEvents lblKaynakDOM As System.Windows.Forms.Label
    Friend WithEvents grpHedef As System.Windows.Forms.GroupBox
    Friend WithEvents cmbHedefDatum As System.Windows.Forms.ComboBox
    Friend WithEvents cmbHedefProjeksiyon As System.Windows.Forms.ComboBox
    Friend WithEvents cmbHedefSistem As System.Windows.Forms.ComboBox
    Friend WithEvents txtHedefDOM As System.Windows.Forms.TextBox
    Friend WithEvents lblHedefDatum As System.Windows.Forms.Label
    Friend WithEvents lblHedefProjeksiyon As System.Windows.Forms.Label
    Friend WithEvents lblHedefSistem As System.Windows.Forms.Label
    Friend WithEvents lblHedefDOM As System.Windows.Forms.Label
    Friend WithEvents btnPaftaIndeksi As System.Windows.Forms.Button
    Friend WithEvents btnDonustur As System.Windows.Forms.Button
    Friend WithEvents btnGrafik As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Y = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Z = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SonucX = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SonucY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SonucZ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grpKaynak = New System.Windows.Forms.GroupBox()
        Me.cmbKaynakDatum = New System.Windows.Forms.ComboBox()
        Me.cmbKaynakProjeksiyon = New System.Windows.Forms.ComboBox()
        Me.cmbKaynakSistem = New System.Windows.Forms.ComboBox()
        Me.txtKaynakDOM = New System.Windows.Forms.TextBox()
        Me.lblKaynakDatum = New System.Windows.Forms.Label()
        Me.lblKaynakProjeksiyon = New System.Windows.Forms.Label()
        Me.lblKaynakSistem = New System.Windows.Forms.Label()
        Me.lblKaynakDOM = New System.Windows.Forms.Label()
        Me.grpHedef = New System.Windows.Forms.GroupBox()
        Me.cmbHedefDatum = New System.Windows.Forms.ComboBox()
        Me.cmbHedefProjeksiyon = New System.Windows.Forms.ComboBox()
        Me.cmbHedefSistem = New System.Windows.Forms.ComboBox()
        Me.txtHedefDOM = New System.Windows.Forms.TextBox()
        Me.lblHedefDatum = New System.Windows.Forms.Label()
        Me.lblHedefProjeksiyon = New System.Windows.Forms.Label()
        Me.lblHedefSistem = New System.Windows.Forms.Label()
        Me.lblHedefDOM = New System.Windows.Forms.Label()
        Me.btnPaftaIndeksi = New System.Windows.Forms.Button()
        Me.btnDonustur = New System.Windows.Forms.Button()
        Me.btnGrafik = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpKaynak.SuspendLayout()
        Me.grpHedef.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.No, Me.X, Me.Y, Me.Z, Me.SonucX, Me.SonucY, Me.SonucZ})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(760, 300)
        Me.DataGridView1.TabIndex = 0
        '
        'No
        '
        Me.No.HeaderText = "No"
        Me.No.Name = "No"
        Me.No.Width = 60
        '
        'X
        '
        Me.X.HeaderText = "X"
        Me.X.Name = "X"
        Me.X.Width = 110
        '
        'Y
        '
        Me.Y.HeaderText = "Y"
        Me.Y.Name = "Y"
        Me.Y.Width = 110
        '
        'Z
        '
        Me.Z.HeaderText = "Z"
        Me.Z.Name = "Z"
        Me.Z.Width = 80
        '
        'SonucX
        '
        Me.SonucX.HeaderText = "Sonuç X"
        Me.SonucX.Name = "SonucX"
        Me.SonucX.Width = 120
        Me.SonucX.ReadOnly = True
        '
        'SonucY
        '
        Me.SonucY.HeaderText = "Sonuç Y"
        Me.SonucY.Name = "SonucY"
        Me.SonucY.Width = 120
        Me.SonucY.ReadOnly = True
        '
        'SonucZ
        '
        Me.SonucZ.HeaderText = "Sonuç Z"
        Me.SonucZ.Name = "SonucZ"
        Me.SonucZ.Width = 90
        Me.SonucZ.ReadOnly = True
        '
        'grpKaynak
        '
        Me.grpKaynak.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpKaynak.Controls.Add(Me.lblKaynakDatum)
        Me.grpKaynak.Controls.Add(Me.cmbKaynakDatum)
        Me.grpKaynak.Controls.Add(Me.lblKaynakProjeksiyon)
        Me.grpKaynak.Controls.Add(Me.cmbKaynakProjeksiyon)
        Me.grpKaynak.Controls.Add(Me.lblKaynakSistem)
        Me.grpKaynak.Controls.Add(Me.cmbKaynakSistem)
        Me.grpKaynak.Controls.Add(Me.lblKaynakDOM)
        Me.grpKaynak.Controls.Add(Me.txtKaynakDOM)
        Me.grpKaynak.Location = New System.Drawing.Point(12, 320)
        Me.grpKaynak.Name = "grpKaynak"
        Me.grpKaynak.Size = New System.Drawing.Size(370, 130)
        Me.grpKaynak.TabIndex = 1
        Me.grpKaynak.TabStop = False
        Me.grpKaynak.Text = "Kaynak"

        '
        'lblKaynakDatum
        '
        Me.lblKaynakDatum.AutoSize = True
        Me.lblKaynakDatum.Location = New System.Drawing.Point(10, 23)
        Me.lblKaynakDatum.Name = "lblKaynakDatum"
        Me.lblKaynakDatum.Text = "Datum:"
        '
        'cmbKaynakDatum
        '
        Me.cmbKaynakDatum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKaynakDatum.Location = New System.Drawing.Point(130, 20)
        Me.cmbKaynakDatum.Name = "cmbKaynakDatum"
        Me.cmbKaynakDatum.Size = New System.Drawing.Size(225, 21)
        '
        'lblKaynakProjeksiyon
        '
        Me.lblKaynakProjeksiyon.AutoSize = True
        Me.lblKaynakProjeksiyon.Location = New System.Drawing.Point(10, 49)
        Me.lblKaynakProjeksiyon.Name = "lblKaynakProjeksiyon"
        Me.lblKaynakProjeksiyon.Text = "Projeksiyon:"
        '
        'cmbKaynakProjeksiyon
        '
        Me.cmbKaynakProjeksiyon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKaynakProjeksiyon.Location = New System.Drawing.Point(130, 46)
        Me.cmbKaynakProjeksiyon.Name = "cmbKaynakProjeksiyon"
        Me.cmbKaynakProjeksiyon.Size = New System.Drawing.Size(225, 21)
        '
        'lblKaynakSistem
        '
        Me.lblKaynakSistem.AutoSize = True
        Me.lblKaynakSistem.Location = New System.Drawing.Point(10, 75)
        Me.lblKaynakSistem.Name = "lblKaynakSistem"
        Me.lblKaynakSistem.Text = "Koordinat Sistemi:"
        '
        'cmbKaynakSistem
        '
        Me.cmbKaynakSistem.Items.AddRange(New Object() {"CAR", "GEO", "PRO"})
        Me.cmbKaynakSistem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKaynakSistem.Location = New System.Drawing.Point(130, 72)
        Me.cmbKaynakSistem.Name = "cmbKaynakSistem"
        Me.cmbKaynakSistem.Size = New System.Drawing.Size(225, 21)
        '
        'lblKaynakDOM
        '
        Me.lblKaynakDOM.AutoSize = True
        Me.lblKaynakDOM.Location = New System.Drawing.Point(10, 101)
        Me.lblKaynakDOM.Name = "lblKaynakDOM"
        Me.lblKaynakDOM.Text = "D.O.M.:"
        '
        'txtKaynakDOM
        '
        Me.txtKaynakDOM.Text = "30"
        Me.txtKaynakDOM.Location = New System.Drawing.Point(130, 98)
        Me.txtKaynakDOM.Name = "txtKaynakDOM"
        Me.txtKaynakDOM.Size = New System.Drawing.Size(225, 21)
        '
        'grpHedef
        '
        Me.grpHedef.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.grpHedef.Controls.Add(Me.lblHedefDatum)
        Me.grpHedef.Controls.Add(Me.cmbHedefDatum)
        Me.grpHedef.Controls.Add(Me.lblHedefProjeksiyon)
        Me.grpHedef.Controls.Add(Me.cmbHedefProjeksiyon)
        Me.grpHedef.Controls.Add(Me.lblHedefSistem)
        Me.grpHedef.Controls.Add(Me.cmbHedefSistem)
        Me.grpHedef.Controls.Add(Me.lblHedefDOM)
        Me.grpHedef.Controls.Add(Me.txtHedefDOM)
        Me.grpHedef.Location = New System.Drawing.Point(392, 320)
        Me.grpHedef.Name = "grpHedef"
        Me.grpHedef.Size = New System.Drawing.Size(370, 130)
        Me.grpHedef.TabIndex = 2
        Me.grpHedef.TabStop = False
        Me.grpHedef.Text = "Hedef"

        '
        'lblHedefDatum
        '
        Me.lblHedefDatum.AutoSize = True
        Me.lblHedefDatum.Location = New System.Drawing.Point(10, 23)
        Me.lblHedefDatum.Name = "lblHedefDatum"
        Me.lblHedefDatum.Text = "Datum:"
        '
        'cmbHedefDatum
        '
        Me.cmbHedefDatum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHedefDatum.Location = New System.Drawing.Point(130, 20)
        Me.cmbHedefDatum.Name = "cmbHedefDatum"
        Me.cmbHedefDatum.Size = New System.Drawing.Size(225, 21)
        '
        'lblHedefProjeksiyon
        '
        Me.lblHedefProjeksiyon.AutoSize = True
        Me.lblHedefProjeksiyon.Location = New System.Drawing.Point(10, 49)
        Me.lblHedefProjeksiyon.Name = "lblHedefProjeksiyon"
        Me.lblHedefProjeksiyon.Text = "Projeksiyon:"
        '
        'cmbHedefProjeksiyon
        '
        Me.cmbHedefProjeksiyon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHedefProjeksiyon.Location = New System.Drawing.Point(130, 46)
        Me.cmbHedefProjeksiyon.Name = "cmbHedefProjeksiyon"
        Me.cmbHedefProjeksiyon.Size = New System.Drawing.Size(225, 21)
        '
        'lblHedefSistem
        '
        Me.lblHedefSistem.AutoSize = True
        Me.lblHedefSistem.Location = New System.Drawing.Point(10, 75)
        Me.lblHedefSistem.Name = "lblHedefSistem"
        Me.lblHedefSistem.Text = "Koordinat Sistemi:"
        '
        'cmbHedefSistem
        '
        Me.cmbHedefSistem.Items.AddRange(New Object() {"CAR", "GEO", "PRO"})
        Me.cmbHedefSistem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHedefSistem.Location = New System.Drawing.Point(130, 72)
        Me.cmbHedefSistem.Name = "cmbHedefSistem"
        Me.cmbHedefSistem.Size = New System.Drawing.Size(225, 21)
        '
        'lblHedefDOM
        '
        Me.lblHedefDOM.AutoSize = True
        Me.lblHedefDOM.Location = New System.Drawing.Point(10, 101)
        Me.lblHedefDOM.Name = "lblHedefDOM"
        Me.lblHedefDOM.Text = "D.O.M.:"
        '
        'txtHedefDOM
        '
        Me.txtHedefDOM.Text = "30"
        Me.txtHedefDOM.Location = New System.Drawing.Point(130, 98)
        Me.txtHedefDOM.Name = "txtHedefDOM"
        Me.txtHedefDOM.Size = New System.Drawing.Size(225, 21)
        '
        'btnPaftaIndeksi
        '
        Me.btnPaftaIndeksi.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPaftaIndeksi.Location = New System.Drawing.Point(12, 460)
        Me.btnPaftaIndeksi.Name = "btnPaftaIndeksi"
        Me.btnPaftaIndeksi.Size = New System.Drawing.Size(120, 25)
        Me.btnPaftaIndeksi.TabIndex = 3
        Me.btnPaftaIndeksi.Text = "Pafta İndeksi"
        Me.btnPaftaIndeksi.UseVisualStyleBackColor = True
        '
        'btnDonustur
        '
        Me.btnDonustur.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDonustur.Location = New System.Drawing.Point(142, 460)
        Me.btnDonustur.Name = "btnDonustur"
        Me.btnDonustur.Size = New System.Drawing.Size(120, 25)
        Me.btnDonustur.TabIndex = 4
        Me.btnDonustur.Text = "Dönüştür"
        Me.btnDonustur.UseVisualStyleBackColor = True
        '
        'btnGrafik
        '
        Me.btnGrafik.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGrafik.Location = New System.Drawing.Point(272, 460)
        Me.btnGrafik.Name = "btnGrafik"
        Me.btnGrafik.Size = New System.Drawing.Size(120, 25)
        Me.btnGrafik.TabIndex = 5
        Me.btnGrafik.Text = "Grafik Görünüm"
        Me.btnGrafik.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 497)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.grpKaynak)
        Me.Controls.Add(Me.grpHedef)
        Me.Controls.Add(Me.btnPaftaIndeksi)
        Me.Controls.Add(Me.btnDonustur)
        Me.Controls.Add(Me.btnGrafik)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gelişmiş Koordinat Düzenleyici"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpKaynak.ResumeLayout(False)
        Me.grpKaynak.PerformLayout()
        Me.grpHedef.ResumeLayout(False)
        Me.grpHedef.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
