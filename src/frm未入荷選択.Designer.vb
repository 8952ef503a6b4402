<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm未入荷選択
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgv発注伝票 = New System.Windows.Forms.DataGridView()
        Me.S_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DENP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JAN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KOSU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SIKOSU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DKINS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.btn検索 = New System.Windows.Forms.Button()
        Me.lblF10 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt発注日To = New NnsTextBox.NnsTextBox()
        Me.txt発注日From = New NnsTextBox.NnsTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl発注日 = New System.Windows.Forms.Label()
        Me.btn選択確定 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.dgv発注伝票, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgv発注伝票
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv発注伝票.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv発注伝票.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv発注伝票.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.S_DATE, Me.DENP, Me.JAN, Me.NM, Me.KOSU, Me.SIKOSU, Me.DKINS})
        Me.dgv発注伝票.Location = New System.Drawing.Point(4, 48)
        Me.dgv発注伝票.Name = "dgv発注伝票"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv発注伝票.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv発注伝票.RowHeadersVisible = False
        Me.dgv発注伝票.RowTemplate.Height = 21
        Me.dgv発注伝票.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgv発注伝票.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv発注伝票.Size = New System.Drawing.Size(918, 424)
        Me.dgv発注伝票.TabIndex = 0
        '
        'S_DATE
        '
        Me.S_DATE.DataPropertyName = "S_DATE"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.Format = "0000/00/00"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.S_DATE.DefaultCellStyle = DataGridViewCellStyle3
        Me.S_DATE.HeaderText = "    発注日"
        Me.S_DATE.Name = "S_DATE"
        '
        'DENP
        '
        Me.DENP.DataPropertyName = "DENP"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DENP.DefaultCellStyle = DataGridViewCellStyle4
        Me.DENP.HeaderText = "伝票番号"
        Me.DENP.Name = "DENP"
        Me.DENP.Width = 90
        '
        'JAN
        '
        Me.JAN.DataPropertyName = "JAN"
        DataGridViewCellStyle5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JAN.DefaultCellStyle = DataGridViewCellStyle5
        Me.JAN.HeaderText = " 商品ｺｰﾄﾞ"
        Me.JAN.Name = "JAN"
        Me.JAN.Width = 140
        '
        'NM
        '
        Me.NM.DataPropertyName = "NM"
        DataGridViewCellStyle6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NM.DefaultCellStyle = DataGridViewCellStyle6
        Me.NM.HeaderText = "    商 品 名 称"
        Me.NM.Name = "NM"
        Me.NM.Width = 300
        '
        'KOSU
        '
        Me.KOSU.DataPropertyName = "KOSU"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.Format = "#,###,##0"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.KOSU.DefaultCellStyle = DataGridViewCellStyle7
        Me.KOSU.HeaderText = "発注数量"
        Me.KOSU.Name = "KOSU"
        Me.KOSU.Width = 90
        '
        'SIKOSU
        '
        Me.SIKOSU.DataPropertyName = "SIKOSU"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.Format = "N0"
        DataGridViewCellStyle8.NullValue = "0"
        Me.SIKOSU.DefaultCellStyle = DataGridViewCellStyle8
        Me.SIKOSU.HeaderText = "仕入数量"
        Me.SIKOSU.Name = "SIKOSU"
        Me.SIKOSU.Width = 90
        '
        'DKINS
        '
        Me.DKINS.DataPropertyName = "DKINS"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.Format = "###,###,##0"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.DKINS.DefaultCellStyle = DataGridViewCellStyle9
        Me.DKINS.HeaderText = "  原  価"
        Me.DKINS.Name = "DKINS"
        Me.DKINS.Width = 90
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.SystemColors.Control
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMessage.Location = New System.Drawing.Point(124, 496)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(540, 24)
        Me.lblMessage.TabIndex = 76
        Me.lblMessage.Text = "データを マウスで選択します。 （ドラッグ 又は ctrl ＋ クリック で個別選択）"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.LightCoral
        Me.btnExit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.Location = New System.Drawing.Point(32, 512)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(80, 30)
        Me.btnExit.TabIndex = 4
        Me.btnExit.TabStop = False
        Me.btnExit.Tag = "1"
        Me.btnExit.Text = "戻る"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'lbl01
        '
        Me.lbl01.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl01.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl01.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl01.Location = New System.Drawing.Point(32, 496)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(78, 16)
        Me.lbl01.TabIndex = 78
        Me.lbl01.Text = "F1"
        '
        'btn検索
        '
        Me.btn検索.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn検索.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn検索.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn検索.Location = New System.Drawing.Point(696, 512)
        Me.btn検索.Name = "btn検索"
        Me.btn検索.Size = New System.Drawing.Size(80, 30)
        Me.btn検索.TabIndex = 2
        Me.btn検索.TabStop = False
        Me.btn検索.Tag = "1"
        Me.btn検索.Text = "再 検 索"
        Me.btn検索.UseVisualStyleBackColor = False
        '
        'lblF10
        '
        Me.lblF10.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lblF10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblF10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF10.Location = New System.Drawing.Point(696, 496)
        Me.lblF10.Name = "lblF10"
        Me.lblF10.Size = New System.Drawing.Size(78, 16)
        Me.lblF10.TabIndex = 80
        Me.lblF10.Text = "F10"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.txt発注日To)
        Me.Panel1.Controls.Add(Me.txt発注日From)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lbl発注日)
        Me.Panel1.Location = New System.Drawing.Point(4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(920, 36)
        Me.Panel1.TabIndex = 1
        '
        'txt発注日To
        '
        Me.txt発注日To.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt発注日To.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt発注日To.Location = New System.Drawing.Point(224, 4)
        Me.txt発注日To.MaxLength = 10
        Me.txt発注日To.Name = "txt発注日To"
        Me.txt発注日To.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NUM
        Me.txt発注日To.NnsDecimal = 0
        Me.txt発注日To.NnsDefault = ""
        Me.txt発注日To.NnsErrValue = False
        Me.txt発注日To.NnsExitCheck = True
        Me.txt発注日To.NnsFormat = "0000/00/00"
        Me.txt発注日To.NnsMaxByte = 32767
        Me.txt発注日To.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txt発注日To.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txt発注日To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DATE
        Me.txt発注日To.NnsMsg = "入力の日付が正しくありません"
        Me.txt発注日To.NnsNextFocus = True
        Me.txt発注日To.NnsOnlyChar = ""
        Me.txt発注日To.NnsSelAll = True
        Me.txt発注日To.Nnsﾏｲﾅｽ = False
        Me.txt発注日To.Size = New System.Drawing.Size(100, 22)
        Me.txt発注日To.TabIndex = 1
        Me.txt発注日To.Tag = "9"
        Me.txt発注日To.Text = "9999/99/99"
        Me.txt発注日To.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt発注日From
        '
        Me.txt発注日From.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt発注日From.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt発注日From.Location = New System.Drawing.Point(84, 4)
        Me.txt発注日From.MaxLength = 10
        Me.txt発注日From.Name = "txt発注日From"
        Me.txt発注日From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NUM
        Me.txt発注日From.NnsDecimal = 0
        Me.txt発注日From.NnsDefault = ""
        Me.txt発注日From.NnsErrValue = False
        Me.txt発注日From.NnsExitCheck = True
        Me.txt発注日From.NnsFormat = "0000/00/00"
        Me.txt発注日From.NnsMaxByte = 32767
        Me.txt発注日From.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txt発注日From.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt発注日From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DATE
        Me.txt発注日From.NnsMsg = "入力の日付が正しくありません"
        Me.txt発注日From.NnsNextFocus = True
        Me.txt発注日From.NnsOnlyChar = ""
        Me.txt発注日From.NnsSelAll = True
        Me.txt発注日From.Nnsﾏｲﾅｽ = False
        Me.txt発注日From.Size = New System.Drawing.Size(100, 22)
        Me.txt発注日From.TabIndex = 0
        Me.txt発注日From.Tag = "9"
        Me.txt発注日From.Text = "0000/00/00"
        Me.txt発注日From.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(184, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 22)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "～"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl発注日
        '
        Me.lbl発注日.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl発注日.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl発注日.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl発注日.Location = New System.Drawing.Point(6, 5)
        Me.lbl発注日.Name = "lbl発注日"
        Me.lbl発注日.Size = New System.Drawing.Size(78, 22)
        Me.lbl発注日.TabIndex = 4
        Me.lbl発注日.Text = "発注日:"
        Me.lbl発注日.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn選択確定
        '
        Me.btn選択確定.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn選択確定.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn選択確定.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn選択確定.Location = New System.Drawing.Point(816, 512)
        Me.btn選択確定.Name = "btn選択確定"
        Me.btn選択確定.Size = New System.Drawing.Size(80, 30)
        Me.btn選択確定.TabIndex = 3
        Me.btn選択確定.TabStop = False
        Me.btn選択確定.Tag = "1"
        Me.btn選択確定.Text = "選択確定"
        Me.btn選択確定.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(816, 496)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 16)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "F12"
        '
        'frm未入荷選択
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(928, 548)
        Me.Controls.Add(Me.dgv発注伝票)
        Me.Controls.Add(Me.btn選択確定)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btn検索)
        Me.Controls.Add(Me.lblF10)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.lbl01)
        Me.Controls.Add(Me.lblMessage)
        Me.Location = New System.Drawing.Point(174, 156)
        Me.Name = "frm未入荷選択"
        Me.Text = "発注選択"
        CType(Me.dgv発注伝票, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgv発注伝票 As System.Windows.Forms.DataGridView
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents btn検索 As System.Windows.Forms.Button
    Friend WithEvents lblF10 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl発注日 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt発注日To As NnsTextBox.NnsTextBox
    Friend WithEvents txt発注日From As NnsTextBox.NnsTextBox
    Friend WithEvents btn選択確定 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents S_DATE As DataGridViewTextBoxColumn
    Friend WithEvents DENP As DataGridViewTextBoxColumn
    Friend WithEvents JAN As DataGridViewTextBoxColumn
    Friend WithEvents NM As DataGridViewTextBoxColumn
    Friend WithEvents KOSU As DataGridViewTextBoxColumn
    Friend WithEvents SIKOSU As DataGridViewTextBoxColumn
    Friend WithEvents DKINS As DataGridViewTextBoxColumn
End Class
