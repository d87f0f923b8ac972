Partial Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mFrmSK_DENP_GET))
        Me.lblTITLE = New System.Windows.Forms.Label()
        Me.pnlHead = New System.Windows.Forms.Panel()
        Me.txtHinban = New NnsTextBox.NnsTextBox()
        Me.lblHinban = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.cboTanto_F = New System.Windows.Forms.ComboBox()
        Me.cboCond1_F = New System.Windows.Forms.ComboBox()
        Me.cboTenpo_F = New System.Windows.Forms.ComboBox()
        Me.cboTanto_T = New System.Windows.Forms.ComboBox()
        Me.cboCond1_T = New System.Windows.Forms.ComboBox()
        Me.cboTenpo_T = New System.Windows.Forms.ComboBox()
        Me.txtSDate_F = New NnsTextBox.NnsTextBox()
        Me.txtHTNO_T = New NnsTextBox.NnsTextBox()
        Me.txtHTNO_F = New NnsTextBox.NnsTextBox()
        Me.cboKUBN_T = New System.Windows.Forms.ComboBox()
        Me.cboKUBN_F = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboDENP = New System.Windows.Forms.ComboBox()
        Me.lblTANTO_T_Nm = New System.Windows.Forms.Label()
        Me.txtTANTO_T = New NnsTextBox.NnsTextBox()
        Me.lblTANTO_F_Nm = New System.Windows.Forms.Label()
        Me.txtTANTO_F = New NnsTextBox.NnsTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblTANTO = New System.Windows.Forms.Label()
        Me.txtDENP_T = New NnsTextBox.NnsTextBox()
        Me.txtDENP_F = New NnsTextBox.NnsTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDENP = New System.Windows.Forms.Label()
        Me.lblCond1_T_Nm = New System.Windows.Forms.Label()
        Me.txtCond1_T = New NnsTextBox.NnsTextBox()
        Me.lblCond1_F_Nm = New System.Windows.Forms.Label()
        Me.txtCond1_F = New NnsTextBox.NnsTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblCond1 = New System.Windows.Forms.Label()
        Me.lblTENPO_T_Nm = New System.Windows.Forms.Label()
        Me.txtTenpo_T = New NnsTextBox.NnsTextBox()
        Me.lblTENPO_F_Nm = New System.Windows.Forms.Label()
        Me.txtTenpo_F = New NnsTextBox.NnsTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTENPO = New System.Windows.Forms.Label()
        Me.lbl_1 = New System.Windows.Forms.Label()
        Me.lblKUBN = New System.Windows.Forms.Label()
        Me.txtSDate_T = New NnsTextBox.NnsTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSDate = New System.Windows.Forms.Label()
        Me.txtDDate_T = New NnsTextBox.NnsTextBox()
        Me.txtDDate_F = New NnsTextBox.NnsTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblDDate = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CntFP = New cntFkeyPanel86.cntFkeyPanel86()
        Me.mrsDENP = New GrapeCity.Win.ElTabelle.MultiRowSheet()
        Me.pnlHead.SuspendLayout()
        CType(Me.mrsDENP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTITLE
        '
        Me.lblTITLE.BackColor = System.Drawing.Color.Blue
        Me.lblTITLE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTITLE.ForeColor = System.Drawing.Color.FloralWhite
        Me.lblTITLE.Location = New System.Drawing.Point(8, 4)
        Me.lblTITLE.Name = "lblTITLE"
        Me.lblTITLE.Size = New System.Drawing.Size(780, 28)
        Me.lblTITLE.TabIndex = 78
        Me.lblTITLE.Text = "伝票検索"
        Me.lblTITLE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHead
        '
        Me.pnlHead.AllowDrop = True
        Me.pnlHead.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlHead.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlHead.Controls.Add(Me.txtHinban)
        Me.pnlHead.Controls.Add(Me.lblHinban)
        Me.pnlHead.Controls.Add(Me.ComboBox2)
        Me.pnlHead.Controls.Add(Me.ComboBox1)
        Me.pnlHead.Controls.Add(Me.cboTanto_F)
        Me.pnlHead.Controls.Add(Me.cboCond1_F)
        Me.pnlHead.Controls.Add(Me.cboTenpo_F)
        Me.pnlHead.Controls.Add(Me.cboTanto_T)
        Me.pnlHead.Controls.Add(Me.cboCond1_T)
        Me.pnlHead.Controls.Add(Me.cboTenpo_T)
        Me.pnlHead.Controls.Add(Me.txtSDate_F)
        Me.pnlHead.Controls.Add(Me.txtHTNO_T)
        Me.pnlHead.Controls.Add(Me.txtHTNO_F)
        Me.pnlHead.Controls.Add(Me.cboKUBN_T)
        Me.pnlHead.Controls.Add(Me.cboKUBN_F)
        Me.pnlHead.Controls.Add(Me.Label1)
        Me.pnlHead.Controls.Add(Me.cboDENP)
        Me.pnlHead.Controls.Add(Me.lblTANTO_T_Nm)
        Me.pnlHead.Controls.Add(Me.txtTANTO_T)
        Me.pnlHead.Controls.Add(Me.lblTANTO_F_Nm)
        Me.pnlHead.Controls.Add(Me.txtTANTO_F)
        Me.pnlHead.Controls.Add(Me.Label9)
        Me.pnlHead.Controls.Add(Me.lblTANTO)
        Me.pnlHead.Controls.Add(Me.txtDENP_T)
        Me.pnlHead.Controls.Add(Me.txtDENP_F)
        Me.pnlHead.Controls.Add(Me.Label5)
        Me.pnlHead.Controls.Add(Me.lblDENP)
        Me.pnlHead.Controls.Add(Me.lblCond1_T_Nm)
        Me.pnlHead.Controls.Add(Me.txtCond1_T)
        Me.pnlHead.Controls.Add(Me.lblCond1_F_Nm)
        Me.pnlHead.Controls.Add(Me.txtCond1_F)
        Me.pnlHead.Controls.Add(Me.Label7)
        Me.pnlHead.Controls.Add(Me.lblCond1)
        Me.pnlHead.Controls.Add(Me.lblTENPO_T_Nm)
        Me.pnlHead.Controls.Add(Me.txtTenpo_T)
        Me.pnlHead.Controls.Add(Me.lblTENPO_F_Nm)
        Me.pnlHead.Controls.Add(Me.txtTenpo_F)
        Me.pnlHead.Controls.Add(Me.Label4)
        Me.pnlHead.Controls.Add(Me.lblTENPO)
        Me.pnlHead.Controls.Add(Me.lbl_1)
        Me.pnlHead.Controls.Add(Me.lblKUBN)
        Me.pnlHead.Controls.Add(Me.txtSDate_T)
        Me.pnlHead.Controls.Add(Me.Label3)
        Me.pnlHead.Controls.Add(Me.lblSDate)
        Me.pnlHead.Controls.Add(Me.txtDDate_T)
        Me.pnlHead.Controls.Add(Me.txtDDate_F)
        Me.pnlHead.Controls.Add(Me.Label2)
        Me.pnlHead.Controls.Add(Me.lblDDate)
        Me.pnlHead.Location = New System.Drawing.Point(4, 38)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(788, 154)
        Me.pnlHead.TabIndex = 94
        '
        'txtHinban
        '
        Me.txtHinban.AllowDrop = True
        Me.txtHinban.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHinban.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinban.Location = New System.Drawing.Point(604, 124)
        Me.txtHinban.MaxLength = 15
        Me.txtHinban.Name = "txtHinban"
        Me.txtHinban.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtHinban.NnsDecimal = 0
        Me.txtHinban.NnsDefault = ""
        Me.txtHinban.NnsErrValue = False
        Me.txtHinban.NnsExitCheck = True
        Me.txtHinban.NnsFormat = ""
        Me.txtHinban.NnsMaxByte = 15
        Me.txtHinban.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtHinban.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHinban.NnsMode = CType(0, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtHinban.NnsMsg = "桁数オーバーです"
        Me.txtHinban.NnsNextFocus = True
        Me.txtHinban.NnsOnlyChar = ""
        Me.txtHinban.NnsSelAll = True
        Me.txtHinban.Nnsﾏｲﾅｽ = False
        Me.txtHinban.Size = New System.Drawing.Size(170, 20)
        Me.txtHinban.TabIndex = 16
        Me.txtHinban.Tag = "7"
        '
        'lblHinban
        '
        Me.lblHinban.AllowDrop = True
        Me.lblHinban.BackColor = System.Drawing.Color.Silver
        Me.lblHinban.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHinban.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHinban.Location = New System.Drawing.Point(504, 124)
        Me.lblHinban.Name = "lblHinban"
        Me.lblHinban.Size = New System.Drawing.Size(100, 20)
        Me.lblHinban.TabIndex = 105
        Me.lblHinban.Text = "品番 :"
        Me.lblHinban.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Enabled = False
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(454, 124)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(20, 20)
        Me.ComboBox2.TabIndex = 104
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(304, 124)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(20, 20)
        Me.ComboBox1.TabIndex = 103
        '
        'cboTanto_F
        '
        Me.cboTanto_F.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTanto_F.FormattingEnabled = True
        Me.cboTanto_F.Location = New System.Drawing.Point(304, 101)
        Me.cboTanto_F.Name = "cboTanto_F"
        Me.cboTanto_F.Size = New System.Drawing.Size(20, 20)
        Me.cboTanto_F.TabIndex = 102
        '
        'cboCond1_F
        '
        Me.cboCond1_F.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCond1_F.FormattingEnabled = True
        Me.cboCond1_F.Location = New System.Drawing.Point(304, 80)
        Me.cboCond1_F.Name = "cboCond1_F"
        Me.cboCond1_F.Size = New System.Drawing.Size(20, 20)
        Me.cboCond1_F.TabIndex = 101
        '
        'cboTenpo_F
        '
        Me.cboTenpo_F.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTenpo_F.FormattingEnabled = True
        Me.cboTenpo_F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTenpo_F.Location = New System.Drawing.Point(304, 59)
        Me.cboTenpo_F.Name = "cboTenpo_F"
        Me.cboTenpo_F.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTenpo_F.Size = New System.Drawing.Size(20, 20)
        Me.cboTenpo_F.TabIndex = 100
        Me.cboTenpo_F.TabStop = False
        '
        'cboTanto_T
        '
        Me.cboTanto_T.AllowDrop = True
        Me.cboTanto_T.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTanto_T.FormattingEnabled = True
        Me.cboTanto_T.Location = New System.Drawing.Point(604, 101)
        Me.cboTanto_T.Name = "cboTanto_T"
        Me.cboTanto_T.Size = New System.Drawing.Size(20, 20)
        Me.cboTanto_T.TabIndex = 99
        '
        'cboCond1_T
        '
        Me.cboCond1_T.AllowDrop = True
        Me.cboCond1_T.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCond1_T.FormattingEnabled = True
        Me.cboCond1_T.Location = New System.Drawing.Point(604, 80)
        Me.cboCond1_T.Name = "cboCond1_T"
        Me.cboCond1_T.Size = New System.Drawing.Size(20, 20)
        Me.cboCond1_T.TabIndex = 98
        '
        'cboTenpo_T
        '
        Me.cboTenpo_T.AllowDrop = True
        Me.cboTenpo_T.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTenpo_T.FormattingEnabled = True
        Me.cboTenpo_T.Location = New System.Drawing.Point(604, 59)
        Me.cboTenpo_T.Name = "cboTenpo_T"
        Me.cboTenpo_T.Size = New System.Drawing.Size(20, 20)
        Me.cboTenpo_T.TabIndex = 97
        Me.cboTenpo_T.TabStop = False
        '
        'txtSDate_F
        '
        Me.txtSDate_F.AllowDrop = True
        Me.txtSDate_F.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSDate_F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSDate_F.Location = New System.Drawing.Point(204, 36)
        Me.txtSDate_F.Name = "txtSDate_F"
        Me.txtSDate_F.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtSDate_F.NnsDecimal = 0
        Me.txtSDate_F.NnsDefault = ""
        Me.txtSDate_F.NnsErrValue = False
        Me.txtSDate_F.NnsExitCheck = True
        Me.txtSDate_F.NnsFormat = ""
        Me.txtSDate_F.NnsMaxByte = 32767
        Me.txtSDate_F.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtSDate_F.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSDate_F.NnsMode = CType(2, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtSDate_F.NnsMsg = "日付エラーです。"
        Me.txtSDate_F.NnsNextFocus = True
        Me.txtSDate_F.NnsOnlyChar = ""
        Me.txtSDate_F.NnsSelAll = True
        Me.txtSDate_F.Nnsﾏｲﾅｽ = False
        Me.txtSDate_F.Size = New System.Drawing.Size(120, 20)
        Me.txtSDate_F.TabIndex = 4
        Me.txtSDate_F.Tag = "81"
        Me.txtSDate_F.Text = "0000/00/00"
        Me.txtSDate_F.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtHTNO_T
        '
        Me.txtHTNO_T.AllowDrop = True
        Me.txtHTNO_T.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHTNO_T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHTNO_T.Location = New System.Drawing.Point(696, 36)
        Me.txtHTNO_T.Name = "txtHTNO_T"
        Me.txtHTNO_T.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtHTNO_T.NnsDecimal = 0
        Me.txtHTNO_T.NnsDefault = ""
        Me.txtHTNO_T.NnsErrValue = False
        Me.txtHTNO_T.NnsExitCheck = True
        Me.txtHTNO_T.NnsFormat = ""
        Me.txtHTNO_T.NnsMaxByte = 4
        Me.txtHTNO_T.NnsMaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtHTNO_T.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHTNO_T.NnsMode = CType(1, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtHTNO_T.NnsMsg = "桁数エラーです。"
        Me.txtHTNO_T.NnsNextFocus = True
        Me.txtHTNO_T.NnsOnlyChar = ""
        Me.txtHTNO_T.NnsSelAll = True
        Me.txtHTNO_T.Nnsﾏｲﾅｽ = False
        Me.txtHTNO_T.Size = New System.Drawing.Size(76, 20)
        Me.txtHTNO_T.TabIndex = 7
        Me.txtHTNO_T.Tag = "84"
        Me.txtHTNO_T.Text = "9999"
        Me.txtHTNO_T.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHTNO_F
        '
        Me.txtHTNO_F.AllowDrop = True
        Me.txtHTNO_F.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHTNO_F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHTNO_F.Location = New System.Drawing.Point(584, 36)
        Me.txtHTNO_F.Name = "txtHTNO_F"
        Me.txtHTNO_F.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtHTNO_F.NnsDecimal = 0
        Me.txtHTNO_F.NnsDefault = ""
        Me.txtHTNO_F.NnsErrValue = False
        Me.txtHTNO_F.NnsExitCheck = True
        Me.txtHTNO_F.NnsFormat = ""
        Me.txtHTNO_F.NnsMaxByte = 4
        Me.txtHTNO_F.NnsMaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtHTNO_F.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHTNO_F.NnsMode = CType(1, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtHTNO_F.NnsMsg = "桁数エラーです。"
        Me.txtHTNO_F.NnsNextFocus = True
        Me.txtHTNO_F.NnsOnlyChar = ""
        Me.txtHTNO_F.NnsSelAll = True
        Me.txtHTNO_F.Nnsﾏｲﾅｽ = False
        Me.txtHTNO_F.Size = New System.Drawing.Size(80, 20)
        Me.txtHTNO_F.TabIndex = 6
        Me.txtHTNO_F.Tag = "73"
        Me.txtHTNO_F.Text = "0"
        Me.txtHTNO_F.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboKUBN_T
        '
        Me.cboKUBN_T.AllowDrop = True
        Me.cboKUBN_T.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKUBN_T.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKUBN_T.FormattingEnabled = True
        Me.cboKUBN_T.Items.AddRange(New Object() {"発注", "売上", "仕入", "移動(店間)", "移動(部門)", "移動(振替)"})
        Me.cboKUBN_T.Location = New System.Drawing.Point(352, 13)
        Me.cboKUBN_T.Name = "cboKUBN_T"
        Me.cboKUBN_T.Size = New System.Drawing.Size(124, 21)
        Me.cboKUBN_T.TabIndex = 3
        Me.cboKUBN_T.Tag = "0"
        '
        'cboKUBN_F
        '
        Me.cboKUBN_F.AllowDrop = True
        Me.cboKUBN_F.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKUBN_F.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKUBN_F.FormattingEnabled = True
        Me.cboKUBN_F.ItemHeight = 13
        Me.cboKUBN_F.Items.AddRange(New Object() {"発注", "売上", "仕入", "移動(店間)", "移動(部門)", "移動(振替)"})
        Me.cboKUBN_F.Location = New System.Drawing.Point(204, 13)
        Me.cboKUBN_F.Name = "cboKUBN_F"
        Me.cboKUBN_F.Size = New System.Drawing.Size(120, 21)
        Me.cboKUBN_F.TabIndex = 2
        Me.cboKUBN_F.Tag = "0"
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 23)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "伝票種別"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboDENP
        '
        Me.cboDENP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDENP.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboDENP.FormattingEnabled = True
        Me.cboDENP.Items.AddRange(New Object() {"発注", "売上", "仕入", "移動(出庫)", "移動(部門)", "移動(振－)", "移動(振＋)", "棚卸", "発注ﾌｧｲﾙ", "売掛入金", "買掛", "移動(入庫)"})
        Me.cboDENP.Location = New System.Drawing.Point(8, 36)
        Me.cboDENP.MaxDropDownItems = 12
        Me.cboDENP.Name = "cboDENP"
        Me.cboDENP.Size = New System.Drawing.Size(108, 23)
        Me.cboDENP.TabIndex = 1
        Me.cboDENP.Tag = "0"
        '
        'lblTANTO_T_Nm
        '
        Me.lblTANTO_T_Nm.AllowDrop = True
        Me.lblTANTO_T_Nm.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTANTO_T_Nm.AutoEllipsis = True
        Me.lblTANTO_T_Nm.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTANTO_T_Nm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTANTO_T_Nm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTANTO_T_Nm.Location = New System.Drawing.Point(624, 101)
        Me.lblTANTO_T_Nm.Name = "lblTANTO_T_Nm"
        Me.lblTANTO_T_Nm.Size = New System.Drawing.Size(150, 20)
        Me.lblTANTO_T_Nm.TabIndex = 68
        Me.lblTANTO_T_Nm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTANTO_T
        '
        Me.txtTANTO_T.AllowDrop = True
        Me.txtTANTO_T.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTANTO_T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTANTO_T.Location = New System.Drawing.Point(504, 101)
        Me.txtTANTO_T.MaxLength = 13
        Me.txtTANTO_T.Name = "txtTANTO_T"
        Me.txtTANTO_T.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtTANTO_T.NnsDecimal = 0
        Me.txtTANTO_T.NnsDefault = ""
        Me.txtTANTO_T.NnsErrValue = False
        Me.txtTANTO_T.NnsExitCheck = True
        Me.txtTANTO_T.NnsFormat = ""
        Me.txtTANTO_T.NnsMaxByte = 5
        Me.txtTANTO_T.NnsMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.txtTANTO_T.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTANTO_T.NnsMode = CType(1, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtTANTO_T.NnsMsg = "桁数オーバーです"
        Me.txtTANTO_T.NnsNextFocus = True
        Me.txtTANTO_T.NnsOnlyChar = ""
        Me.txtTANTO_T.NnsSelAll = True
        Me.txtTANTO_T.Nnsﾏｲﾅｽ = False
        Me.txtTANTO_T.Size = New System.Drawing.Size(100, 20)
        Me.txtTANTO_T.TabIndex = 13
        Me.txtTANTO_T.Tag = "6"
        Me.txtTANTO_T.Text = "9999999999999"
        Me.txtTANTO_T.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTANTO_F_Nm
        '
        Me.lblTANTO_F_Nm.AllowDrop = True
        Me.lblTANTO_F_Nm.AutoEllipsis = True
        Me.lblTANTO_F_Nm.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTANTO_F_Nm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTANTO_F_Nm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTANTO_F_Nm.Location = New System.Drawing.Point(324, 100)
        Me.lblTANTO_F_Nm.Name = "lblTANTO_F_Nm"
        Me.lblTANTO_F_Nm.Size = New System.Drawing.Size(150, 20)
        Me.lblTANTO_F_Nm.TabIndex = 67
        Me.lblTANTO_F_Nm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTANTO_F
        '
        Me.txtTANTO_F.AllowDrop = True
        Me.txtTANTO_F.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTANTO_F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTANTO_F.Location = New System.Drawing.Point(204, 101)
        Me.txtTANTO_F.MaxLength = 13
        Me.txtTANTO_F.Name = "txtTANTO_F"
        Me.txtTANTO_F.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtTANTO_F.NnsDecimal = 0
        Me.txtTANTO_F.NnsDefault = ""
        Me.txtTANTO_F.NnsErrValue = False
        Me.txtTANTO_F.NnsExitCheck = True
        Me.txtTANTO_F.NnsFormat = ""
        Me.txtTANTO_F.NnsMaxByte = 5
        Me.txtTANTO_F.NnsMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.txtTANTO_F.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTANTO_F.NnsMode = CType(1, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtTANTO_F.NnsMsg = "桁数オーバーです"
        Me.txtTANTO_F.NnsNextFocus = True
        Me.txtTANTO_F.NnsOnlyChar = ""
        Me.txtTANTO_F.NnsSelAll = True
        Me.txtTANTO_F.Nnsﾏｲﾅｽ = False
        Me.txtTANTO_F.Size = New System.Drawing.Size(100, 20)
        Me.txtTANTO_F.TabIndex = 12
        Me.txtTANTO_F.Tag = "5"
        Me.txtTANTO_F.Text = "0"
        Me.txtTANTO_F.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(476, 101)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(28, 20)
        Me.Label9.TabIndex = 66
        Me.Label9.Text = "～"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTANTO
        '
        Me.lblTANTO.BackColor = System.Drawing.Color.Silver
        Me.lblTANTO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTANTO.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTANTO.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTANTO.Location = New System.Drawing.Point(120, 101)
        Me.lblTANTO.Name = "lblTANTO"
        Me.lblTANTO.Size = New System.Drawing.Size(84, 20)
        Me.lblTANTO.TabIndex = 65
        Me.lblTANTO.Text = "担当者*:"
        Me.lblTANTO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDENP_T
        '
        Me.txtDENP_T.AllowDrop = True
        Me.txtDENP_T.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDENP_T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDENP_T.Location = New System.Drawing.Point(352, 124)
        Me.txtDENP_T.MaxLength = 8
        Me.txtDENP_T.Name = "txtDENP_T"
        Me.txtDENP_T.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtDENP_T.NnsDecimal = 0
        Me.txtDENP_T.NnsDefault = ""
        Me.txtDENP_T.NnsErrValue = False
        Me.txtDENP_T.NnsExitCheck = True
        Me.txtDENP_T.NnsFormat = ""
        Me.txtDENP_T.NnsMaxByte = 8
        Me.txtDENP_T.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtDENP_T.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDENP_T.NnsMode = CType(1, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtDENP_T.NnsMsg = "桁数オーバーです"
        Me.txtDENP_T.NnsNextFocus = True
        Me.txtDENP_T.NnsOnlyChar = ""
        Me.txtDENP_T.NnsSelAll = True
        Me.txtDENP_T.Nnsﾏｲﾅｽ = False
        Me.txtDENP_T.Size = New System.Drawing.Size(104, 20)
        Me.txtDENP_T.TabIndex = 15
        Me.txtDENP_T.Tag = "0"
        Me.txtDENP_T.Text = "9999999999"
        Me.txtDENP_T.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDENP_F
        '
        Me.txtDENP_F.AllowDrop = True
        Me.txtDENP_F.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDENP_F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDENP_F.Location = New System.Drawing.Point(204, 124)
        Me.txtDENP_F.MaxLength = 8
        Me.txtDENP_F.Name = "txtDENP_F"
        Me.txtDENP_F.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtDENP_F.NnsDecimal = 0
        Me.txtDENP_F.NnsDefault = ""
        Me.txtDENP_F.NnsErrValue = False
        Me.txtDENP_F.NnsExitCheck = True
        Me.txtDENP_F.NnsFormat = ""
        Me.txtDENP_F.NnsMaxByte = 8
        Me.txtDENP_F.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtDENP_F.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDENP_F.NnsMode = CType(1, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtDENP_F.NnsMsg = "桁数オーバーです"
        Me.txtDENP_F.NnsNextFocus = True
        Me.txtDENP_F.NnsOnlyChar = ""
        Me.txtDENP_F.NnsSelAll = True
        Me.txtDENP_F.Nnsﾏｲﾅｽ = False
        Me.txtDENP_F.Size = New System.Drawing.Size(100, 20)
        Me.txtDENP_F.TabIndex = 14
        Me.txtDENP_F.Tag = "0"
        Me.txtDENP_F.Text = "0"
        Me.txtDENP_F.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(324, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 20)
        Me.Label5.TabIndex = 62
        Me.Label5.Text = "～"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDENP
        '
        Me.lblDENP.BackColor = System.Drawing.Color.Silver
        Me.lblDENP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDENP.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDENP.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDENP.Location = New System.Drawing.Point(120, 124)
        Me.lblDENP.Name = "lblDENP"
        Me.lblDENP.Size = New System.Drawing.Size(84, 20)
        Me.lblDENP.TabIndex = 61
        Me.lblDENP.Text = "伝票番号 :"
        Me.lblDENP.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCond1_T_Nm
        '
        Me.lblCond1_T_Nm.AllowDrop = True
        Me.lblCond1_T_Nm.AutoEllipsis = True
        Me.lblCond1_T_Nm.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblCond1_T_Nm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCond1_T_Nm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCond1_T_Nm.Location = New System.Drawing.Point(624, 80)
        Me.lblCond1_T_Nm.Name = "lblCond1_T_Nm"
        Me.lblCond1_T_Nm.Size = New System.Drawing.Size(150, 20)
        Me.lblCond1_T_Nm.TabIndex = 60
        Me.lblCond1_T_Nm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCond1_T
        '
        Me.txtCond1_T.AllowDrop = True
        Me.txtCond1_T.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCond1_T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCond1_T.Location = New System.Drawing.Point(504, 80)
        Me.txtCond1_T.Name = "txtCond1_T"
        Me.txtCond1_T.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtCond1_T.NnsDecimal = 0
        Me.txtCond1_T.NnsDefault = ""
        Me.txtCond1_T.NnsErrValue = False
        Me.txtCond1_T.NnsExitCheck = True
        Me.txtCond1_T.NnsFormat = ""
        Me.txtCond1_T.NnsMaxByte = 32767
        Me.txtCond1_T.NnsMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.txtCond1_T.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCond1_T.NnsMode = CType(1, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtCond1_T.NnsMsg = "桁数オーバーです"
        Me.txtCond1_T.NnsNextFocus = True
        Me.txtCond1_T.NnsOnlyChar = ""
        Me.txtCond1_T.NnsSelAll = True
        Me.txtCond1_T.Nnsﾏｲﾅｽ = False
        Me.txtCond1_T.Size = New System.Drawing.Size(100, 20)
        Me.txtCond1_T.TabIndex = 11
        Me.txtCond1_T.Tag = "4"
        Me.txtCond1_T.Text = "99999999"
        Me.txtCond1_T.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCond1_F_Nm
        '
        Me.lblCond1_F_Nm.AllowDrop = True
        Me.lblCond1_F_Nm.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCond1_F_Nm.AutoEllipsis = True
        Me.lblCond1_F_Nm.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblCond1_F_Nm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCond1_F_Nm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCond1_F_Nm.Location = New System.Drawing.Point(324, 80)
        Me.lblCond1_F_Nm.Name = "lblCond1_F_Nm"
        Me.lblCond1_F_Nm.Size = New System.Drawing.Size(150, 20)
        Me.lblCond1_F_Nm.TabIndex = 59
        Me.lblCond1_F_Nm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCond1_F
        '
        Me.txtCond1_F.AllowDrop = True
        Me.txtCond1_F.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCond1_F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCond1_F.Location = New System.Drawing.Point(204, 80)
        Me.txtCond1_F.Name = "txtCond1_F"
        Me.txtCond1_F.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtCond1_F.NnsDecimal = 0
        Me.txtCond1_F.NnsDefault = ""
        Me.txtCond1_F.NnsErrValue = False
        Me.txtCond1_F.NnsExitCheck = True
        Me.txtCond1_F.NnsFormat = ""
        Me.txtCond1_F.NnsMaxByte = 32767
        Me.txtCond1_F.NnsMaxValue = New Decimal(New Integer() {1316134911, 2328, 0, 0})
        Me.txtCond1_F.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCond1_F.NnsMode = CType(1, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtCond1_F.NnsMsg = "桁数オーバーです"
        Me.txtCond1_F.NnsNextFocus = True
        Me.txtCond1_F.NnsOnlyChar = ""
        Me.txtCond1_F.NnsSelAll = True
        Me.txtCond1_F.Nnsﾏｲﾅｽ = False
        Me.txtCond1_F.Size = New System.Drawing.Size(100, 20)
        Me.txtCond1_F.TabIndex = 10
        Me.txtCond1_F.Tag = "3"
        Me.txtCond1_F.Text = "0"
        Me.txtCond1_F.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(476, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(28, 20)
        Me.Label7.TabIndex = 58
        Me.Label7.Text = "～"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCond1
        '
        Me.lblCond1.BackColor = System.Drawing.Color.Silver
        Me.lblCond1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCond1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCond1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCond1.Location = New System.Drawing.Point(120, 80)
        Me.lblCond1.Name = "lblCond1"
        Me.lblCond1.Size = New System.Drawing.Size(84, 20)
        Me.lblCond1.TabIndex = 57
        Me.lblCond1.Text = "その他*:"
        Me.lblCond1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTENPO_T_Nm
        '
        Me.lblTENPO_T_Nm.AllowDrop = True
        Me.lblTENPO_T_Nm.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblTENPO_T_Nm.AutoEllipsis = True
        Me.lblTENPO_T_Nm.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTENPO_T_Nm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTENPO_T_Nm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTENPO_T_Nm.Location = New System.Drawing.Point(624, 59)
        Me.lblTENPO_T_Nm.Name = "lblTENPO_T_Nm"
        Me.lblTENPO_T_Nm.Size = New System.Drawing.Size(150, 20)
        Me.lblTENPO_T_Nm.TabIndex = 56
        Me.lblTENPO_T_Nm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTenpo_T
        '
        Me.txtTenpo_T.AllowDrop = True
        Me.txtTenpo_T.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTenpo_T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTenpo_T.Location = New System.Drawing.Point(504, 59)
        Me.txtTenpo_T.MaxLength = 5
        Me.txtTenpo_T.Name = "txtTenpo_T"
        Me.txtTenpo_T.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtTenpo_T.NnsDecimal = 0
        Me.txtTenpo_T.NnsDefault = ""
        Me.txtTenpo_T.NnsErrValue = False
        Me.txtTenpo_T.NnsExitCheck = True
        Me.txtTenpo_T.NnsFormat = ""
        Me.txtTenpo_T.NnsMaxByte = 5
        Me.txtTenpo_T.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtTenpo_T.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTenpo_T.NnsMode = CType(1, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtTenpo_T.NnsMsg = "桁数オーバーです"
        Me.txtTenpo_T.NnsNextFocus = True
        Me.txtTenpo_T.NnsOnlyChar = ""
        Me.txtTenpo_T.NnsSelAll = True
        Me.txtTenpo_T.Nnsﾏｲﾅｽ = False
        Me.txtTenpo_T.Size = New System.Drawing.Size(100, 20)
        Me.txtTenpo_T.TabIndex = 9
        Me.txtTenpo_T.Tag = "2"
        Me.txtTenpo_T.Text = "99999"
        Me.txtTenpo_T.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTENPO_F_Nm
        '
        Me.lblTENPO_F_Nm.AllowDrop = True
        Me.lblTENPO_F_Nm.AutoEllipsis = True
        Me.lblTENPO_F_Nm.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTENPO_F_Nm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTENPO_F_Nm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTENPO_F_Nm.Location = New System.Drawing.Point(324, 59)
        Me.lblTENPO_F_Nm.Name = "lblTENPO_F_Nm"
        Me.lblTENPO_F_Nm.Size = New System.Drawing.Size(150, 20)
        Me.lblTENPO_F_Nm.TabIndex = 55
        Me.lblTENPO_F_Nm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTenpo_F
        '
        Me.txtTenpo_F.AllowDrop = True
        Me.txtTenpo_F.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTenpo_F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTenpo_F.Location = New System.Drawing.Point(204, 59)
        Me.txtTenpo_F.MaxLength = 5
        Me.txtTenpo_F.Name = "txtTenpo_F"
        Me.txtTenpo_F.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtTenpo_F.NnsDecimal = 0
        Me.txtTenpo_F.NnsDefault = ""
        Me.txtTenpo_F.NnsErrValue = False
        Me.txtTenpo_F.NnsExitCheck = True
        Me.txtTenpo_F.NnsFormat = ""
        Me.txtTenpo_F.NnsMaxByte = 5
        Me.txtTenpo_F.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtTenpo_F.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTenpo_F.NnsMode = CType(1, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtTenpo_F.NnsMsg = "桁数オーバーです"
        Me.txtTenpo_F.NnsNextFocus = True
        Me.txtTenpo_F.NnsOnlyChar = ""
        Me.txtTenpo_F.NnsSelAll = True
        Me.txtTenpo_F.Nnsﾏｲﾅｽ = False
        Me.txtTenpo_F.Size = New System.Drawing.Size(100, 20)
        Me.txtTenpo_F.TabIndex = 8
        Me.txtTenpo_F.Tag = "1"
        Me.txtTenpo_F.Text = "0"
        Me.txtTenpo_F.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(476, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 20)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "～"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTENPO
        '
        Me.lblTENPO.BackColor = System.Drawing.Color.Silver
        Me.lblTENPO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTENPO.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTENPO.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTENPO.Location = New System.Drawing.Point(120, 59)
        Me.lblTENPO.Name = "lblTENPO"
        Me.lblTENPO.Size = New System.Drawing.Size(84, 20)
        Me.lblTENPO.TabIndex = 53
        Me.lblTENPO.Text = "店舗*:"
        Me.lblTENPO.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_1
        '
        Me.lbl_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_1.Location = New System.Drawing.Point(324, 13)
        Me.lbl_1.Name = "lbl_1"
        Me.lbl_1.Size = New System.Drawing.Size(28, 21)
        Me.lbl_1.TabIndex = 50
        Me.lbl_1.Text = "～"
        Me.lbl_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKUBN
        '
        Me.lblKUBN.BackColor = System.Drawing.Color.Silver
        Me.lblKUBN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKUBN.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKUBN.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblKUBN.Location = New System.Drawing.Point(120, 13)
        Me.lblKUBN.Name = "lblKUBN"
        Me.lblKUBN.Size = New System.Drawing.Size(84, 21)
        Me.lblKUBN.TabIndex = 49
        Me.lblKUBN.Text = "伝票区分 :"
        Me.lblKUBN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSDate_T
        '
        Me.txtSDate_T.AllowDrop = True
        Me.txtSDate_T.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSDate_T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSDate_T.Location = New System.Drawing.Point(352, 36)
        Me.txtSDate_T.Name = "txtSDate_T"
        Me.txtSDate_T.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtSDate_T.NnsDecimal = 0
        Me.txtSDate_T.NnsDefault = ""
        Me.txtSDate_T.NnsErrValue = False
        Me.txtSDate_T.NnsExitCheck = True
        Me.txtSDate_T.NnsFormat = ""
        Me.txtSDate_T.NnsMaxByte = 32767
        Me.txtSDate_T.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtSDate_T.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtSDate_T.NnsMode = CType(2, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtSDate_T.NnsMsg = "日付エラーです。"
        Me.txtSDate_T.NnsNextFocus = True
        Me.txtSDate_T.NnsOnlyChar = ""
        Me.txtSDate_T.NnsSelAll = True
        Me.txtSDate_T.Nnsﾏｲﾅｽ = False
        Me.txtSDate_T.Size = New System.Drawing.Size(124, 20)
        Me.txtSDate_T.TabIndex = 5
        Me.txtSDate_T.Tag = "82"
        Me.txtSDate_T.Text = "9999/99/99"
        Me.txtSDate_T.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(324, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(28, 20)
        Me.Label3.TabIndex = 45
        Me.Label3.Text = "～"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSDate
        '
        Me.lblSDate.BackColor = System.Drawing.Color.Silver
        Me.lblSDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSDate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSDate.Location = New System.Drawing.Point(120, 36)
        Me.lblSDate.Name = "lblSDate"
        Me.lblSDate.Size = New System.Drawing.Size(84, 20)
        Me.lblSDate.TabIndex = 42
        Me.lblSDate.Text = "処理日付*:"
        Me.lblSDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDDate_T
        '
        Me.txtDDate_T.AllowDrop = True
        Me.txtDDate_T.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDDate_T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDDate_T.Location = New System.Drawing.Point(696, 35)
        Me.txtDDate_T.Name = "txtDDate_T"
        Me.txtDDate_T.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtDDate_T.NnsDecimal = 0
        Me.txtDDate_T.NnsDefault = ""
        Me.txtDDate_T.NnsErrValue = False
        Me.txtDDate_T.NnsExitCheck = True
        Me.txtDDate_T.NnsFormat = ""
        Me.txtDDate_T.NnsMaxByte = 32767
        Me.txtDDate_T.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtDDate_T.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDDate_T.NnsMode = CType(2, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtDDate_T.NnsMsg = "日付エラーです。"
        Me.txtDDate_T.NnsNextFocus = True
        Me.txtDDate_T.NnsOnlyChar = ""
        Me.txtDDate_T.NnsSelAll = True
        Me.txtDDate_T.Nnsﾏｲﾅｽ = False
        Me.txtDDate_T.Size = New System.Drawing.Size(76, 20)
        Me.txtDDate_T.TabIndex = 7
        Me.txtDDate_T.Tag = "84"
        Me.txtDDate_T.Text = "9999/99/99"
        Me.txtDDate_T.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDDate_F
        '
        Me.txtDDate_F.AllowDrop = True
        Me.txtDDate_F.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDDate_F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDDate_F.Location = New System.Drawing.Point(584, 36)
        Me.txtDDate_F.Name = "txtDDate_F"
        Me.txtDDate_F.NnsCharMode = CType(0, NnsTextBox.NnsTextBox.CHAR_MODE)
        Me.txtDDate_F.NnsDecimal = 0
        Me.txtDDate_F.NnsDefault = ""
        Me.txtDDate_F.NnsErrValue = False
        Me.txtDDate_F.NnsExitCheck = True
        Me.txtDDate_F.NnsFormat = ""
        Me.txtDDate_F.NnsMaxByte = 32767
        Me.txtDDate_F.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtDDate_F.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDDate_F.NnsMode = CType(2, NnsTextBox.NnsTextBox.USE_MODE)
        Me.txtDDate_F.NnsMsg = "日付エラーです。"
        Me.txtDDate_F.NnsNextFocus = True
        Me.txtDDate_F.NnsOnlyChar = ""
        Me.txtDDate_F.NnsSelAll = True
        Me.txtDDate_F.Nnsﾏｲﾅｽ = False
        Me.txtDDate_F.Size = New System.Drawing.Size(80, 20)
        Me.txtDDate_F.TabIndex = 6
        Me.txtDDate_F.Tag = "83"
        Me.txtDDate_F.Text = "0000/00/00"
        Me.txtDDate_F.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AllowDrop = True
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(664, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 20)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDDate
        '
        Me.lblDDate.AllowDrop = True
        Me.lblDDate.BackColor = System.Drawing.Color.Silver
        Me.lblDDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDDate.Location = New System.Drawing.Point(476, 36)
        Me.lblDDate.Name = "lblDDate"
        Me.lblDDate.Size = New System.Drawing.Size(108, 20)
        Me.lblDDate.TabIndex = 37
        Me.lblDDate.Text = "伝票日付*:"
        Me.lblDDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.Blue
        Me.Label6.Location = New System.Drawing.Point(514, 588)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(276, 13)
        Me.Label6.TabIndex = 71
        Me.Label6.Text = "↑ ↓  PgUp(現在へ) PgDn（過去へ)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(4, 604)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(788, 92)
        Me.CntFP.TabIndex = 95
        '
        'mrsDENP
        '
        Me.mrsDENP.ActiveBorder = New GrapeCity.Win.ElTabelle.BorderLine(System.Drawing.Color.Black, CType(12, GrapeCity.Win.ElTabelle.BorderLineStyle))
        Me.mrsDENP.AlternateMRowColor = True
        Me.mrsDENP.Data = CType(resources.GetObject("mrsDENP.Data"), GrapeCity.Win.ElTabelle.TemplateData)
        Me.mrsDENP.Location = New System.Drawing.Point(4, 196)
        Me.mrsDENP.MaxMRows = 0
        Me.mrsDENP.Name = "mrsDENP"
        Me.mrsDENP.ProcessTabKey = False
        Me.mrsDENP.RowFooters.MaxMFooters = 0
        Me.mrsDENP.RowHeaders.AllowResize = GrapeCity.Win.ElTabelle.DirectionMode.None
        Me.mrsDENP.RowHeaders.MaxMHeaders = 0
        Me.mrsDENP.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.mrsDENP.SelectionType = GrapeCity.Win.ElTabelle.SelectionType.Row
        Me.mrsDENP.Size = New System.Drawing.Size(788, 390)
        Me.mrsDENP.TabIndex = 0
        Me.mrsDENP.Text = "MultiRowSheet1"
        Me.mrsDENP.VScrollUnit = GrapeCity.Win.ElTabelle.VScrollUnit.Row
        '
        'mFrmSK_DENP_GET
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(797, 700)
        Me.ControlBox = False
        Me.Controls.Add(Me.mrsDENP)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.pnlHead)
        Me.Controls.Add(Me.lblTITLE)
        Me.Controls.Add(Me.Label6)
        Me.KeyPreview = True
        Me.Name = "mFrmSK_DENP_GET"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "伝票検索処理"
        Me.pnlHead.ResumeLayout(False)
        Me.pnlHead.PerformLayout()
        CType(Me.mrsDENP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
