''' <summary>
''' 仕入モニターリスト。fncMakePrintSQL / fncMakeNowSQL（モニター）の行を 1 明細 1 行で続けて印字し、
''' 伝票ごとに伝票計（原価計・消費税・送料・値引・伝票合計）、最後に総合計を付ける。
''' fncPrint はこの帳票に DataSource を渡さないので、集めた gdtbMonitor を読む。
''' </summary>
Public Class rptMonitor
    Inherits GrapeCity.ActiveReports.SectionReport

    ''' <summary>
    ''' These seven fields are the grouping key and also the slip identity in fncSlipCount; a change
    ''' in any of them starts a new slip group.
    ''' </summary>
    Private Shared ReadOnly mcSlipFields As String() = {"S_DATE", "TENPO", "KUBN", "SIIRE", "SEQ", "DDATE", "DENP"}

    Public Sub New()
        ' The shared gdtbMonitor is bound at construction, so it must be filled before New is
        ' called.
        DataSource = gdtbMonitor
        GroupFields = mcSlipFields

        PageHeader.FontSize = 7
        Detail.FontSize = 7
        GroupFooter.FontSize = 7
        ReportFooter.FontSize = 7

        With PageHeader
            .AddLabel(0, 0, 0, "仕入モニターリスト", 14, StringAlignment.Center, True)
            .AddLabel(0, 2, 10, "店舗", 9)
            .AddField(10, 2, 12, "TENPO", "0", StringAlignment.Near, 9)
            .AddField(22, 2, 60, "TENPO_NM", "", StringAlignment.Near, 9)
            ' Now is evaluated inside the lambda, not once in New.
            .AddCalc(207, 2, 70, Function(r) "作成 " & Now.ToString("yyyy/MM/dd HH:mm"), "", StringAlignment.Far, 9)
            .AddLine(0, 9)
            .AddLine(0, 14)
            .Height = 15
        End With
        ' The column titles sit in the band between the rules at 9 and 14.
        ColumnTitleTop = 9.5

        Detail.Height = 4.5
        AddColumn("SEQ", 6, "SEQ", "0", StringAlignment.Far)
        ' Only the first row passed in is read.
        AddColumn("区分", 11, Function(r) rptSITZ.fncKubnName(r(0)("KUBN")))
        AddColumn("処理日", 16, "S_DATE", "0000/00/00")
        AddColumn("時刻", 12, "KOSTIME", "00:00:00")
        AddColumn("伝票日付", 16, "DDATE", "0000/00/00")
        AddColumn("伝票番号", 12, "DENP", "0", StringAlignment.Far)
        AddColumn("仕入先", 8, "SIIRE", "0", StringAlignment.Far)
        AddColumn("仕入先名", 18, "SIIRE_NM")
        AddColumn("帳合", 7, "CYOUAI", "#", StringAlignment.Far)
        AddColumn("行", 5, "GYO", "0", StringAlignment.Far)
        AddColumn("コード", 21, "JAN", "#")
        Dim rctName As RectangleF = AddColumn("品名", 29, AddressOf rptSITZ.fncLineName)
        AddColumn("部門", 6, "BUMON", "0", StringAlignment.Far)
        AddColumn("ﾒｰｶｰ", 8, "MAKER", "#", StringAlignment.Far)
        Dim rctKosu As RectangleF = AddColumn("数量", 9, "KOSU", rptSITZ.fncKosuFormat(), StringAlignment.Far)
        AddColumn("原単価", 12, "DKINN", "#,##0.##", StringAlignment.Far)
        Dim rctDkei As RectangleF = AddColumn("原価金額", 13, "DKEIN", "#,##0", StringAlignment.Far)
        AddColumn("売単価", 11, "UKINN", "#,##0", StringAlignment.Far)
        Dim rctUkei As RectangleF = AddColumn("売価金額", 13, "UKEIN", "#,##0", StringAlignment.Far)
        AddColumn("税", 14, AddressOf rptSITZ.fncTaxMark)
        ' 委託 prints only when ITAK converts to 1; any other or blank value prints nothing.
        AddColumn("委託", 6, Function(r) If(fncCheck_CInt(r(0)("ITAK")) = 1, "委託", ""))

        ' 伝票計（伝票の見出し行の値。伝票合計は画面と同じ 原価計＋消費税＋送料－値引）
        With GroupFooter
            .Height = 10
            .AddLine(rctName.X, 0.3)
            .AddLabel(rctName.X, 0.5, rctName.Width, "伝票計")
            .AddSum(rctKosu.X, 0.5, rctKosu.Width, "KOSU", rptSITZ.fncKosuFormat())
            ' Cost prints the slip's TDKEIN field, while quantity and sale amount are summed from
            ' the lines.
            .AddField(rctDkei.X, 0.5, rctDkei.Width, "TDKEIN", "#,##0", StringAlignment.Far)
            .AddSum(rctUkei.X, 0.5, rctUkei.Width, "UKEIN")
            ' The text spans from the name column's left edge to the cost column's right edge,
            ' right-aligned so it ends under the cost amounts.
            .AddCalc(rctName.X, 5, rctDkei.Right - rctName.X, AddressOf fncSlipTotal, "", StringAlignment.Far)
        End With

        ' 総合計（伝票数・数量・原価・売価）
        With ReportFooter
            .Height = 8
            .AddLine(0, 1)
            .AddCalc(rctName.X, 1.5, rctName.Width, Function(r) "総合計（" & fncSlipCount(r).ToString() & "）")
            .AddSum(rctKosu.X, 1.5, rctKosu.Width, "KOSU", rptSITZ.fncKosuFormat())
            ' The grand cost total sums line DKEIN, not the per-slip TDKEIN values, so the two can
            ' differ.
            .AddSum(rctDkei.X, 1.5, rctDkei.Width, "DKEIN")
            .AddSum(rctUkei.X, 1.5, rctUkei.Width, "UKEIN")
        End With
    End Sub

    ''' <summary>伝票の消費税・送料・値引と伝票合計。</summary>
    Private Shared Function fncSlipTotal(ByVal rows As DataRow()) As Object
        Dim r As DataRow = rows(0)
        ' For example, TDKEIN 10,000, TAXKIN 1,000, SORYO 500 and NEBIKI 200 give 11,300; CDec
        ' throws on DBNull, so these four columns need values in the first row.
        Dim decTotal As Decimal = CDec(r("TDKEIN")) + CDec(r("TAXKIN")) + CDec(r("SORYO")) - CDec(r("NEBIKI"))
        Return String.Format("消費税 {0:#,##0}　送料 {1:#,##0}　値引 {2:#,##0}　伝票合計 {3:#,##0}", _
                             CDec(r("TAXKIN")), CDec(r("SORYO")), CDec(r("NEBIKI")), decTotal)
    End Function

    ''' <summary>伝票の数。</summary>
    Private Shared Function fncSlipCount(ByVal rows As DataRow()) As Object
        Dim hs As New HashSet(Of String)
        For Each r As DataRow In rows
            ' The seven key values are joined with tabs so that "1","23" and "12","3" stay
            ' distinct; the set keeps each slip once however many lines it has.
            hs.Add(String.Join(vbTab, mcSlipFields.Select(Function(f) r(f).ToString())))
        Next
        ' For example, three distinct keys give "3 伝票".
        Return hs.Count.ToString() & " 伝票"
    End Function

End Class
