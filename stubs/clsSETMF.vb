' 代替（stand-in）: セットマスターのデータクラス clsSETMF の代わり（表 SETMF を読む）。
Imports Oracle.DataAccess.Client
Imports clsCommDB.MasterRead

Namespace clsSETMF

    Public Class mclsSETMF
        Public mcnnMate As OracleConnection
        Public mobjcommDB As clsCommDB.mclsCommDB

        ''' <summary>セットの部品 1 行</summary>
        Public Structure Data
            Dim mintGYO As Integer
            ''' <summary>部品の JAN</summary>
            Dim mlngJAN As Long
            ''' <summary>1 セットあたりの個数</summary>
            Dim mdecKOSU As Decimal
            Dim mdecDKIN As Decimal
            Dim mdecDKINS As Decimal
            Dim mdecUKIN As Decimal
            Dim mdecUKINS As Decimal
        End Structure

        ''' <summary>キー: 会社、店舗、セット商品の JAN</summary>
        Public mintKaisya As Integer
        Public mintTenpo As Integer
        Public mlngCd As Long

        ''' <summary>fncGetAll で読んだ部品。(1) から部品数まで（(0) は使わない）。</summary>
        Public mudtSETMF(0) As Data

        ''' <summary>キーのセットの部品を行順に読む。部品数（0 = なし）、失敗は -1。</summary>
        Public Function fncGetAll() As Integer
            Dim dtb As DataTable = fncSelect(mcnnMate, mobjcommDB,
                "SELECT GYO, JAN, KOSU, DKIN, DKINS, UKIN, UKINS FROM SETMF" &
                " WHERE KAISYA = :KAISYA AND TENPO = :TENPO AND CD = :CD ORDER BY GYO",
                "KAISYA", mintKaisya, "TENPO", mintTenpo, "CD", mlngCd)
            If dtb Is Nothing Then
                mudtSETMF = New Data(0) {}
                Return -1
            End If
            mudtSETMF = New Data(dtb.Rows.Count) {}
            For i As Integer = 1 To dtb.Rows.Count
                Dim row As DataRow = dtb.Rows(i - 1)
                mudtSETMF(i).mintGYO = fncInt(row, "GYO")
                mudtSETMF(i).mlngJAN = fncLng(row, "JAN")
                mudtSETMF(i).mdecKOSU = fncDec(row, "KOSU")
                mudtSETMF(i).mdecDKIN = fncDec(row, "DKIN")
                mudtSETMF(i).mdecDKINS = fncDec(row, "DKINS")
                mudtSETMF(i).mdecUKIN = fncDec(row, "UKIN")
                mudtSETMF(i).mdecUKINS = fncDec(row, "UKINS")
            Next
            Return dtb.Rows.Count
        End Function
    End Class

End Namespace
