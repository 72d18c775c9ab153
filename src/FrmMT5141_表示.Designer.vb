<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMT5141_表示
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle2 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle3 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle4 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle5 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle6 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle7 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle8 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle19 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle20 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle21 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle22 = New System.Windows.Forms.DataGridViewCellStyle
        Me.CntHP = New cntHaedPanel.cntHeadPanel
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dgvMT5141表示 = New System.Windows.Forms.DataGridView
        Me.TENPO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EOSCD = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SYOHN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SNAME = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SZAIKO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SIR = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.URIAGE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.URIAGE_U = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IDO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FURI = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ROSU = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.EZAIKO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SORI = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BUNRI = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.BUMON = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SIIRE = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MAKER = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TEIKA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.UKIN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DKIN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvMT5141表示, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, 0)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1008, 88)
        Me.CntHP.TabIndex = 10
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 620)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1016, 100)
        Me.CntFP.TabIndex = 11
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgvMT5141表示)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 92)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1008, 524)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        '
        'dgvMT5141表示
        '
        Me.dgvMT5141表示.AllowUserToAddRows = False
        Me.dgvMT5141表示.AllowUserToDeleteRows = False
        Me.dgvMT5141表示.AllowUserToOrderColumns = True
        Me.dgvMT5141表示.AllowUserToResizeColumns = False
        Me.dgvMT5141表示.AllowUserToResizeRows = False
        Me.dgvMT5141表示.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Blue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMT5141表示.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMT5141表示.ColumnHeadersHeight = 25
        Me.dgvMT5141表示.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMT5141表示.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TENPO, Me.EOSCD, Me.SYOHN, Me.SNAME, Me.SZAIKO, Me.SIR, Me.URIAGE, Me.URIAGE_U, Me.IDO, Me.FURI, Me.ROSU, Me.EZAIKO, Me.SORI, Me.BUNRI, Me.BUMON, Me.SIIRE, Me.MAKER, Me.TEIKA, Me.UKIN, Me.DKIN})
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvMT5141表示.DefaultCellStyle = DataGridViewCellStyle9
        Me.dgvMT5141表示.Location = New System.Drawing.Point(2, 12)
        Me.dgvMT5141表示.MultiSelect = False
        Me.dgvMT5141表示.Name = "dgvMT5141表示"
        Me.dgvMT5141表示.ReadOnly = True
        Me.dgvMT5141表示.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMT5141表示.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvMT5141表示.RowHeadersVisible = False
        Me.dgvMT5141表示.RowHeadersWidth = 20
        Me.dgvMT5141表示.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMT5141表示.RowTemplate.Height = 21
        Me.dgvMT5141表示.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMT5141表示.Size = New System.Drawing.Size(996, 510)
        Me.dgvMT5141表示.TabIndex = 1
        '
        'TENPO
        '
        Me.TENPO.DataPropertyName = "TENPO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.TENPO.DefaultCellStyle = DataGridViewCellStyle11
        Me.TENPO.HeaderText = "TENPO"
        Me.TENPO.Name = "TENPO"
        Me.TENPO.ReadOnly = True
        Me.TENPO.Width = 40
        '
        'EOSCD
        '
        Me.EOSCD.DataPropertyName = "EOSCD"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.EOSCD.DefaultCellStyle = DataGridViewCellStyle12
        Me.EOSCD.HeaderText = "EOSCD"
        Me.EOSCD.Name = "EOSCD"
        Me.EOSCD.ReadOnly = True
        Me.EOSCD.Width = 90
        '
        'SYOHN
        '
        Me.SYOHN.DataPropertyName = "SYOHN"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.SYOHN.DefaultCellStyle = DataGridViewCellStyle13
        Me.SYOHN.HeaderText = "SYOHN"
        Me.SYOHN.Name = "SYOHN"
        Me.SYOHN.ReadOnly = True
        Me.SYOHN.Width = 90
        '
        'SNAME
        '
        Me.SNAME.DataPropertyName = "NAME"
        Me.SNAME.HeaderText = "NAME"
        Me.SNAME.Name = "SNAME"
        Me.SNAME.ReadOnly = True
        Me.SNAME.Width = 200
        '
        'SZAIKO
        '
        Me.SZAIKO.DataPropertyName = "SZAIKO"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "#,##0"
        Me.SZAIKO.DefaultCellStyle = DataGridViewCellStyle14
        Me.SZAIKO.HeaderText = "SZAIKO"
        Me.SZAIKO.Name = "SZAIKO"
        Me.SZAIKO.ReadOnly = True
        Me.SZAIKO.Width = 80
        '
        'SIR
        '
        Me.SIR.DataPropertyName = "SIR"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "#,##0"
        Me.SIR.DefaultCellStyle = DataGridViewCellStyle15
        Me.SIR.HeaderText = "SIR"
        Me.SIR.Name = "SIR"
        Me.SIR.ReadOnly = True
        Me.SIR.Width = 80
        '
        'URIAGE
        '
        Me.URIAGE.DataPropertyName = "URIAGE"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "#,##0"
        Me.URIAGE.DefaultCellStyle = DataGridViewCellStyle16
        Me.URIAGE.HeaderText = "URIAGE"
        Me.URIAGE.Name = "URIAGE"
        Me.URIAGE.ReadOnly = True
        Me.URIAGE.Width = 80
        '
        'URIAGE_U
        '
        Me.URIAGE_U.DataPropertyName = "URIAGE_U"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "#,##0"
        Me.URIAGE_U.DefaultCellStyle = DataGridViewCellStyle17
        Me.URIAGE_U.HeaderText = "URIAGE_U"
        Me.URIAGE_U.Name = "URIAGE_U"
        Me.URIAGE_U.ReadOnly = True
        Me.URIAGE_U.Width = 80
        '
        'IDO
        '
        Me.IDO.DataPropertyName = "IDO"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "#,##0"
        Me.IDO.DefaultCellStyle = DataGridViewCellStyle18
        Me.IDO.HeaderText = "IDO"
        Me.IDO.Name = "IDO"
        Me.IDO.ReadOnly = True
        Me.IDO.Width = 80
        '
        'FURI
        '
        Me.FURI.DataPropertyName = "FURI"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,##0"
        Me.FURI.DefaultCellStyle = DataGridViewCellStyle2
        Me.FURI.HeaderText = "FURI"
        Me.FURI.Name = "FURI"
        Me.FURI.ReadOnly = True
        Me.FURI.Width = 80
        '
        'ROSU
        '
        Me.ROSU.DataPropertyName = "ROSU"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,##0"
        Me.ROSU.DefaultCellStyle = DataGridViewCellStyle3
        Me.ROSU.HeaderText = "ROSU"
        Me.ROSU.Name = "ROSU"
        Me.ROSU.ReadOnly = True
        Me.ROSU.Width = 80
        '
        'EZAIKO
        '
        Me.EZAIKO.DataPropertyName = "EZAIKO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "#,##0"
        Me.EZAIKO.DefaultCellStyle = DataGridViewCellStyle4
        Me.EZAIKO.HeaderText = "EZAIKO"
        Me.EZAIKO.Name = "EZAIKO"
        Me.EZAIKO.ReadOnly = True
        Me.EZAIKO.Width = 80
        '
        'SORI
        '
        Me.SORI.DataPropertyName = "SORI"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,##0"
        Me.SORI.DefaultCellStyle = DataGridViewCellStyle5
        Me.SORI.HeaderText = "SORI"
        Me.SORI.Name = "SORI"
        Me.SORI.ReadOnly = True
        Me.SORI.Width = 80
        '
        'BUNRI
        '
        Me.BUNRI.DataPropertyName = "BUNRI"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.BUNRI.DefaultCellStyle = DataGridViewCellStyle6
        Me.BUNRI.HeaderText = "BUNRI"
        Me.BUNRI.Name = "BUNRI"
        Me.BUNRI.ReadOnly = True
        Me.BUNRI.Width = 40
        '
        'BUMON
        '
        Me.BUMON.DataPropertyName = "BUMON"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.BUMON.DefaultCellStyle = DataGridViewCellStyle7
        Me.BUMON.HeaderText = "BUMON"
        Me.BUMON.Name = "BUMON"
        Me.BUMON.ReadOnly = True
        Me.BUMON.Width = 40
        '
        'SIIRE
        '
        Me.SIIRE.DataPropertyName = "SIIRE"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.SIIRE.DefaultCellStyle = DataGridViewCellStyle8
        Me.SIIRE.HeaderText = "SIIRE"
        Me.SIIRE.Name = "SIIRE"
        Me.SIIRE.ReadOnly = True
        Me.SIIRE.Width = 50
        '
        'MAKER
        '
        Me.MAKER.DataPropertyName = "MAKER"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.MAKER.DefaultCellStyle = DataGridViewCellStyle19
        Me.MAKER.HeaderText = "MAKER"
        Me.MAKER.Name = "MAKER"
        Me.MAKER.ReadOnly = True
        Me.MAKER.Width = 75
        '
        'TEIKA
        '
        Me.TEIKA.DataPropertyName = "TEIKA"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "#,##0"
        Me.TEIKA.DefaultCellStyle = DataGridViewCellStyle20
        Me.TEIKA.HeaderText = "TEIKA"
        Me.TEIKA.Name = "TEIKA"
        Me.TEIKA.ReadOnly = True
        Me.TEIKA.Width = 70
        '
        'UKIN
        '
        Me.UKIN.DataPropertyName = "UKIN"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "#,##0"
        Me.UKIN.DefaultCellStyle = DataGridViewCellStyle21
        Me.UKIN.HeaderText = "UKIN"
        Me.UKIN.Name = "UKIN"
        Me.UKIN.ReadOnly = True
        Me.UKIN.Width = 70
        '
        'DKIN
        '
        Me.DKIN.DataPropertyName = "DKIN"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "#,##0"
        Me.DKIN.DefaultCellStyle = DataGridViewCellStyle22
        Me.DKIN.HeaderText = "DKIN"
        Me.DKIN.Name = "DKIN"
        Me.DKIN.ReadOnly = True
        Me.DKIN.Width = 70
        '
        'FrmMT5141_表示
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1012, 723)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.CntHP)
        Me.KeyPreview = True
        Me.Name = "FrmMT5141_表示"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmMT5141_表示"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvMT5141表示, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvMT5141表示 As System.Windows.Forms.DataGridView
    Friend WithEvents TENPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EOSCD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SYOHN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SNAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SZAIKO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SIR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents URIAGE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents URIAGE_U As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FURI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ROSU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EZAIKO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SORI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BUNRI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BUMON As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SIIRE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MAKER As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TEIKA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UKIN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DKIN As System.Windows.Forms.DataGridViewTextBoxColumn


End Class
