<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmH0301MT
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel()
        Me.CntHP = New cntHaedPanel.cntHeadPanel()
        Me.lblPrnTitle = New System.Windows.Forms.Label()
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.mrsMeisai = New GrapeCity.Win.MultiRow.GcMultiRow()
        Me.Template_F03011 = New H0302NZ.Template_F0301()
        Me.lbl区分 = New System.Windows.Forms.Label()
        Me.cboKUBUN = New System.Windows.Forms.ComboBox()
        Me.chkItaku = New System.Windows.Forms.CheckBox()
        Me.chkTOKUBAI = New System.Windows.Forms.CheckBox()
        Me.chkPrint = New System.Windows.Forms.CheckBox()
        Me.lblHDenpCD = New System.Windows.Forms.Label()
        Me.lblHDenp = New System.Windows.Forms.Label()
        Me.lblTenpoCD = New System.Windows.Forms.Label()
        Me.txtTenpo = New NnsTextBox.NnsTextBox()
        Me.lblTenpoNM = New System.Windows.Forms.Label()
        Me.lblSiireCD = New System.Windows.Forms.Label()
        Me.txtSiire = New NnsTextBox.NnsTextBox()
        Me.lblSiireNM = New System.Windows.Forms.Label()
        Me.lblTantoCD = New System.Windows.Forms.Label()
        Me.txtTanto = New NnsTextBox.NnsTextBox()
        Me.lblTantoNM = New System.Windows.Forms.Label()
        Me.lblTyouaiCD = New System.Windows.Forms.Label()
        Me.txtTyouai = New NnsTextBox.NnsTextBox()
        Me.lblTyouaiNM = New System.Windows.Forms.Label()
        Me.lblSDate = New System.Windows.Forms.Label()
        Me.txtSDate = New NnsTextBox.NnsTextBox()
        Me.lblDDate = New System.Windows.Forms.Label()
        Me.txtDDate = New NnsTextBox.NnsTextBox()
        Me.lblDenp = New System.Windows.Forms.Label()
        Me.txtDenp = New NnsTextBox.NnsTextBox()
        Me.lblBiko = New System.Windows.Forms.Label()
        Me.txtBiko = New NnsTextBox.NnsTextBox()
        Me.lblTkosuT = New System.Windows.Forms.Label()
        Me.lblTkosu = New System.Windows.Forms.Label()
        Me.lblTDkeiT = New System.Windows.Forms.Label()
        Me.lblTDkei = New System.Windows.Forms.Label()
        Me.lblTAXT = New System.Windows.Forms.Label()
        Me.lblTAX = New System.Windows.Forms.Label()
        Me.lblTUkeiT = New System.Windows.Forms.Label()
        Me.lblTUkei = New System.Windows.Forms.Label()

        Me.pnlKey.SuspendLayout()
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
        'lblPrnTitle
        '
        Me.lblPrnTitle.BackColor = System.Drawing.Color.LightGreen
        Me.lblPrnTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrnTitle.Location = New System.Drawing.Point(8, 44)
        Me.lblPrnTitle.Name = "lblPrnTitle"
        Me.lblPrnTitle.Size = New System.Drawing.Size(60, 16)
        Me.lblPrnTitle.Text = "ﾌﾟﾘﾝﾀｰ:"
        '
        'lblPrinter
        '
        Me.lblPrinter.BackColor = System.Drawing.Color.LightGreen
        Me.lblPrinter.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrinter.Location = New System.Drawing.Point(68, 44)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.Size = New System.Drawing.Size(192, 16)
        '
        'pnlKey
        '
        Me.pnlKey.BackColor = System.Drawing.Color.LightCyan
        Me.pnlKey.Controls.Add(Me.lbl区分)
        Me.pnlKey.Controls.Add(Me.cboKUBUN)
        Me.pnlKey.Controls.Add(Me.chkItaku)
        Me.pnlKey.Controls.Add(Me.chkTOKUBAI)
        Me.pnlKey.Controls.Add(Me.chkPrint)
        Me.pnlKey.Controls.Add(Me.lblHDenpCD)
        Me.pnlKey.Controls.Add(Me.lblHDenp)
        Me.pnlKey.Controls.Add(Me.lblTenpoCD)
        Me.pnlKey.Controls.Add(Me.txtTenpo)
        Me.pnlKey.Controls.Add(Me.lblTenpoNM)
        Me.pnlKey.Controls.Add(Me.lblSiireCD)
        Me.pnlKey.Controls.Add(Me.txtSiire)
        Me.pnlKey.Controls.Add(Me.lblSiireNM)
        Me.pnlKey.Controls.Add(Me.lblTantoCD)
        Me.pnlKey.Controls.Add(Me.txtTanto)
        Me.pnlKey.Controls.Add(Me.lblTantoNM)
        Me.pnlKey.Controls.Add(Me.lblTyouaiCD)
        Me.pnlKey.Controls.Add(Me.txtTyouai)
        Me.pnlKey.Controls.Add(Me.lblTyouaiNM)
        Me.pnlKey.Controls.Add(Me.lblSDate)
        Me.pnlKey.Controls.Add(Me.txtSDate)
        Me.pnlKey.Controls.Add(Me.lblDDate)
        Me.pnlKey.Controls.Add(Me.txtDDate)
        Me.pnlKey.Controls.Add(Me.lblDenp)
        Me.pnlKey.Controls.Add(Me.txtDenp)
        Me.pnlKey.Controls.Add(Me.lblBiko)
        Me.pnlKey.Controls.Add(Me.txtBiko)
        Me.pnlKey.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlKey.Location = New System.Drawing.Point(0, 94)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1012, 126)
        Me.pnlKey.TabIndex = 1
        '
        'lbl区分
        '
        Me.lbl区分.Location = New System.Drawing.Point(8, 8)
        Me.lbl区分.Name = "lbl区分"
        Me.lbl区分.Size = New System.Drawing.Size(64, 20)
        Me.lbl区分.Text = "区分"
        Me.lbl区分.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboKUBUN
        '
        Me.cboKUBUN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKUBUN.Items.AddRange(New Object() {"01 仕入", "02 返品"})
        Me.cboKUBUN.Location = New System.Drawing.Point(76, 6)
        Me.cboKUBUN.Name = "cboKUBUN"
        Me.cboKUBUN.Size = New System.Drawing.Size(110, 23)
        '
        'chkItaku
        '
        Me.chkItaku.Location = New System.Drawing.Point(210, 6)
        Me.chkItaku.Name = "chkItaku"
        Me.chkItaku.Size = New System.Drawing.Size(110, 22)
        Me.chkItaku.Text = "委託仕入"
        Me.chkItaku.UseVisualStyleBackColor = False
        '
        'chkTOKUBAI
        '
        Me.chkTOKUBAI.Location = New System.Drawing.Point(330, 6)
        Me.chkTOKUBAI.Name = "chkTOKUBAI"
        Me.chkTOKUBAI.Size = New System.Drawing.Size(110, 22)
        Me.chkTOKUBAI.Text = "特売仕入"
        Me.chkTOKUBAI.UseVisualStyleBackColor = False
        '
        'chkPrint
        '
        Me.chkPrint.Location = New System.Drawing.Point(450, 6)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Size = New System.Drawing.Size(110, 22)
        Me.chkPrint.Text = "伝票印刷"
        Me.chkPrint.UseVisualStyleBackColor = False
        '
        'lblHDenpCD
        '
        Me.lblHDenpCD.Location = New System.Drawing.Point(672, 8)
        Me.lblHDenpCD.Name = "lblHDenpCD"
        Me.lblHDenpCD.Size = New System.Drawing.Size(64, 20)
        Me.lblHDenpCD.Text = "発注伝番"
        Me.lblHDenpCD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHDenp
        '
        Me.lblHDenp.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblHDenp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHDenp.Location = New System.Drawing.Point(740, 8)
        Me.lblHDenp.Name = "lblHDenp"
        Me.lblHDenp.Size = New System.Drawing.Size(160, 22)
        Me.lblHDenp.Text = ""
        Me.lblHDenp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTenpoCD
        '
        Me.lblTenpoCD.Location = New System.Drawing.Point(8, 38)
        Me.lblTenpoCD.Name = "lblTenpoCD"
        Me.lblTenpoCD.Size = New System.Drawing.Size(64, 20)
        Me.lblTenpoCD.Text = "店舗"
        Me.lblTenpoCD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTenpo
        '
        Me.txtTenpo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTenpo.Location = New System.Drawing.Point(76, 36)
        Me.txtTenpo.MaxLength = 5
        Me.txtTenpo.Name = "txtTenpo"
        Me.txtTenpo.NnsDefault = ""
        Me.txtTenpo.NnsFormat = ""
        Me.txtTenpo.NnsMaxByte = 32767
        Me.txtTenpo.NnsMaxValue = CType(99999, Long)
        Me.txtTenpo.NnsMinValue = CType(0, Long)
        Me.txtTenpo.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtTenpo.NnsMsg = "入力の値が正しくありません"
        Me.txtTenpo.NnsNextFocus = True
        Me.txtTenpo.Size = New System.Drawing.Size(60, 22)
        Me.txtTenpo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTenpoNM
        '
        Me.lblTenpoNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTenpoNM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTenpoNM.Location = New System.Drawing.Point(140, 38)
        Me.lblTenpoNM.Name = "lblTenpoNM"
        Me.lblTenpoNM.Size = New System.Drawing.Size(160, 22)
        Me.lblTenpoNM.Text = ""
        Me.lblTenpoNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSiireCD
        '
        Me.lblSiireCD.Location = New System.Drawing.Point(318, 38)
        Me.lblSiireCD.Name = "lblSiireCD"
        Me.lblSiireCD.Size = New System.Drawing.Size(64, 20)
        Me.lblSiireCD.Text = "仕入先"
        Me.lblSiireCD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSiire
        '
        Me.txtSiire.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSiire.Location = New System.Drawing.Point(386, 36)
        Me.txtSiire.MaxLength = 6
        Me.txtSiire.Name = "txtSiire"
        Me.txtSiire.NnsDefault = ""
        Me.txtSiire.NnsFormat = ""
        Me.txtSiire.NnsMaxByte = 32767
        Me.txtSiire.NnsMaxValue = CType(999999, Long)
        Me.txtSiire.NnsMinValue = CType(0, Long)
        Me.txtSiire.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtSiire.NnsMsg = "入力の値が正しくありません"
        Me.txtSiire.NnsNextFocus = True
        Me.txtSiire.Size = New System.Drawing.Size(70, 22)
        Me.txtSiire.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSiireNM
        '
        Me.lblSiireNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSiireNM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSiireNM.Location = New System.Drawing.Point(460, 38)
        Me.lblSiireNM.Name = "lblSiireNM"
        Me.lblSiireNM.Size = New System.Drawing.Size(200, 22)
        Me.lblSiireNM.Text = ""
        Me.lblSiireNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTantoCD
        '
        Me.lblTantoCD.Location = New System.Drawing.Point(672, 38)
        Me.lblTantoCD.Name = "lblTantoCD"
        Me.lblTantoCD.Size = New System.Drawing.Size(64, 20)
        Me.lblTantoCD.Text = "担当者"
        Me.lblTantoCD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTanto
        '
        Me.txtTanto.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTanto.Location = New System.Drawing.Point(740, 36)
        Me.txtTanto.MaxLength = 5
        Me.txtTanto.Name = "txtTanto"
        Me.txtTanto.NnsDefault = ""
        Me.txtTanto.NnsFormat = ""
        Me.txtTanto.NnsMaxByte = 32767
        Me.txtTanto.NnsMaxValue = CType(99999, Long)
        Me.txtTanto.NnsMinValue = CType(0, Long)
        Me.txtTanto.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtTanto.NnsMsg = "入力の値が正しくありません"
        Me.txtTanto.NnsNextFocus = True
        Me.txtTanto.Size = New System.Drawing.Size(70, 22)
        Me.txtTanto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTantoNM
        '
        Me.lblTantoNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTantoNM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTantoNM.Location = New System.Drawing.Point(814, 38)
        Me.lblTantoNM.Name = "lblTantoNM"
        Me.lblTantoNM.Size = New System.Drawing.Size(180, 22)
        Me.lblTantoNM.Text = ""
        Me.lblTantoNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTyouaiCD
        '
        Me.lblTyouaiCD.Location = New System.Drawing.Point(8, 68)
        Me.lblTyouaiCD.Name = "lblTyouaiCD"
        Me.lblTyouaiCD.Size = New System.Drawing.Size(64, 20)
        Me.lblTyouaiCD.Text = "帳合先"
        Me.lblTyouaiCD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTyouai
        '
        Me.txtTyouai.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTyouai.Location = New System.Drawing.Point(76, 66)
        Me.txtTyouai.MaxLength = 6
        Me.txtTyouai.Name = "txtTyouai"
        Me.txtTyouai.NnsDefault = "0"
        Me.txtTyouai.NnsFormat = ""
        Me.txtTyouai.NnsMaxByte = 32767
        Me.txtTyouai.NnsMaxValue = CType(999999, Long)
        Me.txtTyouai.NnsMinValue = CType(0, Long)
        Me.txtTyouai.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtTyouai.NnsMsg = "入力の値が正しくありません"
        Me.txtTyouai.NnsNextFocus = True
        Me.txtTyouai.Size = New System.Drawing.Size(60, 22)
        Me.txtTyouai.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTyouaiNM
        '
        Me.lblTyouaiNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTyouaiNM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTyouaiNM.Location = New System.Drawing.Point(140, 68)
        Me.lblTyouaiNM.Name = "lblTyouaiNM"
        Me.lblTyouaiNM.Size = New System.Drawing.Size(160, 22)
        Me.lblTyouaiNM.Text = ""
        Me.lblTyouaiNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSDate
        '
        Me.lblSDate.Location = New System.Drawing.Point(318, 68)
        Me.lblSDate.Name = "lblSDate"
        Me.lblSDate.Size = New System.Drawing.Size(64, 20)
        Me.lblSDate.Text = "処理日付"
        Me.lblSDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSDate
        '
        Me.txtSDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSDate.Location = New System.Drawing.Point(386, 66)
        Me.txtSDate.MaxLength = 10
        Me.txtSDate.Name = "txtSDate"
        Me.txtSDate.NnsDefault = ""
        Me.txtSDate.NnsFormat = "0000/00/00"
        Me.txtSDate.NnsMaxByte = 32767
        Me.txtSDate.NnsMaxValue = CType(99999999, Long)
        Me.txtSDate.NnsMinValue = CType(1, Long)
        Me.txtSDate.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.日付
        Me.txtSDate.NnsMsg = "入力の日付が正しくありません"
        Me.txtSDate.NnsNextFocus = True
        Me.txtSDate.Size = New System.Drawing.Size(110, 22)
        Me.txtSDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDDate
        '
        Me.lblDDate.Location = New System.Drawing.Point(500, 68)
        Me.lblDDate.Name = "lblDDate"
        Me.lblDDate.Size = New System.Drawing.Size(64, 20)
        Me.lblDDate.Text = "伝票日付"
        Me.lblDDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDDate
        '
        Me.txtDDate.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDDate.Location = New System.Drawing.Point(566, 66)
        Me.txtDDate.MaxLength = 10
        Me.txtDDate.Name = "txtDDate"
        Me.txtDDate.NnsDefault = ""
        Me.txtDDate.NnsFormat = "0000/00/00"
        Me.txtDDate.NnsMaxByte = 32767
        Me.txtDDate.NnsMaxValue = CType(99999999, Long)
        Me.txtDDate.NnsMinValue = CType(1, Long)
        Me.txtDDate.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.日付
        Me.txtDDate.NnsMsg = "入力の日付が正しくありません"
        Me.txtDDate.NnsNextFocus = True
        Me.txtDDate.Size = New System.Drawing.Size(100, 22)
        Me.txtDDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDenp
        '
        Me.lblDenp.Location = New System.Drawing.Point(672, 68)
        Me.lblDenp.Name = "lblDenp"
        Me.lblDenp.Size = New System.Drawing.Size(64, 20)
        Me.lblDenp.Text = "伝票番号"
        Me.lblDenp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDenp
        '
        Me.txtDenp.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDenp.Location = New System.Drawing.Point(740, 66)
        Me.txtDenp.MaxLength = 8
        Me.txtDenp.Name = "txtDenp"
        Me.txtDenp.NnsDefault = ""
        Me.txtDenp.NnsFormat = ""
        Me.txtDenp.NnsMaxByte = 32767
        Me.txtDenp.NnsMaxValue = CType(99999999, Long)
        Me.txtDenp.NnsMinValue = CType(1, Long)
        Me.txtDenp.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.半角モード
        Me.txtDenp.NnsMsg = "伝票番号は １ ～ ９９９９９９９９ です"
        Me.txtDenp.NnsNextFocus = False
        Me.txtDenp.Size = New System.Drawing.Size(100, 22)
        Me.txtDenp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBiko
        '
        Me.lblBiko.Location = New System.Drawing.Point(8, 98)
        Me.lblBiko.Name = "lblBiko"
        Me.lblBiko.Size = New System.Drawing.Size(64, 20)
        Me.lblBiko.Text = "備考"
        Me.lblBiko.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBiko
        '
        Me.txtBiko.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBiko.Location = New System.Drawing.Point(76, 96)
        Me.txtBiko.MaxLength = 50
        Me.txtBiko.Name = "txtBiko"
        Me.txtBiko.NnsDefault = ""
        Me.txtBiko.NnsFormat = ""
        Me.txtBiko.NnsMaxByte = 50
        Me.txtBiko.NnsMaxValue = CType(99999999, Long)
        Me.txtBiko.NnsMinValue = CType(0, Long)
        Me.txtBiko.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.全モード
        Me.txtBiko.NnsMsg = ""
        Me.txtBiko.NnsNextFocus = True
        Me.txtBiko.Size = New System.Drawing.Size(420, 22)
        Me.txtBiko.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblTkosuT
        '
        Me.lblTkosuT.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTkosuT.Location = New System.Drawing.Point(224, 588)
        Me.lblTkosuT.Name = "lblTkosuT"
        Me.lblTkosuT.Size = New System.Drawing.Size(66, 20)
        Me.lblTkosuT.Text = "数量計"
        Me.lblTkosuT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTkosu
        '
        Me.lblTkosu.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTkosu.BackColor = System.Drawing.Color.White
        Me.lblTkosu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTkosu.Location = New System.Drawing.Point(294, 586)
        Me.lblTkosu.Name = "lblTkosu"
        Me.lblTkosu.Size = New System.Drawing.Size(100, 22)
        Me.lblTkosu.Text = "0"
        Me.lblTkosu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTDkeiT
        '
        Me.lblTDkeiT.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTDkeiT.Location = New System.Drawing.Point(392, 588)
        Me.lblTDkeiT.Name = "lblTDkeiT"
        Me.lblTDkeiT.Size = New System.Drawing.Size(66, 20)
        Me.lblTDkeiT.Text = "原価計"
        Me.lblTDkeiT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTDkei
        '
        Me.lblTDkei.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTDkei.BackColor = System.Drawing.Color.White
        Me.lblTDkei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTDkei.Location = New System.Drawing.Point(462, 586)
        Me.lblTDkei.Name = "lblTDkei"
        Me.lblTDkei.Size = New System.Drawing.Size(110, 22)
        Me.lblTDkei.Text = "0"
        Me.lblTDkei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTAXT
        '
        Me.lblTAXT.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTAXT.Location = New System.Drawing.Point(570, 588)
        Me.lblTAXT.Name = "lblTAXT"
        Me.lblTAXT.Size = New System.Drawing.Size(66, 20)
        Me.lblTAXT.Text = "消費税"
        Me.lblTAXT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTAX
        '
        Me.lblTAX.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTAX.BackColor = System.Drawing.Color.White
        Me.lblTAX.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTAX.Location = New System.Drawing.Point(640, 586)
        Me.lblTAX.Name = "lblTAX"
        Me.lblTAX.Size = New System.Drawing.Size(100, 22)
        Me.lblTAX.Text = "0"
        Me.lblTAX.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTUkeiT
        '
        Me.lblTUkeiT.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTUkeiT.Location = New System.Drawing.Point(738, 588)
        Me.lblTUkeiT.Name = "lblTUkeiT"
        Me.lblTUkeiT.Size = New System.Drawing.Size(66, 20)
        Me.lblTUkeiT.Text = "売価計"
        Me.lblTUkeiT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTUkei
        '
        Me.lblTUkei.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTUkei.BackColor = System.Drawing.Color.White
        Me.lblTUkei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTUkei.Location = New System.Drawing.Point(808, 586)
        Me.lblTUkei.Name = "lblTUkei"
        Me.lblTUkei.Size = New System.Drawing.Size(110, 22)
        Me.lblTUkei.Text = "0"
        Me.lblTUkei.TextAlign = System.Drawing.ContentAlignment.MiddleRight

        '
        'mrsMeisai
        '
        Me.mrsMeisai.AllowUserToAddRows = False
        Me.mrsMeisai.AllowUserToDeleteRows = False
        Me.mrsMeisai.EditMode = GrapeCity.Win.MultiRow.EditMode.EditOnEnter
        Me.mrsMeisai.Location = New System.Drawing.Point(4, 224)
        Me.mrsMeisai.Name = "mrsMeisai"
        Me.mrsMeisai.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.mrsMeisai.Size = New System.Drawing.Size(1004, 356)
        Me.mrsMeisai.TabIndex = 2
        Me.mrsMeisai.Template = Me.Template_F03011
        '
        'frmH0301MT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightCyan
        Me.ClientSize = New System.Drawing.Size(1012, 716)
        Me.Controls.Add(Me.lblPrnTitle)
        Me.Controls.Add(Me.lblPrinter)
        Me.Controls.Add(Me.lblTkosuT)
        Me.Controls.Add(Me.lblTkosu)
        Me.Controls.Add(Me.lblTDkeiT)
        Me.Controls.Add(Me.lblTDkei)
        Me.Controls.Add(Me.lblTAXT)
        Me.Controls.Add(Me.lblTAX)
        Me.Controls.Add(Me.lblTUkeiT)
        Me.Controls.Add(Me.lblTUkei)
        Me.Controls.Add(Me.mrsMeisai)
        Me.Controls.Add(Me.pnlKey)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.CntFP)
        Me.KeyPreview = True
        Me.Name = "frmH0301MT"
        Me.Text = "仕入入力（EOS）"
        Me.pnlKey.ResumeLayout(False)
        Me.pnlKey.PerformLayout()
        CType(Me.mrsMeisai, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents lblPrnTitle As System.Windows.Forms.Label
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents mrsMeisai As GrapeCity.Win.MultiRow.GcMultiRow
    Friend WithEvents Template_F03011 As H0302NZ.Template_F0301
    Friend WithEvents lbl区分 As System.Windows.Forms.Label
    Friend WithEvents cboKUBUN As System.Windows.Forms.ComboBox
    Friend WithEvents chkItaku As System.Windows.Forms.CheckBox
    Friend WithEvents chkTOKUBAI As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrint As System.Windows.Forms.CheckBox
    Friend WithEvents lblHDenpCD As System.Windows.Forms.Label
    Friend WithEvents lblHDenp As System.Windows.Forms.Label
    Friend WithEvents lblTenpoCD As System.Windows.Forms.Label
    Friend WithEvents txtTenpo As NnsTextBox.NnsTextBox
    Friend WithEvents lblTenpoNM As System.Windows.Forms.Label
    Friend WithEvents lblSiireCD As System.Windows.Forms.Label
    Friend WithEvents txtSiire As NnsTextBox.NnsTextBox
    Friend WithEvents lblSiireNM As System.Windows.Forms.Label
    Friend WithEvents lblTantoCD As System.Windows.Forms.Label
    Friend WithEvents txtTanto As NnsTextBox.NnsTextBox
    Friend WithEvents lblTantoNM As System.Windows.Forms.Label
    Friend WithEvents lblTyouaiCD As System.Windows.Forms.Label
    Friend WithEvents txtTyouai As NnsTextBox.NnsTextBox
    Friend WithEvents lblTyouaiNM As System.Windows.Forms.Label
    Friend WithEvents lblSDate As System.Windows.Forms.Label
    Friend WithEvents txtSDate As NnsTextBox.NnsTextBox
    Friend WithEvents lblDDate As System.Windows.Forms.Label
    Friend WithEvents txtDDate As NnsTextBox.NnsTextBox
    Friend WithEvents lblDenp As System.Windows.Forms.Label
    Friend WithEvents txtDenp As NnsTextBox.NnsTextBox
    Friend WithEvents lblBiko As System.Windows.Forms.Label
    Friend WithEvents txtBiko As NnsTextBox.NnsTextBox
    Friend WithEvents lblTkosuT As System.Windows.Forms.Label
    Friend WithEvents lblTkosu As System.Windows.Forms.Label
    Friend WithEvents lblTDkeiT As System.Windows.Forms.Label
    Friend WithEvents lblTDkei As System.Windows.Forms.Label
    Friend WithEvents lblTAXT As System.Windows.Forms.Label
    Friend WithEvents lblTAX As System.Windows.Forms.Label
    Friend WithEvents lblTUkeiT As System.Windows.Forms.Label
    Friend WithEvents lblTUkei As System.Windows.Forms.Label
End Class
