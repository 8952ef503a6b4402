' 代替（stand-in）: メーカー製の画面ヘッダパネル cntHeadPanel / cntHeadPanel86 の代わりに、
'   UserControl の上にラベルを並べた小さなパネル。mcntHP_NAME(0～9) を mcntHP_Disp で表示する。
'   0:画面名  1:プログラムID  2:バージョン  3,4:店舗の見出しと番号  5,6:端末の見出しと番号
'   7,8,9:担当者の見出し・コード・名前
Option Strict Off
Option Explicit On

Namespace cntHaedPanel

    Public Class cntHeadPanel
        Inherits UserControl

        ''' <summary>表示する文字（0～9、意味は上の説明のとおり）</summary>
        Public mcntHP_NAME(9) As String

        Private ReadOnly mlblTitle As New Label     ' 0
        Private ReadOnly mlblPgm As New Label       ' 1, 2
        Private ReadOnly mlblInfo As New Label      ' 3～9

        Public Sub New()
            MyBase.New()
            Me.SuspendLayout()
            Me.BackColor = Color.FromArgb(&H1E, &H3C, &H78)
            Me.TabStop = False
            For i As Integer = 0 To 9
                mcntHP_NAME(i) = ""
            Next

            mlblTitle.AutoSize = False
            mlblTitle.ForeColor = Color.White
            mlblTitle.BackColor = Color.Transparent
            mlblTitle.TextAlign = ContentAlignment.MiddleLeft
            mlblTitle.Font = New Font(Me.Font.FontFamily, 18.0!, FontStyle.Bold)

            mlblPgm.AutoSize = False
            mlblPgm.ForeColor = Color.White
            mlblPgm.BackColor = Color.Transparent
            mlblPgm.TextAlign = ContentAlignment.TopRight

            mlblInfo.AutoSize = False
            mlblInfo.ForeColor = Color.Black
            mlblInfo.BackColor = Color.FromArgb(&HE8, &HF0, &HFF)
            mlblInfo.BorderStyle = BorderStyle.FixedSingle
            mlblInfo.TextAlign = ContentAlignment.MiddleLeft
            mlblInfo.Font = New Font(Me.Font.FontFamily, 11.0!, FontStyle.Regular)

            Me.Controls.Add(mlblTitle)
            Me.Controls.Add(mlblPgm)
            Me.Controls.Add(mlblInfo)
            Me.ResumeLayout(False)
        End Sub

        ''' <summary>
        ''' 表示を消す。mcntHP_NAME の値は残す（frmH0301MT は表示前に担当者 8,9 を受け取り、Shown で Init してから 0 を入れる）。
        ''' </summary>
        Public Sub mcntHP_Init()
            mlblTitle.Text = ""
            mlblPgm.Text = ""
            mlblInfo.Text = ""
        End Sub

        ''' <summary>mcntHP_NAME を表示する。</summary>
        Public Sub mcntHP_Disp()
            mlblTitle.Text = fncName(0)
            mlblPgm.Text = (fncName(1) & "  " & fncName(2)).Trim()
            Dim strInfo As String = ""
            strInfo = fncJoin(strInfo, fncName(3) & " " & fncName(4))
            strInfo = fncJoin(strInfo, fncName(5) & " " & fncName(6))
            strInfo = fncJoin(strInfo, fncName(7) & " " & fncName(8) & "  " & fncName(9))
            mlblInfo.Text = strInfo
            mlblInfo.Visible = (strInfo <> "")
            Me.Refresh()
        End Sub

        Private Function fncName(ByVal i As Integer) As String
            Return If(mcntHP_NAME(i), "").Trim()
        End Function

        Private Shared Function fncJoin(ByVal strAll As String, ByVal strPart As String) As String
            strPart = strPart.Trim()
            If strPart = "" Then Return strAll
            If strAll = "" Then Return " " & strPart
            Return strAll & "     " & strPart
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim w As Integer = Me.ClientSize.Width
            Dim h As Integer = Me.ClientSize.Height
            ' 上段：画面名（左）とプログラムID・バージョン（右）
            Dim intTopH As Integer = Math.Max(24, Math.Min(40, h \ 2 - 6))
            mlblPgm.SetBounds(w - 220, 6, 212, 18)
            mlblTitle.SetBounds(8, 4, Math.Max(10, w - 240), intTopH)
            ' 下段：店舗・端末・担当者。フォームは左下に「プリンター」と「処理区分」のラベル（幅約 260）を重ねるので、
            ' 左の 3 割を空ける（フォームが拡大表示されてもラベルと同じ割合で広がる）。
            Dim intLeft As Integer = w * 3 \ 10
            mlblInfo.SetBounds(intLeft, intTopH + 4, Math.Max(10, w - intLeft - 8), 24)
        End Sub

    End Class

End Namespace

Namespace cntHaedPanel86

    ''' <summary>cntHeadPanel と同じパネル（frmH0301MT_設定 が使う版）。</summary>
    Public Class cntHeadPanel86
        Inherits cntHaedPanel.cntHeadPanel
    End Class

End Namespace
