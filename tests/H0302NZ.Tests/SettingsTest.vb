''' <summary>
''' 画面設定（Shift+F5 = F17）：スーパーパスワードの後、項目設定を XML に保存して画面を作り直す。
''' </summary>
Public Class SettingsTest

    ''' <summary>
    ''' Screen settings are stored in this XML file under the startup folder. The tests change it,
    ''' so they back it up and restore it.
    ''' </summary>
    Private Shared ReadOnly mstrXml As String = IO.Path.Combine(Application.StartupPath, "INI", "H0302MT_仕入入力.xml")

    ''' <summary>
    ''' Answers the password dialog by putting strPass into its first TextBox and closing it with
    ''' OK.
    ''' </summary>
    Private Shared Sub subPassWord(ByVal strPass As String)
        ModalAnswer.Answer(Of cls共通.mFrmPassWord)(Sub(f)
                                                       f.Controls.OfType(Of TextBox)().First().Text = strPass
                                                       f.DialogResult = DialogResult.OK
                                                   End Sub)
    End Sub

    <Fact>
    Public Sub 設定を保存すると項目が隠れ初期値が変わり再起動後も残る()
        ' The file text is kept so the Finally block can write it back. Without that, the hidden
        ' item and changed default would carry into other tests.
        Dim strBack As String = IO.File.ReadAllText(mstrXml)
        Try
            Dim frm As New frmH0302MT()
            frm.Show()
            Application.DoEvents()
            Assert.True(frm.chkItaku.Visible)

            subPassWord(gintIniSuperPassWord.ToString)
            ' Sets the settings, then posts F実行 with BeginInvoke, so it runs once the handler has
            ' returned and the settings dialog's loop is processing messages.
            ModalAnswer.Answer(Of frmH0302MT_設定)(Sub(f)
                                                      f.cboUse2.SelectedIndex = 1       '委託仕入 使用しない
                                                      f.txtValue1.Text = "1"            '区分 初期値 02 返品
                                                      f.BeginInvoke(Sub() f.CntFP.cntFkey_Down_Chk(F実行))
                                                  End Sub)
            ModalAnswer.Message(DialogResult.Yes)
            ' F設定 is fired through CntFP directly, without keystrokes. The password dialog comes
            ' first, then the settings dialog, then the Yes confirmation.
            frm.CntFP.cntFkey_Down_Chk(F設定)

            Assert.False(frm.chkItaku.Visible)
            Assert.Equal(1, frm.cboKUBUN.SelectedIndex)
            frm.Close()

            '再起動しても残る
            Dim frm2 As New frmH0302MT()
            frm2.Show()
            Application.DoEvents()
            Assert.False(frm2.chkItaku.Visible)
            Assert.Equal(1, frm2.cboKUBUN.SelectedIndex)
            frm2.Close()
        Finally
            IO.File.WriteAllText(mstrXml, strBack)
        End Try
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

    <Fact>
    Public Sub パスワードが違うと何も変わらない()
        Dim strBack As String = IO.File.ReadAllText(mstrXml)
        Dim frm As New frmH0302MT()
        frm.Show()
        Application.DoEvents()

        Dim lstMsg As New List(Of String)
        ' The super password plus one is always wrong, which should give the message and leave the
        ' file as it was.
        subPassWord((gintIniSuperPassWord + 1).ToString)
        ModalAnswer.Message(DialogResult.OK, lstMsg)
        frm.CntFP.cntFkey_Down_Chk(F設定)

        Assert.Contains("パスワードが違います", lstMsg.Single())
        ' Compares the whole file text to show nothing was written.
        Assert.Equal(strBack, IO.File.ReadAllText(mstrXml))
        Assert.True(frm.chkItaku.Visible)
        frm.Close()
        Assert.Empty(ModalAnswer.Unanswered)
    End Sub

End Class
