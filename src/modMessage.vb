''' <summary>
''' 共通メッセージ
''' 画面定義の名称（XmlTENPO 等）があると frmH0302MT.subCheckMasterName が書き換える。
''' </summary>
Module modMessage

    ''' <summary>
    ''' These are public fields rather than constants, so they can be replaced at run time; these
    ''' defaults apply until then.
    ''' </summary>
    Public gstrMsg店舗未登録 As String = "店舗 未登録"
    Public gstrMsg部門未登録 As String = "部門 未登録"
    Public gstrMsg部門扱い As String = "部門扱い"
    Public gstrMsg商品未登録 As String = "商品 未登録"
    Public gstrMsg担当者未登録 As String = "担当者 未登録"
    Public gstrMsg仕入先不一致 As String = "商品の仕入先と伝票の仕入先が違います。登録しますか？"
    Public gstrMsg税区分不正 As String = "税区分が不正です"

End Module
