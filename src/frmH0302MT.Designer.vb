<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmH0302MT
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

    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents lbl処理区分 As System.Windows.Forms.Label
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblTenpoCD As System.Windows.Forms.Label
    Friend WithEvents lblTenpoNM As System.Windows.Forms.Label
    Friend WithEvents lblTantoCD As System.Windows.Forms.Label
    Friend WithEvents lblSiireCD As System.Windows.Forms.Label
    Friend WithEvents lblTantoNM As System.Windows.Forms.Label
    Friend WithEvents lblSiireNM As System.Windows.Forms.Label
    Friend WithEvents lblDDate As System.Windows.Forms.Label
    Friend WithEvents lblSDate As System.Windows.Forms.Label
    Friend WithEvents lblBiko As System.Windows.Forms.Label
    Friend WithEvents txtBiko As NnsTextBox.NnsTextBox
    Friend WithEvents lblDenp As System.Windows.Forms.Label
    Friend WithEvents txtSDate As NnsTextBox.NnsTextBox
    Friend WithEvents txtDenp As NnsTextBox.NnsTextBox
    Friend WithEvents txtDDate As NnsTextBox.NnsTextBox
    Friend WithEvents lblSOUGAKU As System.Windows.Forms.Label
    Friend WithEvents lbl区分 As System.Windows.Forms.Label
    Friend WithEvents txtTenpo As NnsTextBox.NnsTextBox
    Friend WithEvents txtTanto As NnsTextBox.NnsTextBox
    Friend WithEvents txtSiire As NnsTextBox.NnsTextBox
    Friend WithEvents chkItaku As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrint As System.Windows.Forms.CheckBox
    Friend WithEvents lblKOSU As System.Windows.Forms.Label
    Friend WithEvents lblDKEI As System.Windows.Forms.Label
    Friend WithEvents lblUKEI As System.Windows.Forms.Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents lblTAX As System.Windows.Forms.Label
    Friend WithEvents txtTAX As NnsTextBox.NnsTextBox
    Friend WithEvents lblUNSOU As System.Windows.Forms.Label
    Friend WithEvents txtUnsou As NnsTextBox.NnsTextBox
    Friend WithEvents lblNEBIK As System.Windows.Forms.Label
    Friend WithEvents txtNEBIK As NnsTextBox.NnsTextBox
    Friend WithEvents cboKUBUN As System.Windows.Forms.ComboBox
    Friend WithEvents pnlTAIL As System.Windows.Forms.Panel
    Friend WithEvents lblTkosu As System.Windows.Forms.Label
    Friend WithEvents lblTUkei As System.Windows.Forms.Label
    Friend WithEvents lblTDkei As System.Windows.Forms.Label
    Friend WithEvents cboTenpo As System.Windows.Forms.ComboBox
    Friend WithEvents cboTanto As System.Windows.Forms.ComboBox
    Friend WithEvents cboSiire As System.Windows.Forms.ComboBox
    Friend WithEvents txtGoukei As NnsTextBox.NnsTextBox
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents lblPrnTitle As System.Windows.Forms.Label
    Friend WithEvents chkTOKUBAI As System.Windows.Forms.CheckBox
    Friend WithEvents txtTyouai As NnsTextBox.NnsTextBox
    Friend WithEvents lblTyouaiCD As System.Windows.Forms.Label
    Friend WithEvents lblTyouaiNM As System.Windows.Forms.Label
    Friend WithEvents cboTyouai As System.Windows.Forms.ComboBox
    Friend WithEvents chk原価変更 As System.Windows.Forms.CheckBox
    Friend WithEvents pnl原価Date As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl原価DateEnd As System.Windows.Forms.Label
    Friend WithEvents lbl原価DateStart As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnDateIn As System.Windows.Forms.Button
    Friend WithEvents mrsMeisai As GrapeCity.Win.MultiRow.GcMultiRow
    Friend WithEvents Template_F03021 As H0302NZ.Template_F0302
    Friend WithEvents lblHDenp As System.Windows.Forms.Label
    Friend WithEvents lblHDenpNM As System.Windows.Forms.Label
    Friend WithEvents lbl消費税２ As System.Windows.Forms.Label
    Friend WithEvents lbl消費税１ As System.Windows.Forms.Label
    Friend WithEvents lbl税率２ As System.Windows.Forms.Label
    Friend WithEvents lbl税率１ As System.Windows.Forms.Label
    Friend WithEvents lblTitle消費税２ As System.Windows.Forms.Label
    Friend WithEvents lblTitle消費税１ As System.Windows.Forms.Label
    Friend WithEvents lbl移動先店舗 As System.Windows.Forms.Label

    Private Const C_FILE_MyXML As String = "\INI\H0302MT_仕入入力.xml"
    Private mblnChk_Cancel As Boolean
    Private mblnERR_On As Boolean
    Private mblnFlgUpKey As Boolean
    Private mXml画面定義 As frmH0302MT.XmlData
    Private mIniCnnState As System.Data.ConnectionState
    Private mudtReadKey As clsSITZ.ClsSITZ.Data_Key
End Class
