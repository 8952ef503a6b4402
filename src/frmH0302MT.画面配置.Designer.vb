Partial Class frmH0302MT
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel()
        Me.CntHP = New cntHaedPanel.cntHeadPanel()
        Me.lbl処理区分 = New System.Windows.Forms.Label()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.btnDateIn = New System.Windows.Forms.Button()
        Me.chk原価変更 = New System.Windows.Forms.CheckBox()
        Me.lblTyouaiNM = New System.Windows.Forms.Label()
        Me.cboTyouai = New System.Windows.Forms.ComboBox()
        Me.txtTyouai = New NnsTextBox.NnsTextBox()
        Me.lblTyouaiCD = New System.Windows.Forms.Label()
        Me.chkTOKUBAI = New System.Windows.Forms.CheckBox()
        Me.cboTanto = New System.Windows.Forms.ComboBox()
        Me.cboSiire = New System.Windows.Forms.ComboBox()
        Me.cboTenpo = New System.Windows.Forms.ComboBox()
        Me.cboKUBUN = New System.Windows.Forms.ComboBox()
        Me.chkPrint = New System.Windows.Forms.CheckBox()
        Me.chkItaku = New System.Windows.Forms.CheckBox()
        Me.txtTanto = New NnsTextBox.NnsTextBox()
        Me.txtSiire = New NnsTextBox.NnsTextBox()
        Me.txtTenpo = New NnsTextBox.NnsTextBox()
        Me.lbl区分 = New System.Windows.Forms.Label()
        Me.lblSOUGAKU = New System.Windows.Forms.Label()
        Me.txtDenp = New NnsTextBox.NnsTextBox()
        Me.txtDDate = New NnsTextBox.NnsTextBox()
        Me.txtSDate = New NnsTextBox.NnsTextBox()
        Me.lblDenp = New System.Windows.Forms.Label()
        Me.lblDDate = New System.Windows.Forms.Label()
        Me.lblSDate = New System.Windows.Forms.Label()
        Me.lblBiko = New System.Windows.Forms.Label()
        Me.txtBiko = New NnsTextBox.NnsTextBox()
        Me.lblTantoNM = New System.Windows.Forms.Label()
        Me.lblSiireNM = New System.Windows.Forms.Label()
        Me.lblTenpoNM = New System.Windows.Forms.Label()
        Me.lblTantoCD = New System.Windows.Forms.Label()
        Me.lblSiireCD = New System.Windows.Forms.Label()
        Me.lblTenpoCD = New System.Windows.Forms.Label()
        Me.lblKOSU = New System.Windows.Forms.Label()
        Me.lblDKEI = New System.Windows.Forms.Label()
        Me.lblUKEI = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblTAX = New System.Windows.Forms.Label()
        Me.lblUNSOU = New System.Windows.Forms.Label()
        Me.lblNEBIK = New System.Windows.Forms.Label()
        Me.pnlTAIL = New System.Windows.Forms.Panel()
        Me.lbl消費税２ = New System.Windows.Forms.Label()
        Me.lbl消費税１ = New System.Windows.Forms.Label()
        Me.lbl税率２ = New System.Windows.Forms.Label()
        Me.lbl税率１ = New System.Windows.Forms.Label()
        Me.lblTitle消費税２ = New System.Windows.Forms.Label()
        Me.lblTitle消費税１ = New System.Windows.Forms.Label()
        Me.lblHDenp = New System.Windows.Forms.Label()
        Me.lblHDenpNM = New System.Windows.Forms.Label()
        Me.txtGoukei = New NnsTextBox.NnsTextBox()
        Me.lblTUkei = New System.Windows.Forms.Label()
        Me.lblTDkei = New System.Windows.Forms.Label()
        Me.lblTkosu = New System.Windows.Forms.Label()
        Me.txtNEBIK = New NnsTextBox.NnsTextBox()
        Me.txtUnsou = New NnsTextBox.NnsTextBox()
        Me.txtTAX = New NnsTextBox.NnsTextBox()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.lblPrnTitle = New System.Windows.Forms.Label()
        Me.pnl原価Date = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl原価DateEnd = New System.Windows.Forms.Label()
        Me.lbl原価DateStart = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl移動先店舗 = New System.Windows.Forms.Label()
        Me.mrsMeisai = New GrapeCity.Win.MultiRow.GcMultiRow()
        Me.Template_F03021 = New H0302NZ.Template_F0302()
        Me.pnlKey.SuspendLayout()
        Me.pnlTAIL.SuspendLayout()
        Me.pnl原価Date.SuspendLayout()
        CType(Me.mrsMeisai, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 616)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1012, 100)
        Me.CntFP.TabIndex = 4
        Me.CntFP.TabStop = False
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, -4)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1012, 96)
        Me.CntHP.TabIndex = 0
        Me.CntHP.TabStop = False
        '
        'lbl処理区分
        '
        Me.lbl処理区分.BackColor = System.Drawing.Color.LightGreen
        Me.lbl処理区分.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl処理区分.Font = New System.Drawing.Font("ＭＳ ゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl処理区分.Location = New System.Drawing.Point(4, 62)
        Me.lbl処理区分.Name = "lbl処理区分"
        Me.lbl処理区分.Size = New System.Drawing.Size(256, 28)
        Me.lbl処理区分.TabIndex = 0
        Me.lbl処理区分.Text = "処理区分"
        '
        'pnlKey
        '
        Me.pnlKey.BackColor = System.Drawing.SystemColors.Control
        Me.pnlKey.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlKey.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlKey.Controls.Add(Me.lbl移動先店舗)
        Me.pnlKey.Controls.Add(Me.btnDateIn)
        Me.pnlKey.Controls.Add(Me.chk原価変更)
        Me.pnlKey.Controls.Add(Me.lblTyouaiNM)
        Me.pnlKey.Controls.Add(Me.cboTyouai)
        Me.pnlKey.Controls.Add(Me.txtTyouai)
        Me.pnlKey.Controls.Add(Me.lblTyouaiCD)
        Me.pnlKey.Controls.Add(Me.chkTOKUBAI)
        Me.pnlKey.Controls.Add(Me.cboTanto)
        Me.pnlKey.Controls.Add(Me.cboSiire)
        Me.pnlKey.Controls.Add(Me.cboTenpo)
        Me.pnlKey.Controls.Add(Me.cboKUBUN)
        Me.pnlKey.Controls.Add(Me.chkPrint)
        Me.pnlKey.Controls.Add(Me.chkItaku)
        Me.pnlKey.Controls.Add(Me.txtTanto)
        Me.pnlKey.Controls.Add(Me.txtSiire)
        Me.pnlKey.Controls.Add(Me.txtTenpo)
        Me.pnlKey.Controls.Add(Me.lbl区分)
        Me.pnlKey.Controls.Add(Me.lblSOUGAKU)
        Me.pnlKey.Controls.Add(Me.txtDenp)
        Me.pnlKey.Controls.Add(Me.txtDDate)
        Me.pnlKey.Controls.Add(Me.txtSDate)
        Me.pnlKey.Controls.Add(Me.lblDenp)
        Me.pnlKey.Controls.Add(Me.lblDDate)
        Me.pnlKey.Controls.Add(Me.lblSDate)
        Me.pnlKey.Controls.Add(Me.lblBiko)
        Me.pnlKey.Controls.Add(Me.txtBiko)
        Me.pnlKey.Controls.Add(Me.lblTantoNM)
        Me.pnlKey.Controls.Add(Me.lblSiireNM)
        Me.pnlKey.Controls.Add(Me.lblTenpoNM)
        Me.pnlKey.Controls.Add(Me.lblTantoCD)
        Me.pnlKey.Controls.Add(Me.lblSiireCD)
        Me.pnlKey.Controls.Add(Me.lblTenpoCD)
        Me.pnlKey.Enabled = False
        Me.pnlKey.Location = New System.Drawing.Point(4, 96)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1004, 108)
        Me.pnlKey.TabIndex = 1
        Me.pnlKey.TabStop = True
        '
        'btnDateIn
        '
        Me.btnDateIn.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDateIn.Location = New System.Drawing.Point(704, 52)
        Me.btnDateIn.Name = "btnDateIn"
        Me.btnDateIn.Size = New System.Drawing.Size(75, 23)
        Me.btnDateIn.TabIndex = 30
        Me.btnDateIn.TabStop = False
        Me.btnDateIn.Text = "適用範囲"
        Me.btnDateIn.UseVisualStyleBackColor = True
        Me.btnDateIn.Visible = False
        '
        'chk原価変更
        '
        Me.chk原価変更.AutoSize = True
        Me.chk原価変更.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chk原価変更.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.chk原価変更.Location = New System.Drawing.Point(616, 54)
        Me.chk原価変更.Name = "chk原価変更"
        Me.chk原価変更.Size = New System.Drawing.Size(86, 19)
        Me.chk原価変更.TabIndex = 100
        Me.chk原価変更.TabStop = False
        Me.chk原価変更.Tag = "2"
        Me.chk原価変更.Text = "原価適用"
        Me.chk原価変更.UseVisualStyleBackColor = True
        Me.chk原価変更.Visible = False
        '
        'lblTyouaiNM
        '
        Me.lblTyouaiNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTyouaiNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTyouaiNM.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTyouaiNM.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTyouaiNM.Location = New System.Drawing.Point(600, 100)
        Me.lblTyouaiNM.Name = "lblTyouaiNM"
        Me.lblTyouaiNM.Size = New System.Drawing.Size(184, 21)
        Me.lblTyouaiNM.TabIndex = 28
        Me.lblTyouaiNM.Text = "123456789A123456789B"
        Me.lblTyouaiNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboTyouai
        '
        Me.cboTyouai.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboTyouai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyouai.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboTyouai.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTyouai.FormattingEnabled = True
        Me.cboTyouai.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTyouai.Items.AddRange(New Object() {" 01 仕入", " 02 返品", " 03 値引", " 04 現金仕入", " 05 現金返品"})
        Me.cboTyouai.Location = New System.Drawing.Point(580, 100)
        Me.cboTyouai.MaxDropDownItems = 10
        Me.cboTyouai.Name = "cboTyouai"
        Me.cboTyouai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTyouai.Size = New System.Drawing.Size(20, 21)
        Me.cboTyouai.TabIndex = 27
        Me.cboTyouai.TabStop = False
        Me.cboTyouai.Tag = "1"
        '
        'txtTyouai
        '
        Me.txtTyouai.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTyouai.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTyouai.Location = New System.Drawing.Point(508, 100)
        Me.txtTyouai.MaxLength = 6
        Me.txtTyouai.Name = "txtTyouai"
        Me.txtTyouai.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全てOK
        Me.txtTyouai.NnsDecimal = 0
        Me.txtTyouai.NnsDefault = "0"
        Me.txtTyouai.NnsErrValue = False
        Me.txtTyouai.NnsExitCheck = True
        Me.txtTyouai.NnsFormat = ""
        Me.txtTyouai.NnsMaxByte = 32767
        Me.txtTyouai.NnsMaxValue = CType(999999, Long)
        Me.txtTyouai.NnsMinValue = CType(0, Long)
        Me.txtTyouai.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtTyouai.NnsMsg = "入力の値が正しくありません"
        Me.txtTyouai.NnsNextFocus = True
        Me.txtTyouai.NnsOnlyChar = ""
        Me.txtTyouai.NnsSelAll = True
        Me.txtTyouai.Nnsﾏｲﾅｽ = False
        Me.txtTyouai.Size = New System.Drawing.Size(72, 22)
        Me.txtTyouai.TabIndex = 26
        Me.txtTyouai.Tag = "8"
        Me.txtTyouai.Text = "123456"
        Me.txtTyouai.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTyouaiCD
        '
        Me.lblTyouaiCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTyouaiCD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTyouaiCD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTyouaiCD.Location = New System.Drawing.Point(396, 100)
        Me.lblTyouaiCD.Name = "lblTyouaiCD"
        Me.lblTyouaiCD.Size = New System.Drawing.Size(112, 22)
        Me.lblTyouaiCD.TabIndex = 25
        Me.lblTyouaiCD.Text = "帳合先ｺｰﾄﾞ*:"
        Me.lblTyouaiCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkTOKUBAI
        '
        Me.chkTOKUBAI.AutoSize = True
        Me.chkTOKUBAI.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkTOKUBAI.Location = New System.Drawing.Point(76, 56)
        Me.chkTOKUBAI.Name = "chkTOKUBAI"
        Me.chkTOKUBAI.Size = New System.Drawing.Size(86, 19)
        Me.chkTOKUBAI.TabIndex = 24
        Me.chkTOKUBAI.Tag = "2"
        Me.chkTOKUBAI.Text = "特売仕入"
        Me.chkTOKUBAI.UseVisualStyleBackColor = True
        '
        'cboTanto
        '
        Me.cboTanto.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboTanto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTanto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboTanto.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTanto.FormattingEnabled = True
        Me.cboTanto.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTanto.Items.AddRange(New Object() {" 01 仕入", " 02 返品", " 03 値引", " 04 現金仕入", " 05 現金返品"})
        Me.cboTanto.Location = New System.Drawing.Point(360, 52)
        Me.cboTanto.MaxDropDownItems = 10
        Me.cboTanto.Name = "cboTanto"
        Me.cboTanto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTanto.Size = New System.Drawing.Size(20, 21)
        Me.cboTanto.TabIndex = 23
        Me.cboTanto.TabStop = False
        Me.cboTanto.Tag = "1"
        '
        'cboSiire
        '
        Me.cboSiire.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboSiire.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSiire.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboSiire.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboSiire.FormattingEnabled = True
        Me.cboSiire.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboSiire.Items.AddRange(New Object() {" 01 仕入", " 02 返品", " 03 値引", " 04 現金仕入", " 05 現金返品"})
        Me.cboSiire.Location = New System.Drawing.Point(360, 28)
        Me.cboSiire.MaxDropDownItems = 10
        Me.cboSiire.Name = "cboSiire"
        Me.cboSiire.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboSiire.Size = New System.Drawing.Size(20, 21)
        Me.cboSiire.TabIndex = 22
        Me.cboSiire.TabStop = False
        Me.cboSiire.Tag = "1"
        '
        'cboTenpo
        '
        Me.cboTenpo.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboTenpo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTenpo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboTenpo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTenpo.FormattingEnabled = True
        Me.cboTenpo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTenpo.Items.AddRange(New Object() {" 01 仕入", " 02 返品", " 03 値引", " 04 現金仕入", " 05 現金返品"})
        Me.cboTenpo.Location = New System.Drawing.Point(360, 4)
        Me.cboTenpo.MaxDropDownItems = 10
        Me.cboTenpo.Name = "cboTenpo"
        Me.cboTenpo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTenpo.Size = New System.Drawing.Size(20, 21)
        Me.cboTenpo.TabIndex = 21
        Me.cboTenpo.TabStop = False
        Me.cboTenpo.Tag = "1"
        '
        'cboKUBUN
        '
        Me.cboKUBUN.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboKUBUN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKUBUN.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboKUBUN.FormattingEnabled = True
        Me.cboKUBUN.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboKUBUN.Items.AddRange(New Object() {"01 仕入", "02 返品", "03 値引", "04 売変", "11 現金仕入", "12 現金返品"})
        Me.cboKUBUN.Location = New System.Drawing.Point(56, 4)
        Me.cboKUBUN.Name = "cboKUBUN"
        Me.cboKUBUN.Size = New System.Drawing.Size(116, 23)
        Me.cboKUBUN.TabIndex = 0
        Me.cboKUBUN.Tag = "1"
        '
        'chkPrint
        '
        Me.chkPrint.AutoSize = True
        Me.chkPrint.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkPrint.Location = New System.Drawing.Point(76, 80)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Size = New System.Drawing.Size(86, 19)
        Me.chkPrint.TabIndex = 2
        Me.chkPrint.Tag = "3"
        Me.chkPrint.Text = "伝票印刷"
        Me.chkPrint.UseVisualStyleBackColor = True
        '
        'chkItaku
        '
        Me.chkItaku.AutoSize = True
        Me.chkItaku.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkItaku.Location = New System.Drawing.Point(76, 32)
        Me.chkItaku.Name = "chkItaku"
        Me.chkItaku.Size = New System.Drawing.Size(86, 19)
        Me.chkItaku.TabIndex = 1
        Me.chkItaku.Tag = "2"
        Me.chkItaku.Text = "委託仕入"
        Me.chkItaku.UseVisualStyleBackColor = True
        '
        'txtTanto
        '
        Me.txtTanto.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTanto.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTanto.Location = New System.Drawing.Point(288, 52)
        Me.txtTanto.MaxLength = 7
        Me.txtTanto.Name = "txtTanto"
        Me.txtTanto.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全てOK
        Me.txtTanto.NnsDecimal = 0
        Me.txtTanto.NnsDefault = "0"
        Me.txtTanto.NnsErrValue = False
        Me.txtTanto.NnsExitCheck = True
        Me.txtTanto.NnsFormat = ""
        Me.txtTanto.NnsMaxByte = 32767
        Me.txtTanto.NnsMaxValue = CType(9999999, Long)
        Me.txtTanto.NnsMinValue = CType(0, Long)
        Me.txtTanto.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtTanto.NnsMsg = "入力の値が正しくありません"
        Me.txtTanto.NnsNextFocus = True
        Me.txtTanto.NnsOnlyChar = ""
        Me.txtTanto.NnsSelAll = True
        Me.txtTanto.Nnsﾏｲﾅｽ = False
        Me.txtTanto.Size = New System.Drawing.Size(72, 22)
        Me.txtTanto.TabIndex = 5
        Me.txtTanto.Tag = "6"
        Me.txtTanto.Text = "1234567"
        Me.txtTanto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSiire
        '
        Me.txtSiire.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSiire.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSiire.Location = New System.Drawing.Point(288, 28)
        Me.txtSiire.MaxLength = 6
        Me.txtSiire.Name = "txtSiire"
        Me.txtSiire.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全てOK
        Me.txtSiire.NnsDecimal = 0
        Me.txtSiire.NnsDefault = "0"
        Me.txtSiire.NnsErrValue = False
        Me.txtSiire.NnsExitCheck = True
        Me.txtSiire.NnsFormat = ""
        Me.txtSiire.NnsMaxByte = 32767
        Me.txtSiire.NnsMaxValue = CType(999999, Long)
        Me.txtSiire.NnsMinValue = CType(0, Long)
        Me.txtSiire.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtSiire.NnsMsg = "入力の値が正しくありません"
        Me.txtSiire.NnsNextFocus = True
        Me.txtSiire.NnsOnlyChar = ""
        Me.txtSiire.NnsSelAll = True
        Me.txtSiire.Nnsﾏｲﾅｽ = False
        Me.txtSiire.Size = New System.Drawing.Size(72, 22)
        Me.txtSiire.TabIndex = 4
        Me.txtSiire.Tag = "5"
        Me.txtSiire.Text = "123456"
        Me.txtSiire.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTenpo
        '
        Me.txtTenpo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTenpo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTenpo.Location = New System.Drawing.Point(288, 4)
        Me.txtTenpo.MaxLength = 5
        Me.txtTenpo.Name = "txtTenpo"
        Me.txtTenpo.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全てOK
        Me.txtTenpo.NnsDecimal = 0
        Me.txtTenpo.NnsDefault = "0"
        Me.txtTenpo.NnsErrValue = False
        Me.txtTenpo.NnsExitCheck = True
        Me.txtTenpo.NnsFormat = ""
        Me.txtTenpo.NnsMaxByte = 32767
        Me.txtTenpo.NnsMaxValue = CType(99999, Long)
        Me.txtTenpo.NnsMinValue = CType(0, Long)
        Me.txtTenpo.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtTenpo.NnsMsg = "入力の値が正しくありません"
        Me.txtTenpo.NnsNextFocus = True
        Me.txtTenpo.NnsOnlyChar = ""
        Me.txtTenpo.NnsSelAll = True
        Me.txtTenpo.Nnsﾏｲﾅｽ = False
        Me.txtTenpo.Size = New System.Drawing.Size(72, 22)
        Me.txtTenpo.TabIndex = 3
        Me.txtTenpo.Tag = "4"
        Me.txtTenpo.Text = "12345"
        Me.txtTenpo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl区分
        '
        Me.lbl区分.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl区分.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl区分.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl区分.Location = New System.Drawing.Point(8, 4)
        Me.lbl区分.Name = "lbl区分"
        Me.lbl区分.Size = New System.Drawing.Size(49, 22)
        Me.lbl区分.TabIndex = 16
        Me.lbl区分.Text = "区分:"
        Me.lbl区分.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSOUGAKU
        '
        Me.lblSOUGAKU.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSOUGAKU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSOUGAKU.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSOUGAKU.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSOUGAKU.Location = New System.Drawing.Point(704, 28)
        Me.lblSOUGAKU.Name = "lblSOUGAKU"
        Me.lblSOUGAKU.Size = New System.Drawing.Size(80, 20)
        Me.lblSOUGAKU.TabIndex = 14
        Me.lblSOUGAKU.Text = "123456"
        Me.lblSOUGAKU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSOUGAKU.Visible = False
        '
        'txtDenp
        '
        Me.txtDenp.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDenp.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDenp.Location = New System.Drawing.Point(896, 76)
        Me.txtDenp.MaxLength = 8
        Me.txtDenp.Name = "txtDenp"
        Me.txtDenp.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全てOK
        Me.txtDenp.NnsDecimal = 0
        Me.txtDenp.NnsDefault = ""
        Me.txtDenp.NnsErrValue = False
        Me.txtDenp.NnsExitCheck = True
        Me.txtDenp.NnsFormat = ""
        Me.txtDenp.NnsMaxByte = 32767
        Me.txtDenp.NnsMaxValue = CType(99999999, Long)
        Me.txtDenp.NnsMinValue = CType(1, Long)
        Me.txtDenp.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtDenp.NnsMsg = "伝票番号は １ ～ ９９９９９９９９ です"
        Me.txtDenp.NnsNextFocus = False
        Me.txtDenp.NnsOnlyChar = ""
        Me.txtDenp.NnsSelAll = True
        Me.txtDenp.Nnsﾏｲﾅｽ = False
        Me.txtDenp.Size = New System.Drawing.Size(100, 22)
        Me.txtDenp.TabIndex = 9
        Me.txtDenp.Tag = "11"
        Me.txtDenp.Text = "12345678"
        Me.txtDenp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDDate
        '
        Me.txtDDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDDate.Location = New System.Drawing.Point(896, 52)
        Me.txtDDate.MaxLength = 10
        Me.txtDDate.Name = "txtDDate"
        Me.txtDDate.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全てOK
        Me.txtDDate.NnsDecimal = 0
        Me.txtDDate.NnsDefault = ""
        Me.txtDDate.NnsErrValue = False
        Me.txtDDate.NnsExitCheck = True
        Me.txtDDate.NnsFormat = "0000/00/00"
        Me.txtDDate.NnsMaxByte = 32767
        Me.txtDDate.NnsMaxValue = CType(99999999, Long)
        Me.txtDDate.NnsMinValue = CType(1, Long)
        Me.txtDDate.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.日付
        Me.txtDDate.NnsMsg = "入力の日付が正しくありません"
        Me.txtDDate.NnsNextFocus = True
        Me.txtDDate.NnsOnlyChar = ""
        Me.txtDDate.NnsSelAll = True
        Me.txtDDate.Nnsﾏｲﾅｽ = False
        Me.txtDDate.Size = New System.Drawing.Size(100, 22)
        Me.txtDDate.TabIndex = 8
        Me.txtDDate.Tag = "10"
        Me.txtDDate.Text = "9999/99/99"
        Me.txtDDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSDate
        '
        Me.txtSDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSDate.Location = New System.Drawing.Point(896, 28)
        Me.txtSDate.MaxLength = 10
        Me.txtSDate.Name = "txtSDate"
        Me.txtSDate.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全てOK
        Me.txtSDate.NnsDecimal = 0
        Me.txtSDate.NnsDefault = ""
        Me.txtSDate.NnsErrValue = False
        Me.txtSDate.NnsExitCheck = True
        Me.txtSDate.NnsFormat = "0000/00/00"
        Me.txtSDate.NnsMaxByte = 32767
        Me.txtSDate.NnsMaxValue = CType(99999999, Long)
        Me.txtSDate.NnsMinValue = CType(1, Long)
        Me.txtSDate.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.日付
        Me.txtSDate.NnsMsg = "入力の日付が正しくありません"
        Me.txtSDate.NnsNextFocus = True
        Me.txtSDate.NnsOnlyChar = ""
        Me.txtSDate.NnsSelAll = True
        Me.txtSDate.Nnsﾏｲﾅｽ = False
        Me.txtSDate.Size = New System.Drawing.Size(100, 22)
        Me.txtSDate.TabIndex = 7
        Me.txtSDate.Tag = "9"
        Me.txtSDate.Text = "9999/99/99"
        Me.txtSDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDenp
        '
        Me.lblDenp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenp.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenp.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDenp.Location = New System.Drawing.Point(800, 76)
        Me.lblDenp.Name = "lblDenp"
        Me.lblDenp.Size = New System.Drawing.Size(96, 22)
        Me.lblDenp.TabIndex = 10
        Me.lblDenp.Text = "伝票番号:"
        Me.lblDenp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDDate
        '
        Me.lblDDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDDate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDDate.Location = New System.Drawing.Point(800, 52)
        Me.lblDDate.Name = "lblDDate"
        Me.lblDDate.Size = New System.Drawing.Size(96, 22)
        Me.lblDDate.TabIndex = 9
        Me.lblDDate.Text = "伝票日付:"
        Me.lblDDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSDate
        '
        Me.lblSDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSDate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSDate.Location = New System.Drawing.Point(800, 28)
        Me.lblSDate.Name = "lblSDate"
        Me.lblSDate.Size = New System.Drawing.Size(96, 22)
        Me.lblSDate.TabIndex = 8
        Me.lblSDate.Text = "処理日付:"
        Me.lblSDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBiko
        '
        Me.lblBiko.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBiko.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBiko.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBiko.Location = New System.Drawing.Point(176, 76)
        Me.lblBiko.Name = "lblBiko"
        Me.lblBiko.Size = New System.Drawing.Size(112, 22)
        Me.lblBiko.TabIndex = 7
        Me.lblBiko.Text = "備考 :"
        Me.lblBiko.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBiko
        '
        Me.txtBiko.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBiko.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBiko.Location = New System.Drawing.Point(288, 76)
        Me.txtBiko.MaxLength = 50
        Me.txtBiko.Name = "txtBiko"
        Me.txtBiko.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全てOK
        Me.txtBiko.NnsDecimal = 0
        Me.txtBiko.NnsDefault = ""
        Me.txtBiko.NnsErrValue = False
        Me.txtBiko.NnsExitCheck = True
        Me.txtBiko.NnsFormat = ""
        Me.txtBiko.NnsMaxByte = 50
        Me.txtBiko.NnsMaxValue = CType(99999999, Long)
        Me.txtBiko.NnsMinValue = CType(0, Long)
        Me.txtBiko.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.全モード
        Me.txtBiko.NnsMsg = ""
        Me.txtBiko.NnsNextFocus = True
        Me.txtBiko.NnsOnlyChar = ""
        Me.txtBiko.NnsSelAll = True
        Me.txtBiko.Nnsﾏｲﾅｽ = False
        Me.txtBiko.Size = New System.Drawing.Size(492, 22)
        Me.txtBiko.TabIndex = 6
        Me.txtBiko.Tag = "7"
        Me.txtBiko.Text = "1234567890"
        '
        'lblTantoNM
        '
        Me.lblTantoNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTantoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTantoNM.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTantoNM.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTantoNM.Location = New System.Drawing.Point(380, 52)
        Me.lblTantoNM.Name = "lblTantoNM"
        Me.lblTantoNM.Size = New System.Drawing.Size(184, 21)
        Me.lblTantoNM.TabIndex = 5
        Me.lblTantoNM.Text = "123456789A123456789B"
        Me.lblTantoNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSiireNM
        '
        Me.lblSiireNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSiireNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSiireNM.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSiireNM.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSiireNM.Location = New System.Drawing.Point(380, 28)
        Me.lblSiireNM.Name = "lblSiireNM"
        Me.lblSiireNM.Size = New System.Drawing.Size(320, 21)
        Me.lblSiireNM.TabIndex = 4
        Me.lblSiireNM.Text = "123456789A123456789B123456789C123456789D"
        Me.lblSiireNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTenpoNM
        '
        Me.lblTenpoNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTenpoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTenpoNM.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTenpoNM.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTenpoNM.Location = New System.Drawing.Point(380, 4)
        Me.lblTenpoNM.Name = "lblTenpoNM"
        Me.lblTenpoNM.Size = New System.Drawing.Size(184, 21)
        Me.lblTenpoNM.TabIndex = 3
        Me.lblTenpoNM.Text = "123456789A123456789B"
        Me.lblTenpoNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTantoCD
        '
        Me.lblTantoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTantoCD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTantoCD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTantoCD.Location = New System.Drawing.Point(176, 52)
        Me.lblTantoCD.Name = "lblTantoCD"
        Me.lblTantoCD.Size = New System.Drawing.Size(112, 22)
        Me.lblTantoCD.TabIndex = 2
        Me.lblTantoCD.Text = "担当者ｺｰﾄﾞ*:"
        Me.lblTantoCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSiireCD
        '
        Me.lblSiireCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSiireCD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSiireCD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSiireCD.Location = New System.Drawing.Point(176, 28)
        Me.lblSiireCD.Name = "lblSiireCD"
        Me.lblSiireCD.Size = New System.Drawing.Size(112, 22)
        Me.lblSiireCD.TabIndex = 1
        Me.lblSiireCD.Text = "仕入先ｺｰﾄﾞ*:"
        Me.lblSiireCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTenpoCD
        '
        Me.lblTenpoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTenpoCD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTenpoCD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTenpoCD.Location = New System.Drawing.Point(176, 4)
        Me.lblTenpoCD.Name = "lblTenpoCD"
        Me.lblTenpoCD.Size = New System.Drawing.Size(112, 22)
        Me.lblTenpoCD.TabIndex = 0
        Me.lblTenpoCD.Text = "店舗ｺｰﾄﾞ*:"
        Me.lblTenpoCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKOSU
        '
        Me.lblKOSU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKOSU.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKOSU.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblKOSU.Location = New System.Drawing.Point(236, 4)
        Me.lblKOSU.Name = "lblKOSU"
        Me.lblKOSU.Size = New System.Drawing.Size(100, 22)
        Me.lblKOSU.TabIndex = 9
        Me.lblKOSU.Text = "数量計"
        Me.lblKOSU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblDKEI
        '
        Me.lblDKEI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDKEI.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDKEI.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDKEI.Location = New System.Drawing.Point(476, 4)
        Me.lblDKEI.Name = "lblDKEI"
        Me.lblDKEI.Size = New System.Drawing.Size(100, 22)
        Me.lblDKEI.TabIndex = 10
        Me.lblDKEI.Text = "原価計"
        Me.lblDKEI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUKEI
        '
        Me.lblUKEI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUKEI.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUKEI.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUKEI.Location = New System.Drawing.Point(716, 4)
        Me.lblUKEI.Name = "lblUKEI"
        Me.lblUKEI.Size = New System.Drawing.Size(100, 22)
        Me.lblUKEI.TabIndex = 13
        Me.lblUKEI.Text = "売価計"
        Me.lblUKEI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotal
        '
        Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTotal.Location = New System.Drawing.Point(476, 52)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(100, 22)
        Me.lblTotal.TabIndex = 12
        Me.lblTotal.Text = "伝票合計"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTAX
        '
        Me.lblTAX.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTAX.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTAX.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTAX.Location = New System.Drawing.Point(476, 28)
        Me.lblTAX.Name = "lblTAX"
        Me.lblTAX.Size = New System.Drawing.Size(100, 22)
        Me.lblTAX.TabIndex = 11
        Me.lblTAX.Text = "消費税(外)"
        Me.lblTAX.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUNSOU
        '
        Me.lblUNSOU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUNSOU.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUNSOU.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUNSOU.Location = New System.Drawing.Point(84, 52)
        Me.lblUNSOU.Name = "lblUNSOU"
        Me.lblUNSOU.Size = New System.Drawing.Size(60, 22)
        Me.lblUNSOU.TabIndex = 7
        Me.lblUNSOU.Text = "運送費"
        Me.lblUNSOU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUNSOU.Visible = False
        '
        'lblNEBIK
        '
        Me.lblNEBIK.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNEBIK.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNEBIK.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNEBIK.Location = New System.Drawing.Point(280, 52)
        Me.lblNEBIK.Name = "lblNEBIK"
        Me.lblNEBIK.Size = New System.Drawing.Size(56, 22)
        Me.lblNEBIK.TabIndex = 8
        Me.lblNEBIK.Text = "値引"
        Me.lblNEBIK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNEBIK.Visible = False
        '
        'pnlTAIL
        '
        Me.pnlTAIL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlTAIL.Controls.Add(Me.lbl消費税２)
        Me.pnlTAIL.Controls.Add(Me.lbl消費税１)
        Me.pnlTAIL.Controls.Add(Me.lbl税率２)
        Me.pnlTAIL.Controls.Add(Me.lbl税率１)
        Me.pnlTAIL.Controls.Add(Me.lblTitle消費税２)
        Me.pnlTAIL.Controls.Add(Me.lblTitle消費税１)
        Me.pnlTAIL.Controls.Add(Me.lblHDenp)
        Me.pnlTAIL.Controls.Add(Me.lblHDenpNM)
        Me.pnlTAIL.Controls.Add(Me.txtGoukei)
        Me.pnlTAIL.Controls.Add(Me.lblTUkei)
        Me.pnlTAIL.Controls.Add(Me.lblTDkei)
        Me.pnlTAIL.Controls.Add(Me.lblTkosu)
        Me.pnlTAIL.Controls.Add(Me.lblNEBIK)
        Me.pnlTAIL.Controls.Add(Me.lblTAX)
        Me.pnlTAIL.Controls.Add(Me.txtNEBIK)
        Me.pnlTAIL.Controls.Add(Me.lblUNSOU)
        Me.pnlTAIL.Controls.Add(Me.txtUnsou)
        Me.pnlTAIL.Controls.Add(Me.lblTotal)
        Me.pnlTAIL.Controls.Add(Me.lblKOSU)
        Me.pnlTAIL.Controls.Add(Me.txtTAX)
        Me.pnlTAIL.Controls.Add(Me.lblDKEI)
        Me.pnlTAIL.Controls.Add(Me.lblUKEI)
        Me.pnlTAIL.Location = New System.Drawing.Point(4, 532)
        Me.pnlTAIL.Name = "pnlTAIL"
        Me.pnlTAIL.Size = New System.Drawing.Size(1004, 80)
        Me.pnlTAIL.TabIndex = 3
        '
        'lbl消費税２
        '
        Me.lbl消費税２.BackColor = System.Drawing.Color.White
        Me.lbl消費税２.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl消費税２.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl消費税２.Location = New System.Drawing.Point(816, 52)
        Me.lbl消費税２.Name = "lbl消費税２"
        Me.lbl消費税２.Size = New System.Drawing.Size(84, 20)
        Me.lbl消費税２.TabIndex = 27
        Me.lbl消費税２.Text = "1,456,789"
        Me.lbl消費税２.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl消費税２.Visible = False
        '
        'lbl消費税１
        '
        Me.lbl消費税１.BackColor = System.Drawing.Color.White
        Me.lbl消費税１.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl消費税１.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl消費税１.Location = New System.Drawing.Point(816, 32)
        Me.lbl消費税１.Name = "lbl消費税１"
        Me.lbl消費税１.Size = New System.Drawing.Size(84, 20)
        Me.lbl消費税１.TabIndex = 26
        Me.lbl消費税１.Text = "1,456,789"
        Me.lbl消費税１.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl消費税１.Visible = False
        '
        'lbl税率２
        '
        Me.lbl税率２.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl税率２.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl税率２.Location = New System.Drawing.Point(784, 52)
        Me.lbl税率２.Name = "lbl税率２"
        Me.lbl税率２.Size = New System.Drawing.Size(32, 20)
        Me.lbl税率２.TabIndex = 25
        Me.lbl税率２.Text = "8%"
        Me.lbl税率２.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl税率２.Visible = False
        '
        'lbl税率１
        '
        Me.lbl税率１.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl税率１.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl税率１.Location = New System.Drawing.Point(784, 32)
        Me.lbl税率１.Name = "lbl税率１"
        Me.lbl税率１.Size = New System.Drawing.Size(32, 20)
        Me.lbl税率１.TabIndex = 24
        Me.lbl税率１.Text = "10%"
        Me.lbl税率１.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl税率１.Visible = False
        '
        'lblTitle消費税２
        '
        Me.lblTitle消費税２.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle消費税２.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTitle消費税２.Location = New System.Drawing.Point(704, 52)
        Me.lblTitle消費税２.Name = "lblTitle消費税２"
        Me.lblTitle消費税２.Size = New System.Drawing.Size(80, 20)
        Me.lblTitle消費税２.TabIndex = 23
        Me.lblTitle消費税２.Text = "消費税（外）"
        Me.lblTitle消費税２.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTitle消費税２.Visible = False
        '
        'lblTitle消費税１
        '
        Me.lblTitle消費税１.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle消費税１.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTitle消費税１.Location = New System.Drawing.Point(704, 32)
        Me.lblTitle消費税１.Name = "lblTitle消費税１"
        Me.lblTitle消費税１.Size = New System.Drawing.Size(80, 20)
        Me.lblTitle消費税１.TabIndex = 22
        Me.lblTitle消費税１.Text = "消費税（外）"
        Me.lblTitle消費税１.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTitle消費税１.Visible = False
        '
        'lblHDenp
        '
        Me.lblHDenp.BackColor = System.Drawing.Color.White
        Me.lblHDenp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHDenp.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHDenp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblHDenp.Location = New System.Drawing.Point(112, 4)
        Me.lblHDenp.Name = "lblHDenp"
        Me.lblHDenp.Size = New System.Drawing.Size(104, 22)
        Me.lblHDenp.TabIndex = 15
        Me.lblHDenp.Text = "12345678 他"
        Me.lblHDenp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHDenp.Visible = False
        '
        'lblHDenpNM
        '
        Me.lblHDenpNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblHDenpNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHDenpNM.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHDenpNM.ForeColor = System.Drawing.Color.White
        Me.lblHDenpNM.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHDenpNM.Location = New System.Drawing.Point(4, 4)
        Me.lblHDenpNM.Name = "lblHDenpNM"
        Me.lblHDenpNM.Size = New System.Drawing.Size(108, 22)
        Me.lblHDenpNM.TabIndex = 14
        Me.lblHDenpNM.Text = "発注伝票番号"
        Me.lblHDenpNM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblHDenpNM.Visible = False
        '
        'txtGoukei
        '
        Me.txtGoukei.BackColor = System.Drawing.Color.White
        Me.txtGoukei.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtGoukei.Location = New System.Drawing.Point(576, 52)
        Me.txtGoukei.MaxLength = 9
        Me.txtGoukei.Name = "txtGoukei"
        Me.txtGoukei.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全てOK
        Me.txtGoukei.NnsDecimal = 0
        Me.txtGoukei.NnsDefault = "0"
        Me.txtGoukei.NnsErrValue = False
        Me.txtGoukei.NnsExitCheck = True
        Me.txtGoukei.NnsFormat = "###,###,##0"
        Me.txtGoukei.NnsMaxByte = 32767
        Me.txtGoukei.NnsMaxValue = CType(999999999, Long)
        Me.txtGoukei.NnsMinValue = CType(-999999999, Long)
        Me.txtGoukei.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtGoukei.NnsMsg = ""
        Me.txtGoukei.NnsNextFocus = False
        Me.txtGoukei.NnsOnlyChar = ""
        Me.txtGoukei.NnsSelAll = True
        Me.txtGoukei.Nnsﾏｲﾅｽ = True
        Me.txtGoukei.ReadOnly = True
        Me.txtGoukei.Size = New System.Drawing.Size(120, 22)
        Me.txtGoukei.TabIndex = 3
        Me.txtGoukei.Text = "9999,999,999"
        Me.txtGoukei.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTUkei
        '
        Me.lblTUkei.BackColor = System.Drawing.Color.White
        Me.lblTUkei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTUkei.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTUkei.Location = New System.Drawing.Point(816, 4)
        Me.lblTUkei.Name = "lblTUkei"
        Me.lblTUkei.Size = New System.Drawing.Size(120, 22)
        Me.lblTUkei.TabIndex = 6
        Me.lblTUkei.Text = "123,456,789"
        Me.lblTUkei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTDkei
        '
        Me.lblTDkei.BackColor = System.Drawing.Color.White
        Me.lblTDkei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTDkei.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTDkei.Location = New System.Drawing.Point(576, 4)
        Me.lblTDkei.Name = "lblTDkei"
        Me.lblTDkei.Size = New System.Drawing.Size(120, 22)
        Me.lblTDkei.TabIndex = 5
        Me.lblTDkei.Text = "123,456,789"
        Me.lblTDkei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTkosu
        '
        Me.lblTkosu.BackColor = System.Drawing.Color.White
        Me.lblTkosu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTkosu.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTkosu.Location = New System.Drawing.Point(336, 4)
        Me.lblTkosu.Name = "lblTkosu"
        Me.lblTkosu.Size = New System.Drawing.Size(120, 22)
        Me.lblTkosu.TabIndex = 4
        Me.lblTkosu.Text = "123,456,789"
        Me.lblTkosu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNEBIK
        '
        Me.txtNEBIK.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtNEBIK.ForeColor = System.Drawing.Color.Red
        Me.txtNEBIK.Location = New System.Drawing.Point(336, 52)
        Me.txtNEBIK.MaxLength = 9
        Me.txtNEBIK.Name = "txtNEBIK"
        Me.txtNEBIK.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全てOK
        Me.txtNEBIK.NnsDecimal = 0
        Me.txtNEBIK.NnsDefault = "0"
        Me.txtNEBIK.NnsErrValue = False
        Me.txtNEBIK.NnsExitCheck = True
        Me.txtNEBIK.NnsFormat = "###,###,##0"
        Me.txtNEBIK.NnsMaxByte = 32767
        Me.txtNEBIK.NnsMaxValue = CType(999999999, Long)
        Me.txtNEBIK.NnsMinValue = CType(-999999999, Long)
        Me.txtNEBIK.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtNEBIK.NnsMsg = ""
        Me.txtNEBIK.NnsNextFocus = True
        Me.txtNEBIK.NnsOnlyChar = ""
        Me.txtNEBIK.NnsSelAll = True
        Me.txtNEBIK.Nnsﾏｲﾅｽ = False
        Me.txtNEBIK.Size = New System.Drawing.Size(120, 22)
        Me.txtNEBIK.TabIndex = 1
        Me.txtNEBIK.Text = "9999,999,999"
        Me.txtNEBIK.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNEBIK.Visible = False
        '
        'txtUnsou
        '
        Me.txtUnsou.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUnsou.Location = New System.Drawing.Point(144, 52)
        Me.txtUnsou.MaxLength = 7
        Me.txtUnsou.Name = "txtUnsou"
        Me.txtUnsou.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全てOK
        Me.txtUnsou.NnsDecimal = 0
        Me.txtUnsou.NnsDefault = "0"
        Me.txtUnsou.NnsErrValue = False
        Me.txtUnsou.NnsExitCheck = True
        Me.txtUnsou.NnsFormat = "###,###,##0"
        Me.txtUnsou.NnsMaxByte = 32767
        Me.txtUnsou.NnsMaxValue = CType(9999999, Long)
        Me.txtUnsou.NnsMinValue = CType(-9999999, Long)
        Me.txtUnsou.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtUnsou.NnsMsg = ""
        Me.txtUnsou.NnsNextFocus = True
        Me.txtUnsou.NnsOnlyChar = ""
        Me.txtUnsou.NnsSelAll = True
        Me.txtUnsou.Nnsﾏｲﾅｽ = False
        Me.txtUnsou.Size = New System.Drawing.Size(120, 22)
        Me.txtUnsou.TabIndex = 0
        Me.txtUnsou.Text = "9999,999,999"
        Me.txtUnsou.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtUnsou.Visible = False
        '
        'txtTAX
        '
        Me.txtTAX.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTAX.Location = New System.Drawing.Point(576, 28)
        Me.txtTAX.Name = "txtTAX"
        Me.txtTAX.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.全てOK
        Me.txtTAX.NnsDecimal = 0
        Me.txtTAX.NnsDefault = ""
        Me.txtTAX.NnsErrValue = False
        Me.txtTAX.NnsExitCheck = True
        Me.txtTAX.NnsFormat = "###,###,##0"
        Me.txtTAX.NnsMaxByte = 32767
        Me.txtTAX.NnsMaxValue = CType(99999999, Long)
        Me.txtTAX.NnsMinValue = CType(-99999999, Long)
        Me.txtTAX.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtTAX.NnsMsg = ""
        Me.txtTAX.NnsNextFocus = True
        Me.txtTAX.NnsOnlyChar = ""
        Me.txtTAX.NnsSelAll = True
        Me.txtTAX.Nnsﾏｲﾅｽ = True
        Me.txtTAX.Size = New System.Drawing.Size(120, 22)
        Me.txtTAX.TabIndex = 2
        Me.txtTAX.TabStop = False
        Me.txtTAX.Text = "9999,999,999"
        Me.txtTAX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.LightGreen
        Me.lblPrinter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrinter.Location = New System.Drawing.Point(68, 44)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(192, 16)
        Me.lblPrinter.TabIndex = 28
        Me.lblPrinter.Text = "NowPrinterName"
        '
        'lblPrnTitle
        '
        Me.lblPrnTitle.BackColor = System.Drawing.Color.LightGreen
        Me.lblPrnTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPrnTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrnTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrnTitle.Location = New System.Drawing.Point(8, 44)
        Me.lblPrnTitle.Name = "lblPrnTitle"
        Me.lblPrnTitle.Size = New System.Drawing.Size(68, 16)
        Me.lblPrnTitle.TabIndex = 29
        Me.lblPrnTitle.Text = "ﾌﾟﾘﾝﾀｰ:"
        '
        'pnl原価Date
        '
        Me.pnl原価Date.BackColor = System.Drawing.Color.LightGreen
        Me.pnl原価Date.Controls.Add(Me.Label2)
        Me.pnl原価Date.Controls.Add(Me.lbl原価DateEnd)
        Me.pnl原価Date.Controls.Add(Me.lbl原価DateStart)
        Me.pnl原価Date.Controls.Add(Me.Label3)
        Me.pnl原価Date.Location = New System.Drawing.Point(520, 70)
        Me.pnl原価Date.Name = "pnl原価Date"
        Me.pnl原価Date.Size = New System.Drawing.Size(328, 22)
        Me.pnl原価Date.TabIndex = 31
        Me.pnl原価Date.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(4, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 15)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "原価適用："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbl原価DateEnd
        '
        Me.lbl原価DateEnd.BackColor = System.Drawing.Color.Transparent
        Me.lbl原価DateEnd.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl原価DateEnd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbl原価DateEnd.Location = New System.Drawing.Point(224, 4)
        Me.lbl原価DateEnd.Name = "lbl原価DateEnd"
        Me.lbl原価DateEnd.Size = New System.Drawing.Size(100, 16)
        Me.lbl原価DateEnd.TabIndex = 34
        Me.lbl原価DateEnd.Text = "2010/11/01"
        Me.lbl原価DateEnd.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbl原価DateStart
        '
        Me.lbl原価DateStart.BackColor = System.Drawing.Color.Transparent
        Me.lbl原価DateStart.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl原価DateStart.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbl原価DateStart.Location = New System.Drawing.Point(96, 4)
        Me.lbl原価DateStart.Name = "lbl原価DateStart"
        Me.lbl原価DateStart.Size = New System.Drawing.Size(100, 16)
        Me.lbl原価DateStart.TabIndex = 33
        Me.lbl原価DateStart.Text = "2010/11/01"
        Me.lbl原価DateStart.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(196, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(23, 15)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "～"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbl移動先店舗
        '
        Me.lbl移動先店舗.BackColor = System.Drawing.Color.White
        Me.lbl移動先店舗.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl移動先店舗.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl移動先店舗.ForeColor = System.Drawing.Color.Red
        Me.lbl移動先店舗.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl移動先店舗.Location = New System.Drawing.Point(568, 4)
        Me.lbl移動先店舗.Name = "lbl移動先店舗"
        Me.lbl移動先店舗.Size = New System.Drawing.Size(132, 22)
        Me.lbl移動先店舗.TabIndex = 101
        Me.lbl移動先店舗.Text = "店舗 11 へ移動"
        Me.lbl移動先店舗.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl移動先店舗.Visible = False
        '
        'mrsMeisai
        '
        Me.mrsMeisai.AllowUserToAddRows = False
        Me.mrsMeisai.AllowUserToDeleteRows = False
        Me.mrsMeisai.AllowUserToResize = False
        Me.mrsMeisai.AllowUserToZoom = False
        Me.mrsMeisai.EditMode = GrapeCity.Win.MultiRow.EditMode.EditOnEnter
        Me.mrsMeisai.Location = New System.Drawing.Point(4, 204)
        Me.mrsMeisai.Name = "mrsMeisai"
        Me.mrsMeisai.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.mrsMeisai.Size = New System.Drawing.Size(1004, 328)
        Me.mrsMeisai.TabIndex = 57
        Me.mrsMeisai.Template = Me.Template_F03021
        Me.mrsMeisai.Text = "GcMultiRow1"
        '
        'frmH0302MT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1013, 713)
        Me.ControlBox = False
        Me.Controls.Add(Me.mrsMeisai)
        Me.Controls.Add(Me.pnl原価Date)
        Me.Controls.Add(Me.lblPrinter)
        Me.Controls.Add(Me.lblPrnTitle)
        Me.Controls.Add(Me.lbl処理区分)
        Me.Controls.Add(Me.pnlKey)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.pnlTAIL)
        Me.KeyPreview = True
        Me.Name = "frmH0302MT"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "F0302MT仕入伝票入力"
        Me.pnlKey.ResumeLayout(False)
        Me.pnlKey.PerformLayout()
        Me.pnlTAIL.ResumeLayout(False)
        Me.pnlTAIL.PerformLayout()
        Me.pnl原価Date.ResumeLayout(False)
        Me.pnl原価Date.PerformLayout()
        CType(Me.mrsMeisai, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
