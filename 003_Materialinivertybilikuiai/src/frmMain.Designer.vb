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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dg1 = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbSandelys = New System.Windows.Forms.ComboBox()
        Me.dtpData = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdFiksuoti = New System.Windows.Forms.Button()
        Me.cmdSpausdinti = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lstArchyvas = New System.Windows.Forms.ListBox()
        Me.cmdTrinti = New System.Windows.Forms.Button()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.btnIssaugoti = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grupe = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.katalogo_kodas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pajamavimo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sandelis = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mat_vnt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pr_pavad = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kiekis = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nuskan_kiek1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nuskanuota_viso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rezultatas = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.prid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dg1
        '
        Me.dg1.AllowUserToDeleteRows = False
        Me.dg1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dg1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dg1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dg1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grupe, Me.katalogo_kodas, Me.pajamavimo, Me.sandelis, Me.mat_vnt, Me.pr_pavad, Me.kiekis, Me.nuskan_kiek1, Me.nuskanuota_viso, Me.rezultatas, Me.prid, Me.id})
        Me.dg1.Location = New System.Drawing.Point(7, 105)
        Me.dg1.Name = "dg1"
        Me.dg1.Size = New System.Drawing.Size(1264, 515)
        Me.dg1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Pasirinkite sandėlį:"
        '
        'cmbSandelys
        '
        Me.cmbSandelys.FormattingEnabled = True
        Me.cmbSandelys.Location = New System.Drawing.Point(101, 13)
        Me.cmbSandelys.Name = "cmbSandelys"
        Me.cmbSandelys.Size = New System.Drawing.Size(207, 21)
        Me.cmbSandelys.Sorted = True
        Me.cmbSandelys.TabIndex = 2
        '
        'dtpData
        '
        Me.dtpData.CustomFormat = "yyyy.MM.dd"
        Me.dtpData.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpData.Location = New System.Drawing.Point(101, 44)
        Me.dtpData.Name = "dtpData"
        Me.dtpData.Size = New System.Drawing.Size(207, 20)
        Me.dtpData.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Fiksavimo data:"
        '
        'cmdFiksuoti
        '
        Me.cmdFiksuoti.Location = New System.Drawing.Point(6, 76)
        Me.cmdFiksuoti.Name = "cmdFiksuoti"
        Me.cmdFiksuoti.Size = New System.Drawing.Size(78, 23)
        Me.cmdFiksuoti.TabIndex = 5
        Me.cmdFiksuoti.Text = "Fiksuoti"
        Me.cmdFiksuoti.UseVisualStyleBackColor = True
        '
        'cmdSpausdinti
        '
        Me.cmdSpausdinti.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSpausdinti.Location = New System.Drawing.Point(1186, 76)
        Me.cmdSpausdinti.Name = "cmdSpausdinti"
        Me.cmdSpausdinti.Size = New System.Drawing.Size(86, 22)
        Me.cmdSpausdinti.TabIndex = 6
        Me.cmdSpausdinti.Text = "Spausdinti"
        Me.cmdSpausdinti.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(124, 76)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Rodyti"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(335, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Mėnesio archyvas:"
        '
        'lstArchyvas
        '
        Me.lstArchyvas.FormattingEnabled = True
        Me.lstArchyvas.HorizontalScrollbar = True
        Me.lstArchyvas.Location = New System.Drawing.Point(434, 14)
        Me.lstArchyvas.Name = "lstArchyvas"
        Me.lstArchyvas.ScrollAlwaysVisible = True
        Me.lstArchyvas.Size = New System.Drawing.Size(451, 82)
        Me.lstArchyvas.TabIndex = 9
        '
        'cmdTrinti
        '
        Me.cmdTrinti.Location = New System.Drawing.Point(365, 72)
        Me.cmdTrinti.Name = "cmdTrinti"
        Me.cmdTrinti.Size = New System.Drawing.Size(63, 24)
        Me.cmdTrinti.TabIndex = 10
        Me.cmdTrinti.Text = "Trinti"
        Me.cmdTrinti.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(1186, 7)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(85, 25)
        Me.cmdClose.TabIndex = 11
        Me.cmdClose.Text = "Uždaryti"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExport.Location = New System.Drawing.Point(1065, 76)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(112, 22)
        Me.btnExport.TabIndex = 12
        Me.btnExport.Text = "Eksportuoti į Excel"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(234, 80)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(89, 17)
        Me.CheckBox1.TabIndex = 13
        Me.CheckBox1.Text = "tik su kiekiais"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'btnIssaugoti
        '
        Me.btnIssaugoti.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIssaugoti.Location = New System.Drawing.Point(1065, 7)
        Me.btnIssaugoti.Name = "btnIssaugoti"
        Me.btnIssaugoti.Size = New System.Drawing.Size(112, 41)
        Me.btnIssaugoti.TabIndex = 14
        Me.btnIssaugoti.Text = "Išsaugoti (jeigu pildoma ranka)"
        Me.btnIssaugoti.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.MistyRose
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(895, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 17)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Trūkumas"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.PapayaWhip
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(895, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 17)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Perteklius"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.LightGreen
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label6.Location = New System.Drawing.Point(895, 60)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 17)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "Lygus kiekis"
        '
        'grupe
        '
        Me.grupe.HeaderText = "Grupė"
        Me.grupe.Name = "grupe"
        '
        'katalogo_kodas
        '
        Me.katalogo_kodas.HeaderText = "Katalogo kodas"
        Me.katalogo_kodas.Name = "katalogo_kodas"
        '
        'pajamavimo
        '
        Me.pajamavimo.HeaderText = "Barkodas"
        Me.pajamavimo.Name = "pajamavimo"
        '
        'sandelis
        '
        Me.sandelis.HeaderText = "Sandėlis/Tiekėjas"
        Me.sandelis.Name = "sandelis"
        '
        'mat_vnt
        '
        Me.mat_vnt.HeaderText = "Mat.vnt."
        Me.mat_vnt.Name = "mat_vnt"
        '
        'pr_pavad
        '
        Me.pr_pavad.HeaderText = "Prekės pavadinimas"
        Me.pr_pavad.Name = "pr_pavad"
        '
        'kiekis
        '
        Me.kiekis.HeaderText = "Kiekis"
        Me.kiekis.Name = "kiekis"
        '
        'nuskan_kiek1
        '
        Me.nuskan_kiek1.HeaderText = "Nuskanuotas kiekis"
        Me.nuskan_kiek1.Name = "nuskan_kiek1"
        '
        'nuskanuota_viso
        '
        Me.nuskanuota_viso.HeaderText = "Nuskanuotas kiekis viso"
        Me.nuskanuota_viso.Name = "nuskanuota_viso"
        '
        'rezultatas
        '
        Me.rezultatas.HeaderText = "Rezultatas"
        Me.rezultatas.Name = "rezultatas"
        '
        'prid
        '
        Me.prid.HeaderText = "prid"
        Me.prid.Name = "prid"
        Me.prid.Visible = False
        '
        'id
        '
        Me.id.HeaderText = "pa_id"
        Me.id.Name = "id"
        Me.id.Visible = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1277, 627)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnIssaugoti)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdTrinti)
        Me.Controls.Add(Me.lstArchyvas)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdSpausdinti)
        Me.Controls.Add(Me.cmdFiksuoti)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpData)
        Me.Controls.Add(Me.cmbSandelys)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dg1)
        Me.Name = "frmMain"
        Me.Text = "Materialinių vertybių likučiai"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dg1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dg1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSandelys As System.Windows.Forms.ComboBox
    Friend WithEvents dtpData As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdFiksuoti As System.Windows.Forms.Button
    Friend WithEvents cmdSpausdinti As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lstArchyvas As System.Windows.Forms.ListBox
    Friend WithEvents cmdTrinti As System.Windows.Forms.Button
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnIssaugoti As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents grupe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents katalogo_kodas As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pajamavimo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sandelis As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mat_vnt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pr_pavad As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents kiekis As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nuskan_kiek1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nuskanuota_viso As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rezultatas As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents prid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents id As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
