''' <summary>
''' EOS 仕入入力（受入）画面。F5 で frmH0302MT から開く。
''' </summary>
Public Class frmH0301MT

End Class
