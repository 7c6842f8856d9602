''' <summary>
''' About box that fills its labels from the main form when it loads. Its link labels hand fixed web
''' and mail addresses to xdg-open.
''' </summary>
Public Class Fm_about

    Private Sub about_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '减少string控件闪烁
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        ' The last five title characters are treated as the version, e.g. "Foo V1.02" gives name
        ' "Foo" and version "V1.02"; the title needs at least five characters.
        Lb_softname.Text = Trim(Mid(Fm_main.Text, 1, Fm_main.Text.Length - 5))
        lb_vesion.Text = Trim(Mid(Fm_main.Text, Fm_main.Text.Length - 4, Fm_main.Text.Length))
        ' Registration is inferred from the text of the main form's Lb_r label.
        If Fm_main.Lb_r.Text = "近期开奖" Then
            L_reg.Text = "授权状态:已注册"
        Else
            L_reg.Text = "授权状态:未注册"
        End If
        ' Gives focus to the picture box rather than a link.
        Pbox_about.Select()
    End Sub

    Private Sub Link_email_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_email.LinkClicked
        Dim mail As String = "mailto:support@lotterysoft.example" '不要漏了mailto:
        ' xdg-open launches the desktop's default handler for the address.
        System.Diagnostics.Process.Start("xdg-open", mail)
    End Sub

    Private Sub Link_web_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_web.LinkClicked
        Dim web As String = "http://www.lotterysoft.example"
        System.Diagnostics.Process.Start("xdg-open", web)
    End Sub

    Private Sub Link_taobao_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link_taobao.LinkClicked
        Dim taobao As String = "http://shop.lotterysoft.example/"
        System.Diagnostics.Process.Start("xdg-open", taobao)
    End Sub
End Class
