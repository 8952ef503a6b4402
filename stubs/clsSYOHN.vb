' 代替（stand-in）: 商品マスターのデータクラス clsSYOHN の代わり（表 SYOHN と、税の既定を持つ BUMON を読む）。
Imports Oracle.DataAccess.Client
Imports clsCommDB.MasterRead

Namespace clsSYOHN

    Public Class mclsSYOHN
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>商品 1 件</summary>
        Public Structure Data
            Dim mintKAISYA As Integer
            Dim mintTENPO As Integer
            ''' <summary>JAN</summary>
            Dim mlngCD As Long
            Dim mstrNM As String
            ''' <summary>規格（品番）</summary>
            Dim mstrKIKAKU As String
            Dim mintKIKAKCD6 As Integer
            Dim mintBUMON As Integer
            Dim mintMAKER As Integer
            Dim mintSIIRE As Integer
            Dim mintCLASS As Integer
            ''' <summary>セット区分（1 = セット商品、部品は SETMF）</summary>
            Dim mintSETKUB As Integer
            ''' <summary>委託（0:非委託 1:委託）</summary>
            Dim mintITAK As Integer
            ''' <summary>税区分（0:税込 1:外税 2:非課税 9:部門に従う）</summary>
            Dim mintURITAX As Integer
            Dim mintSIRTAX As Integer
            Dim mdecDKIN As Decimal
            Dim mdecDKINS As Decimal
            Dim mdecUKIN As Decimal
            Dim mdecUKINS As Decimal
            Dim mintDELDATE As Integer
            ''' <summary>実際に使う税区分と税番号（商品が部門に従うときは部門の値）</summary>
            Dim EffectiveUriTax As Integer
            Dim EffectiveSirTax As Integer
            Dim EffectiveTaxNo1 As Integer
            Dim EffectiveTaxNo2 As Integer
            Dim EffectiveTaxNoD As Integer
        End Structure

        ''' <summary>(0) にキー（会社、店舗、JAN）を入れて fnc商品_get を呼ぶ</summary>
        Public mudtSYOHN(0) As Data

        ''' <summary>fncSyohn_Check のキー</summary>
        Public mintKaisya As Integer
        Public mintTenpo As Integer
        Public mlngCd As Long

        ''' <summary>1 のとき、商品は店舗 0 で読む（店舗をロック）</summary>
        Public mintSyohnTenpoLock As Integer = 0

        Private Const C_SELECT As String =
            "SELECT A.*" &
            "      ,NVL(B.URITAX, 0) AS B_URITAX, NVL(B.SIRTAX, 0) AS B_SIRTAX" &
            "      ,NVL(B.TAXNO1, 0) AS B_TAXNO1, NVL(B.TAXNO2, 0) AS B_TAXNO2, NVL(B.TAXNO_D, 0) AS B_TAXNO_D" &
            "  FROM SYOHN A, BUMON B" &
            " WHERE A.KAISYA = :KAISYA AND A.TENPO = :TENPO AND A.CD = :CD" &
            "   AND A.KAISYA = B.KAISYA(+) AND A.BUMON = B.CD(+)"

        ''' <summary>mudtSYOHN を空の 1 件にする</summary>
        Public Sub sub商品_Clear_All()
            mudtSYOHN = New Data(0) {}
        End Sub

        ''' <summary>
        ''' mudtSYOHN(0) のキーの商品を読む（削除済みも読む。mintDELDATE を見ること）。見つかれば True。
        ''' </summary>
        Public Function fnc商品_get() As Boolean
            Dim udt As New Data
            udt.mintKAISYA = mudtSYOHN(0).mintKAISYA
            udt.mintTENPO = mudtSYOHN(0).mintTENPO
            udt.mlngCD = mudtSYOHN(0).mlngCD
            Dim dtb As DataTable = fncSelect(mcnnMate, mobjcommDB, C_SELECT,
                "KAISYA", udt.mintKAISYA, "TENPO", fncTenpo(udt.mintTENPO), "CD", udt.mlngCD)
            If dtb Is Nothing OrElse dtb.Rows.Count = 0 Then
                ' 見つからなければキーだけ残す
                mudtSYOHN(0) = udt
                Return False
            End If
            Dim row As DataRow = dtb.Rows(0)
            udt.mstrNM = fncStr(row, "NM")
            udt.mstrKIKAKU = fncStr(row, "KIKAKU")
            udt.mintKIKAKCD6 = fncInt(row, "KIKAKCD6")
            udt.mintBUMON = fncInt(row, "BUMON")
            udt.mintMAKER = fncInt(row, "MAKER")
            udt.mintSIIRE = fncInt(row, "SIIRE")
            udt.mintCLASS = fncInt(row, "CLASS")
            udt.mintSETKUB = fncInt(row, "SETKUB")
            udt.mintITAK = fncInt(row, "ITAK")
            udt.mintURITAX = fncInt(row, "URITAX")
            udt.mintSIRTAX = fncInt(row, "SIRTAX")
            udt.mdecDKIN = fncDec(row, "DKIN")
            udt.mdecDKINS = fncDec(row, "DKINS")
            udt.mdecUKIN = fncDec(row, "UKIN")
            udt.mdecUKINS = fncDec(row, "UKINS")
            udt.mintDELDATE = fncInt(row, "DELDATE")
            ' 税区分 9 と税番号 0 は部門の値
            udt.EffectiveUriTax = If(udt.mintURITAX = 9, fncInt(row, "B_URITAX"), udt.mintURITAX)
            udt.EffectiveSirTax = If(udt.mintSIRTAX = 9, fncInt(row, "B_SIRTAX"), udt.mintSIRTAX)
            udt.EffectiveTaxNo1 = fncOr(fncInt(row, "TAXNO1"), fncInt(row, "B_TAXNO1"))
            udt.EffectiveTaxNo2 = fncOr(fncInt(row, "TAXNO2"), fncInt(row, "B_TAXNO2"))
            udt.EffectiveTaxNoD = fncOr(fncInt(row, "TAXNO_D"), fncInt(row, "B_TAXNO_D"))
            mudtSYOHN(0) = udt
            Return True
        End Function

        ''' <summary>mintKaisya / mintTenpo / mlngCd の商品が登録されていて（削除されていなければ）True</summary>
        Public Function fncSyohn_Check() As Boolean
            Dim dtb As DataTable = fncSelect(mcnnMate, mobjcommDB,
                "SELECT CD FROM SYOHN WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD AND DELDATE = 0",
                "KAISYA", mintKaisya, "TENPO", fncTenpo(mintTenpo), "CD", mlngCd)
            Return dtb IsNot Nothing AndAlso dtb.Rows.Count > 0
        End Function

        Private Function fncTenpo(ByVal intTenpo As Integer) As Integer
            Return If(mintSyohnTenpoLock = 1, 0, intTenpo)
        End Function

        Private Shared Function fncOr(ByVal intOwn As Integer, ByVal intBumon As Integer) As Integer
            Return If(intOwn <> 0, intOwn, intBumon)
        End Function
    End Class

End Namespace
