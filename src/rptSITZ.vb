''' <summary>
''' 仕入伝票。fncMakePrintSQL / fncMakeNowSQL / Get_移動Print の行を 1 伝票 1 ページ（明細が多ければ続きのページ）で印字する。
''' 頭書き（店舗・仕入先・伝票日付・伝票番号・担当者・備考）、明細（コード・品名・部門・数量・原単価・原価金額・売単価・売価金額・税）、
''' 伝票の合計と消費税。
''' </summary>
Public Class rptSITZ
    Inherits GrapeCity.ActiveReports.SectionReport

    ''' <summary>伝票の区切り（同じ値の行が 1 伝票）。</summary>
    Friend Shared ReadOnly gcSlipFields As String() = {"KUBN", "TENPO", "DDATE", "DENP", "SIIRE_NM"}

    Public Sub New()
        GroupFields = gcSlipFields
        NewPageOnGroup = True

        ' fncSlipHeader lays out the page header and returns 32, just below its line at Y 31,
        ' which is kept as ColumnTitleTop; the date cell reads DDATE from the first row of the
        ' slip.
        ColumnTitleTop = fncSlipHeader(PageHeader, "仕　入　伝　票", Function(r) r(0)("DDATE"))

        Detail.Height = 6
        AddColumn("行", 8, "GYO", "0", StringAlignment.Far)
        AddColumn("コード", 30, "JAN", "#")
        ' The name, quantity, cost-unit-price, cost-amount and price-amount rectangles are kept so
        ' that the group footer can place its label, totals and tax at the same X and width as
        ' those columns.
        Dim rctName As RectangleF = AddColumn("品名", 64, AddressOf fncLineName)
        AddColumn("部門", 36, Function(r) fncBumon(r(0)))
        Dim rctKosu As RectangleF = AddColumn("数量", 18, "KOSU", fncKosuFormat(), StringAlignment.Far)
        Dim rctDkin As RectangleF = AddColumn("原単価", 20, "DKINN", "#,##0.##", StringAlignment.Far)
        Dim rctDkei As RectangleF = AddColumn("原価金額", 24, "DKEIN", "#,##0", StringAlignment.Far)
        AddColumn("売単価", 18, "UKINN", "#,##0", StringAlignment.Far)
        Dim rctUkei As RectangleF = AddColumn("売価金額", 24, "UKEIN", "#,##0", StringAlignment.Far)
        AddColumn("税", 24, AddressOf fncTaxMark, "", StringAlignment.Center)

        ' 伝票の合計と消費税
        GroupFooter.Height = 14
        GroupFooter.AddLine(0, 0.5)
        ' The first footer row (Y 1) holds the label and the sums of KOSU, DKEIN and UKEIN. The
        ' second row (Y 7) puts the 消費税 label under the cost-unit-price column and TAXKIN under
        ' the cost-amount column. Each row is 6 high, so both fit in the 14-high footer below the
        ' line at 0.5.
        GroupFooter.AddLabel(rctName.X, 1, rctName.Width, "合　計")
        ' This uses fncKosuFormat, the same as the detail column, so the quantity total shows the
        ' same decimals as the lines.
        GroupFooter.AddSum(rctKosu.X, 1, rctKosu.Width, "KOSU", fncKosuFormat())
        GroupFooter.AddSum(rctDkei.X, 1, rctDkei.Width, "DKEIN")
        GroupFooter.AddSum(rctUkei.X, 1, rctUkei.Width, "UKEIN")
        GroupFooter.AddLabel(rctDkin.X, 7, rctDkin.Width, "消費税", 0, StringAlignment.Far)
        ' TAXKIN is added with AddField, not AddSum like the totals above, so it is printed as a
        ' row value rather than added up over the slip's lines.
        GroupFooter.AddField(rctDkei.X, 7, rctDkei.Width, "TAXKIN", "#,##0", StringAlignment.Far)
    End Sub

    ''' <summary>
    ''' 伝票の頭書き（表題・区分・伝票番号・伝票日付・店舗・仕入先・担当者・備考と明細の見出しの罫線）。
    ''' fncDate は伝票日付の値（yyyyMMdd の数か文字）。戻り値は明細の見出しを置く Y。
    ''' </summary>
    Friend Shared Function fncSlipHeader(ByVal sec As GrapeCity.ActiveReports.SectionReportModel.Section, ByVal strTitle As String, _
                                    ByVal fncDate As Func(Of DataRow(), Object)) As Single
        With sec
            ' Header rows sit 6 apart (Y 0, 6, 12, 18, 24), the same as the detail height. The
            ' right block runs from X 205 to 277 (205 + 22 + 50), and the memo field also ends at
            ' 277 (134 + 143).
            .AddLabel(0, 0, 0, strTitle, 16, StringAlignment.Center, True)
            .AddLabel(0, 1, 12, "区分")
            .AddCalc(12, 1, 40, Function(r) fncKubnName(r(0)("KUBN")))
            .AddLabel(205, 0, 22, "伝票番号")
            .AddField(227, 0, 50, "DENP", "0", StringAlignment.Far)
            .AddLabel(205, 6, 22, "伝票日付")
            ' fncDate's value is shown through the mask 0000/00/00, so an eight-digit yyyyMMdd
            ' number prints as yyyy/MM/dd.
            .AddCalc(227, 6, 50, fncDate, "0000/00/00", StringAlignment.Far)
            .AddLabel(0, 12, 20, "店舗")
            .AddField(20, 12, 14, "TENPO", "0")
            .AddField(36, 12, 100, "TENPO_NM")
            .AddLabel(0, 18, 20, "仕入先")
            .AddField(20, 18, 150, "SIIRE_NM")
            .AddLabel(0, 24, 20, "担当者")
            .AddField(20, 24, 14, "TANTO", "0")
            .AddField(36, 24, 70, "TANTO_NM")
            .AddLabel(120, 24, 14, "備考")
            .AddField(134, 24, 143, "MEMO")
            ' The lines at 31 and 37.5 frame the column-title band. The returned 32 falls just
            ' inside it, and Height 39 leaves room under the second line.
            .AddLine(0, 31)
            .AddLine(0, 37.5)
            .Height = 39
        End With
        Return 32
    End Function

    ''' <summary>区分の表示（画面の区分と同じ「01 仕入」の形）。</summary>
    Friend Shared Function fncKubnName(ByVal objKUBN As Object) As String
        ' For example, KUBN 11 gives "11 現金仕入" and 2 gives "02 返品". An unlisted 5 gives "05 " with
        ' a trailing space, because strName stays empty.
        Dim intKUBN As Integer = fncCheck_CInt(objKUBN)
        Dim strName As String
        Select Case intKUBN
            Case 1 : strName = "仕入"
            Case 2 : strName = "返品"
            Case 3 : strName = "値引"
            Case 4 : strName = "売変"
            Case 11 : strName = "現金仕入"
            Case 12 : strName = "現金返品"
            Case Else : strName = ""
        End Select
        Return intKUBN.ToString("00") & " " & strName
    End Function

    ''' <summary>品名。部門の行（FLG_NM = 0、JAN 0）は部門名。</summary>
    Friend Shared Function fncLineName(ByVal rows As DataRow()) As Object
        ' Only FLG_NM = 1 prints JAN_NM. Any other value, not just 0, prints BUMON_NM in the name
        ' column.
        If fncCheck_CInt(rows(0)("FLG_NM")) = 1 Then
            Return rows(0)("JAN_NM")
        End If
        Return rows(0)("BUMON_NM")
    End Function

    ''' <summary>部門コードと部門名。</summary>
    Friend Shared Function fncBumon(ByVal r As DataRow) As String
        ' For example, BUMON 7 with BUMON_NM "青果" gives "7 青果". A null name gives "7" after Trim,
        ' because DBNull.ToString() is empty.
        Return (fncCheck_CInt(r("BUMON")).ToString() & " " & r("BUMON_NM").ToString()).Trim()
    End Function

    ''' <summary>税の印（画面の明細の「税」と同じ名称）。</summary>
    Friend Shared Function fncTaxMark(ByVal rows As DataRow()) As Object
        ' CDec requires TAXRATE_D to hold a value; a DBNull there throws an exception.
        Return fncGetTaxName(fncCheck_CInt(rows(0)("TAXKUBN")), CDec(rows(0)("TAXRATE_D")))
    End Function

    ''' <summary>数量の書式（数量小数桁の設定に従う）。</summary>
    Friend Shared Function fncKosuFormat() As String
        ' The detail column and the footer sum both use this format, so both show two decimals or
        ' none.
        If gbln数量小数桁 Then Return "#,##0.00"
        Return "#,##0"
    End Function

End Class
