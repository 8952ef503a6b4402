<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDateIn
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.txtDateStrat = New NnsTextBox.NnsTextBox()
    Me.lblSDate = New System.Windows.Forms.Label()
    Me.txtDateEnd = New NnsTextBox.NnsTextBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.btnExit = New System.Windows.Forms.Button()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.SuspendLayout()
    '
    'txtDateStrat
    '
    Me.txtDateStrat.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtDateStrat.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.txtDateStrat.Location = New System.Drawing.Point(132, 56)
    Me.txtDateStrat.MaxLength = 10
    Me.txtDateStrat.Name = "txtDateStrat"
    Me.txtDateStrat.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.英数
    Me.txtDateStrat.NnsDecimal = 0
    Me.txtDateStrat.NnsDefault = ""
    Me.txtDateStrat.NnsErrValue = False
    Me.txtDateStrat.NnsExitCheck = True
    Me.txtDateStrat.NnsFormat = "0000/00/00"
    Me.txtDateStrat.NnsMaxByte = 32767
    Me.txtDateStrat.NnsMaxValue = CType(99999999D,Decimal)
    Me.txtDateStrat.NnsMinValue = CType(1D,Decimal)
    Me.txtDateStrat.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.日付入力
    Me.txtDateStrat.NnsMsg = "入力の日付が正しくありません"
    Me.txtDateStrat.NnsNextFocus = True
    Me.txtDateStrat.NnsOnlyChar = ""
    Me.txtDateStrat.NnsSelAll = True
    Me.txtDateStrat.Nnsﾏｲﾅｽ = False
    Me.txtDateStrat.Size = New System.Drawing.Size(104, 23)
    Me.txtDateStrat.TabIndex = 0
    Me.txtDateStrat.Tag = "9"
    Me.txtDateStrat.Text = "9999/99/99"
    Me.txtDateStrat.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lblSDate
    '
    Me.lblSDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblSDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblSDate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.lblSDate.Location = New System.Drawing.Point(36, 56)
    Me.lblSDate.Name = "lblSDate"
    Me.lblSDate.Size = New System.Drawing.Size(96, 22)
    Me.lblSDate.TabIndex = 10
    Me.lblSDate.Text = "適用日付:"
    Me.lblSDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'txtDateEnd
    '
    Me.txtDateEnd.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.txtDateEnd.ImeMode = System.Windows.Forms.ImeMode.Off
    Me.txtDateEnd.Location = New System.Drawing.Point(268, 56)
    Me.txtDateEnd.MaxLength = 10
    Me.txtDateEnd.Name = "txtDateEnd"
    Me.txtDateEnd.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.英数
    Me.txtDateEnd.NnsDecimal = 0
    Me.txtDateEnd.NnsDefault = ""
    Me.txtDateEnd.NnsErrValue = False
    Me.txtDateEnd.NnsExitCheck = True
    Me.txtDateEnd.NnsFormat = "0000/00/00"
    Me.txtDateEnd.NnsMaxByte = 32767
    Me.txtDateEnd.NnsMaxValue = CType(99999999D,Decimal)
    Me.txtDateEnd.NnsMinValue = CType(1D,Decimal)
    Me.txtDateEnd.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.日付入力
    Me.txtDateEnd.NnsMsg = "入力の日付が正しくありません"
    Me.txtDateEnd.NnsNextFocus = True
    Me.txtDateEnd.NnsOnlyChar = ""
    Me.txtDateEnd.NnsSelAll = True
    Me.txtDateEnd.Nnsﾏｲﾅｽ = False
    Me.txtDateEnd.Size = New System.Drawing.Size(104, 23)
    Me.txtDateEnd.TabIndex = 1
    Me.txtDateEnd.Tag = "9"
    Me.txtDateEnd.Text = "9999/99/99"
    Me.txtDateEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label1
    '
    Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label1.Location = New System.Drawing.Point(236, 56)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(32, 22)
    Me.Label1.TabIndex = 12
    Me.Label1.Text = "～"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'btnExit
    '
    Me.btnExit.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btnExit.Location = New System.Drawing.Point(36, 112)
    Me.btnExit.Name = "btnExit"
    Me.btnExit.Size = New System.Drawing.Size(75, 27)
    Me.btnExit.TabIndex = 2
    Me.btnExit.Text = "F1 閉じる"
    Me.btnExit.UseVisualStyleBackColor = True
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.Label2.Location = New System.Drawing.Point(144, 16)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(120, 16)
    Me.Label2.TabIndex = 14
    Me.Label2.Text = "原価の変更処理"
    '
    'frmDateIn
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(420, 166)
    Me.ControlBox = False
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.btnExit)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.txtDateEnd)
    Me.Controls.Add(Me.txtDateStrat)
    Me.Controls.Add(Me.lblSDate)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmDateIn"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = " 適用日付の入力"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents txtDateStrat As NnsTextBox.NnsTextBox
  Friend WithEvents lblSDate As System.Windows.Forms.Label
  Friend WithEvents txtDateEnd As NnsTextBox.NnsTextBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents btnExit As System.Windows.Forms.Button
  Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
