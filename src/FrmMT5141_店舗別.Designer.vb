<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmMT5141_店舗別
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
            If Not components Is Nothing Then components.Dispose()
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle2 = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblDATE = New System.Windows.Forms.Label()
        Me.lblTENPO = New System.Windows.Forms.Label()
        Me.lbl店舗から = New System.Windows.Forms.Label()
        Me.lblTenpoNm_from = New System.Windows.Forms.Label()
        Me.lblTenpoNm_to = New System.Windows.Forms.Label()
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel()
        Me.lblBUNRI = New System.Windows.Forms.Label()
        Me.lblSyohn = New System.Windows.Forms.Label()
        Me.lblDate_from = New System.Windows.Forms.Label()
        Me.lblDate_to = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dgvMT5141店舗 = New System.Windows.Forms.DataGridView()
        Me.lblBunriNM = New System.Windows.Forms.Label()
        Me.lblSyohnNm = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblEosCD = New System.Windows.Forms.Label()
        Me.lblSyohnCD = New System.Windows.Forms.Label()
        Me.lblBumonCD = New System.Windows.Forms.Label()
        Me.lblBumonNm = New System.Windows.Forms.Label()
        Me.lblBumon = New System.Windows.Forms.Label()
        Me.lblTEIKAKin = New System.Windows.Forms.Label()
        Me.lblTEIKA = New System.Windows.Forms.Label()
        Me.lblMakerCD = New System.Windows.Forms.Label()
        Me.lblSiireCD = New System.Windows.Forms.Label()
        Me.lblBaikaKin = New System.Windows.Forms.Label()
        Me.lblGenkaKin = New System.Windows.Forms.Label()
        Me.lblBunriCD = New System.Windows.Forms.Label()
        Me.lblGenka = New System.Windows.Forms.Label()
        Me.lblBaika = New System.Windows.Forms.Label()
        Me.lblMakerNm = New System.Windows.Forms.Label()
        Me.lblMaker = New System.Windows.Forms.Label()
        Me.lblSiireNM = New System.Windows.Forms.Label()
        Me.lblSiire = New System.Windows.Forms.Label()
        Me.CntHP = New cntHaedPanel.cntHeadPanel()
        Me.lblTenpo_From = New System.Windows.Forms.Label()
        Me.lblTenpo_To = New System.Windows.Forms.Label()
        Me.TENPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TNAME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SZAIKO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SIIRE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.URIAGE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FURI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ROSU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EZAIKO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvMT5141店舗, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDATE
        '
        Me.lblDATE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDATE.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDATE.Location = New System.Drawing.Point(70, 94)
        Me.lblDATE.Name = "lblDATE"
        Me.lblDATE.Size = New System.Drawing.Size(88, 20)
        Me.lblDATE.TabIndex = 2
        Me.lblDATE.Text = "対象年月 :"
        Me.lblDATE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTENPO
        '
        Me.lblTENPO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTENPO.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTENPO.Location = New System.Drawing.Point(440, 94)
        Me.lblTENPO.Name = "lblTENPO"
        Me.lblTENPO.Size = New System.Drawing.Size(88, 20)
        Me.lblTENPO.TabIndex = 4
        Me.lblTENPO.Text = "店舗 :"
        Me.lblTENPO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl店舗から
        '
        Me.lbl店舗から.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗から.Location = New System.Drawing.Point(756, 94)
        Me.lbl店舗から.Name = "lbl店舗から"
        Me.lbl店舗から.Size = New System.Drawing.Size(22, 20)
        Me.lbl店舗から.TabIndex = 6
        Me.lbl店舗から.Text = "～"
        Me.lbl店舗から.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTenpoNm_from
        '
        Me.lblTenpoNm_from.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTenpoNm_from.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTenpoNm_from.Location = New System.Drawing.Point(598, 94)
        Me.lblTenpoNm_from.Name = "lblTenpoNm_from"
        Me.lblTenpoNm_from.Size = New System.Drawing.Size(156, 20)
        Me.lblTenpoNm_from.TabIndex = 8
        Me.lblTenpoNm_from.Text = "対象年月 :"
        Me.lblTenpoNm_from.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTenpoNm_to
        '
        Me.lblTenpoNm_to.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTenpoNm_to.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTenpoNm_to.Location = New System.Drawing.Point(848, 94)
        Me.lblTenpoNm_to.Name = "lblTenpoNm_to"
        Me.lblTenpoNm_to.Size = New System.Drawing.Size(156, 20)
        Me.lblTenpoNm_to.TabIndex = 9
        Me.lblTenpoNm_to.Text = "対象年月 :"
        Me.lblTenpoNm_to.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 620)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1016, 100)
        Me.CntFP.TabIndex = 11
        '
        'lblBUNRI
        '
        Me.lblBUNRI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBUNRI.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBUNRI.Location = New System.Drawing.Point(66, 32)
        Me.lblBUNRI.Name = "lblBUNRI"
        Me.lblBUNRI.Size = New System.Drawing.Size(68, 18)
        Me.lblBUNRI.TabIndex = 12
        Me.lblBUNRI.Text = "部門 :"
        Me.lblBUNRI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSyohn
        '
        Me.lblSyohn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyohn.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyohn.Location = New System.Drawing.Point(4, 12)
        Me.lblSyohn.Name = "lblSyohn"
        Me.lblSyohn.Size = New System.Drawing.Size(62, 20)
        Me.lblSyohn.TabIndex = 18
        Me.lblSyohn.Text = "商品 :"
        Me.lblSyohn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDate_from
        '
        Me.lblDate_from.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDate_from.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDate_from.Location = New System.Drawing.Point(160, 94)
        Me.lblDate_from.Name = "lblDate_from"
        Me.lblDate_from.Size = New System.Drawing.Size(120, 20)
        Me.lblDate_from.TabIndex = 22
        Me.lblDate_from.Text = "対象年月 :"
        Me.lblDate_from.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDate_to
        '
        Me.lblDate_to.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblDate_to.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDate_to.Location = New System.Drawing.Point(304, 94)
        Me.lblDate_to.Name = "lblDate_to"
        Me.lblDate_to.Size = New System.Drawing.Size(120, 20)
        Me.lblDate_to.TabIndex = 23
        Me.lblDate_to.Text = "対象年月 :"
        Me.lblDate_to.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(282, 94)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 20)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "～"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgvMT5141店舗)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 190)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1004, 428)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        '
        'dgvMT5141店舗
        '
        Me.dgvMT5141店舗.AllowUserToAddRows = False
        Me.dgvMT5141店舗.AllowUserToDeleteRows = False
        Me.dgvMT5141店舗.AllowUserToResizeColumns = False
        Me.dgvMT5141店舗.AllowUserToResizeRows = False
        Me.dgvMT5141店舗.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Blue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMT5141店舗.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMT5141店舗.ColumnHeadersHeight = 25
        Me.dgvMT5141店舗.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMT5141店舗.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TENPO, Me.TNAME, Me.SZAIKO, Me.SIIRE, Me.URIAGE, Me.IDO, Me.FURI, Me.ROSU, Me.EZAIKO})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvMT5141店舗.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvMT5141店舗.Location = New System.Drawing.Point(0, 12)
        Me.dgvMT5141店舗.MultiSelect = False
        Me.dgvMT5141店舗.Name = "dgvMT5141店舗"
        Me.dgvMT5141店舗.ReadOnly = True
        Me.dgvMT5141店舗.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMT5141店舗.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvMT5141店舗.RowHeadersVisible = False
        Me.dgvMT5141店舗.RowHeadersWidth = 60
        Me.dgvMT5141店舗.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMT5141店舗.RowTemplate.Height = 21
        Me.dgvMT5141店舗.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMT5141店舗.Size = New System.Drawing.Size(982, 408)
        Me.dgvMT5141店舗.TabIndex = 1
        '
        'lblBunriNM
        '
        Me.lblBunriNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblBunriNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBunriNM.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBunriNM.Location = New System.Drawing.Point(192, 32)
        Me.lblBunriNM.Name = "lblBunriNM"
        Me.lblBunriNM.Size = New System.Drawing.Size(286, 18)
        Me.lblBunriNM.TabIndex = 16
        Me.lblBunriNM.Text = "対象年月 :"
        Me.lblBunriNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyohnNm
        '
        Me.lblSyohnNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSyohnNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyohnNm.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyohnNm.Location = New System.Drawing.Point(296, 12)
        Me.lblSyohnNm.Name = "lblSyohnNm"
        Me.lblSyohnNm.Size = New System.Drawing.Size(338, 20)
        Me.lblSyohnNm.TabIndex = 20
        Me.lblSyohnNm.Text = "対象年月 :"
        Me.lblSyohnNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblEosCD)
        Me.GroupBox2.Controls.Add(Me.lblSyohnCD)
        Me.GroupBox2.Controls.Add(Me.lblBumonCD)
        Me.GroupBox2.Controls.Add(Me.lblBumonNm)
        Me.GroupBox2.Controls.Add(Me.lblBumon)
        Me.GroupBox2.Controls.Add(Me.lblTEIKAKin)
        Me.GroupBox2.Controls.Add(Me.lblTEIKA)
        Me.GroupBox2.Controls.Add(Me.lblMakerCD)
        Me.GroupBox2.Controls.Add(Me.lblSiireCD)
        Me.GroupBox2.Controls.Add(Me.lblBaikaKin)
        Me.GroupBox2.Controls.Add(Me.lblGenkaKin)
        Me.GroupBox2.Controls.Add(Me.lblBunriCD)
        Me.GroupBox2.Controls.Add(Me.lblGenka)
        Me.GroupBox2.Controls.Add(Me.lblBaika)
        Me.GroupBox2.Controls.Add(Me.lblMakerNm)
        Me.GroupBox2.Controls.Add(Me.lblMaker)
        Me.GroupBox2.Controls.Add(Me.lblSiireNM)
        Me.GroupBox2.Controls.Add(Me.lblSiire)
        Me.GroupBox2.Controls.Add(Me.lblSyohnNm)
        Me.GroupBox2.Controls.Add(Me.lblBunriNM)
        Me.GroupBox2.Controls.Add(Me.lblSyohn)
        Me.GroupBox2.Controls.Add(Me.lblBUNRI)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 116)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1006, 74)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        '
        'lblEosCD
        '
        Me.lblEosCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblEosCD.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblEosCD.Location = New System.Drawing.Point(190, 12)
        Me.lblEosCD.Name = "lblEosCD"
        Me.lblEosCD.Size = New System.Drawing.Size(106, 20)
        Me.lblEosCD.TabIndex = 52
        Me.lblEosCD.Text = "1234567890123"
        Me.lblEosCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSyohnCD
        '
        Me.lblSyohnCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyohnCD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSyohnCD.Location = New System.Drawing.Point(66, 12)
        Me.lblSyohnCD.Name = "lblSyohnCD"
        Me.lblSyohnCD.Size = New System.Drawing.Size(126, 20)
        Me.lblSyohnCD.TabIndex = 51
        Me.lblSyohnCD.Text = "1234567890123"
        Me.lblSyohnCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBumonCD
        '
        Me.lblBumonCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBumonCD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBumonCD.Location = New System.Drawing.Point(132, 50)
        Me.lblBumonCD.Name = "lblBumonCD"
        Me.lblBumonCD.Size = New System.Drawing.Size(60, 18)
        Me.lblBumonCD.TabIndex = 50
        Me.lblBumonCD.Text = "1234"
        Me.lblBumonCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBumonNm
        '
        Me.lblBumonNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblBumonNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBumonNm.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBumonNm.Location = New System.Drawing.Point(192, 50)
        Me.lblBumonNm.Name = "lblBumonNm"
        Me.lblBumonNm.Size = New System.Drawing.Size(286, 18)
        Me.lblBumonNm.TabIndex = 49
        Me.lblBumonNm.Text = "対象年月 :"
        Me.lblBumonNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBumon
        '
        Me.lblBumon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBumon.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBumon.Location = New System.Drawing.Point(66, 50)
        Me.lblBumon.Name = "lblBumon"
        Me.lblBumon.Size = New System.Drawing.Size(68, 18)
        Me.lblBumon.TabIndex = 48
        Me.lblBumon.Text = "部門 :"
        Me.lblBumon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTEIKAKin
        '
        Me.lblTEIKAKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTEIKAKin.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTEIKAKin.Location = New System.Drawing.Point(698, 14)
        Me.lblTEIKAKin.Name = "lblTEIKAKin"
        Me.lblTEIKAKin.Size = New System.Drawing.Size(60, 15)
        Me.lblTEIKAKin.TabIndex = 46
        Me.lblTEIKAKin.Text = "1234"
        Me.lblTEIKAKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTEIKA
        '
        Me.lblTEIKA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTEIKA.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTEIKA.Location = New System.Drawing.Point(638, 14)
        Me.lblTEIKA.Name = "lblTEIKA"
        Me.lblTEIKA.Size = New System.Drawing.Size(60, 15)
        Me.lblTEIKA.TabIndex = 45
        Me.lblTEIKA.Text = "原単価 :"
        Me.lblTEIKA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMakerCD
        '
        Me.lblMakerCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMakerCD.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMakerCD.Location = New System.Drawing.Point(582, 50)
        Me.lblMakerCD.Name = "lblMakerCD"
        Me.lblMakerCD.Size = New System.Drawing.Size(74, 18)
        Me.lblMakerCD.TabIndex = 44
        Me.lblMakerCD.Text = "123456789"
        Me.lblMakerCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSiireCD
        '
        Me.lblSiireCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSiireCD.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSiireCD.Location = New System.Drawing.Point(582, 32)
        Me.lblSiireCD.Name = "lblSiireCD"
        Me.lblSiireCD.Size = New System.Drawing.Size(74, 18)
        Me.lblSiireCD.TabIndex = 43
        Me.lblSiireCD.Text = "仕入先 :"
        Me.lblSiireCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBaikaKin
        '
        Me.lblBaikaKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaikaKin.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBaikaKin.Location = New System.Drawing.Point(818, 14)
        Me.lblBaikaKin.Name = "lblBaikaKin"
        Me.lblBaikaKin.Size = New System.Drawing.Size(60, 15)
        Me.lblBaikaKin.TabIndex = 40
        Me.lblBaikaKin.Text = "1234"
        Me.lblBaikaKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGenkaKin
        '
        Me.lblGenkaKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGenkaKin.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenkaKin.Location = New System.Drawing.Point(938, 14)
        Me.lblGenkaKin.Name = "lblGenkaKin"
        Me.lblGenkaKin.Size = New System.Drawing.Size(60, 15)
        Me.lblGenkaKin.TabIndex = 39
        Me.lblGenkaKin.Text = "1234"
        Me.lblGenkaKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBunriCD
        '
        Me.lblBunriCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBunriCD.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBunriCD.Location = New System.Drawing.Point(132, 32)
        Me.lblBunriCD.Name = "lblBunriCD"
        Me.lblBunriCD.Size = New System.Drawing.Size(60, 18)
        Me.lblBunriCD.TabIndex = 38
        Me.lblBunriCD.Text = "1234"
        Me.lblBunriCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGenka
        '
        Me.lblGenka.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGenka.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGenka.Location = New System.Drawing.Point(878, 14)
        Me.lblGenka.Name = "lblGenka"
        Me.lblGenka.Size = New System.Drawing.Size(60, 15)
        Me.lblGenka.TabIndex = 35
        Me.lblGenka.Text = "原単価 :"
        Me.lblGenka.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBaika
        '
        Me.lblBaika.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaika.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBaika.Location = New System.Drawing.Point(758, 14)
        Me.lblBaika.Name = "lblBaika"
        Me.lblBaika.Size = New System.Drawing.Size(60, 15)
        Me.lblBaika.TabIndex = 33
        Me.lblBaika.Text = "売単価 :"
        Me.lblBaika.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMakerNm
        '
        Me.lblMakerNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblMakerNm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMakerNm.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMakerNm.Location = New System.Drawing.Point(656, 50)
        Me.lblMakerNm.Name = "lblMakerNm"
        Me.lblMakerNm.Size = New System.Drawing.Size(284, 18)
        Me.lblMakerNm.TabIndex = 26
        Me.lblMakerNm.Text = "対象年月 :"
        Me.lblMakerNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMaker
        '
        Me.lblMaker.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMaker.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMaker.Location = New System.Drawing.Point(492, 50)
        Me.lblMaker.Name = "lblMaker"
        Me.lblMaker.Size = New System.Drawing.Size(90, 18)
        Me.lblMaker.TabIndex = 24
        Me.lblMaker.Text = "メーカー :"
        Me.lblMaker.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSiireNM
        '
        Me.lblSiireNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSiireNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSiireNM.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSiireNM.Location = New System.Drawing.Point(656, 32)
        Me.lblSiireNM.Name = "lblSiireNM"
        Me.lblSiireNM.Size = New System.Drawing.Size(284, 18)
        Me.lblSiireNM.TabIndex = 23
        Me.lblSiireNM.Text = "対象年月 :"
        Me.lblSiireNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSiire
        '
        Me.lblSiire.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSiire.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSiire.Location = New System.Drawing.Point(492, 32)
        Me.lblSiire.Name = "lblSiire"
        Me.lblSiire.Size = New System.Drawing.Size(90, 18)
        Me.lblSiire.TabIndex = 21
        Me.lblSiire.Text = "仕入先 :"
        Me.lblSiire.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, 0)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1008, 90)
        Me.CntHP.TabIndex = 10
        '
        'lblTenpo_From
        '
        Me.lblTenpo_From.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTenpo_From.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTenpo_From.Location = New System.Drawing.Point(530, 94)
        Me.lblTenpo_From.Name = "lblTenpo_From"
        Me.lblTenpo_From.Size = New System.Drawing.Size(66, 20)
        Me.lblTenpo_From.TabIndex = 27
        Me.lblTenpo_From.Text = "店舗 :"
        Me.lblTenpo_From.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTenpo_To
        '
        Me.lblTenpo_To.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.lblTenpo_To.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTenpo_To.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTenpo_To.Location = New System.Drawing.Point(780, 94)
        Me.lblTenpo_To.Name = "lblTenpo_To"
        Me.lblTenpo_To.Size = New System.Drawing.Size(66, 20)
        Me.lblTenpo_To.TabIndex = 28
        Me.lblTenpo_To.Text = "店舗 :"
        Me.lblTenpo_To.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TENPO
        '
        Me.TENPO.DataPropertyName = "TENPO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.Format = "####0"
        DataGridViewCellStyle5.NullValue = "0"
        Me.TENPO.DefaultCellStyle = DataGridViewCellStyle5
        Me.TENPO.HeaderText = "店舗番号"
        Me.TENPO.Name = "TENPO"
        Me.TENPO.ReadOnly = True
        Me.TENPO.Width = 65
        '
        'TNAME
        '
        Me.TNAME.DataPropertyName = "NAME"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TNAME.DefaultCellStyle = DataGridViewCellStyle6
        Me.TNAME.HeaderText = "店舗名称"
        Me.TNAME.Name = "TNAME"
        Me.TNAME.ReadOnly = True
        Me.TNAME.Width = 250
        '
        'SZAIKO
        '
        Me.SZAIKO.DataPropertyName = "SZAIKO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.Format = "###,###,##0"
        DataGridViewCellStyle7.NullValue = "0"
        Me.SZAIKO.DefaultCellStyle = DataGridViewCellStyle7
        Me.SZAIKO.HeaderText = "開始在庫"
        Me.SZAIKO.Name = "SZAIKO"
        Me.SZAIKO.ReadOnly = True
        Me.SZAIKO.Width = 94
        '
        'SIIRE
        '
        Me.SIIRE.DataPropertyName = "SIIRE"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.Format = "###,###,##0"
        DataGridViewCellStyle8.NullValue = "0"
        Me.SIIRE.DefaultCellStyle = DataGridViewCellStyle8
        Me.SIIRE.HeaderText = "仕入"
        Me.SIIRE.Name = "SIIRE"
        Me.SIIRE.ReadOnly = True
        Me.SIIRE.Width = 94
        '
        'URIAGE
        '
        Me.URIAGE.DataPropertyName = "URIAGE"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.Format = "###,###,##0"
        DataGridViewCellStyle9.NullValue = "0"
        Me.URIAGE.DefaultCellStyle = DataGridViewCellStyle9
        Me.URIAGE.HeaderText = "売上"
        Me.URIAGE.Name = "URIAGE"
        Me.URIAGE.ReadOnly = True
        Me.URIAGE.Width = 94
        '
        'IDO
        '
        Me.IDO.DataPropertyName = "IDO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.Format = "###,###,##0"
        DataGridViewCellStyle10.NullValue = "0"
        Me.IDO.DefaultCellStyle = DataGridViewCellStyle10
        Me.IDO.HeaderText = "移動"
        Me.IDO.Name = "IDO"
        Me.IDO.ReadOnly = True
        Me.IDO.Width = 94
        '
        'FURI
        '
        Me.FURI.DataPropertyName = "FURI"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle11.Format = "###,###,##0"
        DataGridViewCellStyle11.NullValue = "0"
        Me.FURI.DefaultCellStyle = DataGridViewCellStyle11
        Me.FURI.HeaderText = "振替"
        Me.FURI.Name = "FURI"
        Me.FURI.ReadOnly = True
        Me.FURI.Width = 94
        '
        'ROSU
        '
        Me.ROSU.DataPropertyName = "ROSU"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle12.Format = "###,###,##0"
        DataGridViewCellStyle12.NullValue = "0"
        Me.ROSU.DefaultCellStyle = DataGridViewCellStyle12
        Me.ROSU.HeaderText = "棚卸ロス"
        Me.ROSU.Name = "ROSU"
        Me.ROSU.ReadOnly = True
        Me.ROSU.Width = 94
        '
        'EZAIKO
        '
        Me.EZAIKO.DataPropertyName = "EZAIKO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.Format = "###,###,##0"
        DataGridViewCellStyle2.NullValue = "0"
        Me.EZAIKO.DefaultCellStyle = DataGridViewCellStyle2
        Me.EZAIKO.HeaderText = "現在庫"
        Me.EZAIKO.Name = "EZAIKO"
        Me.EZAIKO.ReadOnly = True
        Me.EZAIKO.Width = 94
        '
        'FrmMT5141_店舗別
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1003, 723)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblTenpo_To)
        Me.Controls.Add(Me.lblTenpo_From)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblDate_to)
        Me.Controls.Add(Me.lblDate_from)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.lblTenpoNm_to)
        Me.Controls.Add(Me.lblTenpoNm_from)
        Me.Controls.Add(Me.lbl店舗から)
        Me.Controls.Add(Me.lblTENPO)
        Me.Controls.Add(Me.lblDATE)
        Me.KeyPreview = True
        Me.Name = "FrmMT5141_店舗別"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmMT5141_店舗別"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvMT5141店舗, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDATE As System.Windows.Forms.Label
	Friend WithEvents lblTENPO As System.Windows.Forms.Label
	Friend WithEvents lbl店舗から As System.Windows.Forms.Label
	Friend WithEvents lblTenpoNm_from As System.Windows.Forms.Label
	Friend WithEvents lblTenpoNm_to As System.Windows.Forms.Label
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
	Friend WithEvents lblBUNRI As System.Windows.Forms.Label
	Friend WithEvents lblSyohn As System.Windows.Forms.Label
	Friend WithEvents lblDate_from As System.Windows.Forms.Label
	Friend WithEvents lblDate_to As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvMT5141店舗 As System.Windows.Forms.DataGridView
    Friend WithEvents lblBunriNM As System.Windows.Forms.Label
    Friend WithEvents lblSyohnNm As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblGenka As System.Windows.Forms.Label
    Friend WithEvents lblBaika As System.Windows.Forms.Label
    Friend WithEvents lblBunriCD As System.Windows.Forms.Label
    Friend WithEvents lblGenkaKin As System.Windows.Forms.Label
    Friend WithEvents lblBaikaKin As System.Windows.Forms.Label
    Friend WithEvents lblTEIKAKin As System.Windows.Forms.Label
    Friend WithEvents lblTEIKA As System.Windows.Forms.Label
    Friend WithEvents lblBumonCD As System.Windows.Forms.Label
    Friend WithEvents lblBumonNm As System.Windows.Forms.Label
    Friend WithEvents lblBumon As System.Windows.Forms.Label
    Friend WithEvents lblMakerCD As System.Windows.Forms.Label
    Friend WithEvents lblSiireCD As System.Windows.Forms.Label
    Friend WithEvents lblMakerNm As System.Windows.Forms.Label
    Friend WithEvents lblMaker As System.Windows.Forms.Label
    Friend WithEvents lblSiireNM As System.Windows.Forms.Label
    Friend WithEvents lblSiire As System.Windows.Forms.Label
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents lblTenpo_From As System.Windows.Forms.Label
    Friend WithEvents lblTenpo_To As System.Windows.Forms.Label
    Friend WithEvents lblSyohnCD As System.Windows.Forms.Label
    Friend WithEvents lblEosCD As System.Windows.Forms.Label
    Friend WithEvents TENPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TNAME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SZAIKO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SIIRE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents URIAGE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FURI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ROSU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EZAIKO As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region
End Class
