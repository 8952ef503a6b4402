' 代替（stand-in）: 共通ライブラリ cls共通 のうち、消費税計算 mclsTAX・端数処理 mcls4Out5in・
' JAN チェック mClsＪＡＮ管理 の代わり（パスワード入力 mFrmPassWord は cls共通.FrmPassWord.vb）。
' 税率は % の値（10 なら 10%）。端数処理は 0:切り捨て 1:四捨五入 2:切り上げ（どれも 0 から遠ざけるか
' 近づけるかで、負の金額も絶対値で同じ結果）。

Namespace cls共通

    ''' <summary>端数処理</summary>
    Public Class mcls4Out5in

        ''' <summary>
        ''' decValue を小数 intDigits 桁に丸める。intMode 0:切り捨て 1:四捨五入 2:切り上げ（その他は 0 と同じ）。
        ''' 例: 12.5 → 0 桁 四捨五入 13、-12.5 → -13、12.1 → 切り上げ 13、12.9 → 切り捨て 12。
        ''' </summary>
        Public Function fncRound(ByVal decValue As Decimal, ByVal intDigits As Integer, ByVal intMode As Integer) As Decimal
            Dim decScale As Decimal = CDec(10 ^ intDigits)
            Dim decAbs As Decimal = Math.Abs(decValue) * decScale
            Select Case intMode
                Case 1
                    decAbs = Math.Floor(decAbs + 0.5D)
                Case 2
                    decAbs = Math.Ceiling(decAbs)
                Case Else
                    decAbs = Math.Floor(decAbs)
            End Select
            Return Math.Sign(decValue) * decAbs / decScale
        End Function
    End Class

    ''' <summary>消費税の計算</summary>
    Public Class mclsTAX

        Private mobj4Out5in As New mcls4Out5in

        ''' <summary>
        ''' 税抜価格 decPrice の税込価格。税額（decPrice × 税率 / 100）を小数 intDigits 桁に intMode で
        ''' 丸めて足す。例: 1000 円 10% → 1100、98 円 8% 切り捨て → 105（税 7.84 → 7）。
        ''' </summary>
        Public Function GetPriceWithTax(ByVal decPrice As Decimal, ByVal decTaxRate As Decimal,
                                        ByVal intDigits As Integer, ByVal intMode As Integer) As Decimal
            Return decPrice + mobj4Out5in.fncRound(decPrice * decTaxRate / 100D, intDigits, intMode)
        End Function

        ''' <summary>
        ''' 税込価格 decPrice の税抜価格。内税額（decPrice × 税率 / (100 + 税率)）を小数 intDigits 桁に
        ''' intMode で丸めて引く。例: 1100 円 10% → 1000、100 円 8% 切り捨て → 93（税 7.4 → 7）。
        ''' </summary>
        Public Function GetPriceWithoutTax(ByVal decPrice As Decimal, ByVal decTaxRate As Decimal,
                                           ByVal intDigits As Integer, ByVal intMode As Integer) As Decimal
            Return decPrice - mobj4Out5in.fncRound(decPrice * decTaxRate / (100D + decTaxRate), intDigits, intMode)
        End Function
    End Class

    ''' <summary>JAN コードのチェック</summary>
    Public Class mClsＪＡＮ管理

        ''' <summary>
        ''' JAN コードが正しければ True。数字だけで 1～18 桁、8・12・13・14 桁は末尾のチェックデジット
        ''' （モジュラス 10、ウェイト 3・1）が合うこと。それ以外の桁数（インストアの短いコードなど）は
        ''' 数字であればよい。例: 4901234567894 → True、4901234567890 → False、12345 → True、12A → False。
        ''' </summary>
        Public Function fncCheckJAN(ByVal strJAN As String) As Boolean
            Dim str As String = If(strJAN, "").Trim()
            If str.Length = 0 OrElse str.Length > 18 OrElse Not str.All(Function(c) c >= "0"c AndAlso c <= "9"c) Then
                Return False
            End If
            Select Case str.Length
                Case 8, 12, 13, 14
                    Dim intSum As Integer = 0
                    ' チェックデジットの左隣から左へ、ウェイト 3・1・3・1 …
                    For i As Integer = 0 To str.Length - 2
                        Dim intD As Integer = AscW(str(str.Length - 2 - i)) - AscW("0"c)
                        intSum += If(i Mod 2 = 0, intD * 3, intD)
                    Next
                    Return (10 - intSum Mod 10) Mod 10 = AscW(str(str.Length - 1)) - AscW("0"c)
            End Select
            Return True
        End Function
    End Class

End Namespace
