''' <summary>
''' 仕入伝票（その他名 272「返品伝票日付」が 1 の時の様式）。この設定では返品の伝票日付が 2099/12/31（未定）で
''' 保存されるので、伝票日付はその時「未定」と印字する。明細は仕入先に渡す原価だけ（売価は印字しない）。
''' </summary>
Public Class rptISIMARU
    Inherits GrapeCity.ActiveReports.SectionReport

    ''' <summary>
    ''' The unfixed slip date as a yyyyMMdd number, compared against the numeric form of DDATE.
    ''' </summary>
    Private Const mcDDATE_未定 As Integer = 20991231

    Public Sub New()
        ' Each group starts a new page, so every slip prints on its own page or pages.
        GroupFields = rptSITZ.gcSlipFields
        NewPageOnGroup = True

        ' fncSlipHeader draws the header and returns where the column titles start; fncDDATE
        ' supplies the date cell.
        ColumnTitleTop = rptSITZ.fncSlipHeader(PageHeader, "仕　入　伝　票", AddressOf fncDDATE)

        Detail.Height = 7
        AddColumn("行", 8, "GYO", "0", StringAlignment.Far)
        AddColumn("コード", 30, "JAN", "#")
        Dim rctName As RectangleF = AddColumn("品名", 100, AddressOf rptSITZ.fncLineName)
        Dim rctKosu As RectangleF = AddColumn("数量", 22, "KOSU", rptSITZ.fncKosuFormat(), StringAlignment.Far)
        Dim rctDkin As RectangleF = AddColumn("原単価", 26, "DKINN", "#,##0.##", StringAlignment.Far)
        Dim rctDkei As RectangleF = AddColumn("原価金額", 30, "DKEIN", "#,##0", StringAlignment.Far)
        AddColumn("税", 30, AddressOf rptSITZ.fncTaxMark, "", StringAlignment.Center)

        GroupFooter.Height = 14
        ' The totals reuse the rectangles AddColumn returned, so they line up under the name,
        ' quantity and cost-amount columns.
        GroupFooter.AddLine(0, 0.5)
        GroupFooter.AddLabel(rctName.X, 1, rctName.Width, "合　計")
        GroupFooter.AddSum(rctKosu.X, 1, rctKosu.Width, "KOSU", rptSITZ.fncKosuFormat())
        GroupFooter.AddSum(rctDkei.X, 1, rctDkei.Width, "DKEIN")
        ' The tax row prints TAXKIN as a field, not as a sum of lines.
        GroupFooter.AddLabel(rctDkin.X, 7, rctDkin.Width, "消費税", 0, StringAlignment.Far)
        GroupFooter.AddField(rctDkei.X, 7, rctDkei.Width, "TAXKIN", "#,##0", StringAlignment.Far)
    End Sub

    ''' <summary>伝票日付。2099/12/31 は「未定」。</summary>
    Private Shared Function fncDDATE(ByVal rows As DataRow()) As Object
        ' The comparison goes through fncCheck_CInt, so a slash-formatted DDATE also matches; a
        ' blank or null DDATE becomes 0 and prints unchanged.
        If fncCheck_CInt(rows(0)("DDATE")) = mcDDATE_未定 Then Return "未定"
        Return rows(0)("DDATE")
    End Function

End Class
