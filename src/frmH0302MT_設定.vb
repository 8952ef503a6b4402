''' <summary>
''' 仕入入力（0302）の画面設定。frmH0301MT_設定 を gudt項目Data0302 の行 2～13 で使う。
''' </summary>
Public Class frmH0302MT_設定
    Inherits frmH0301MT_設定

    Public Sub New()
        MyBase.New(gudt項目Data0302, C_MAX_項目0302)
    End Sub

End Class
