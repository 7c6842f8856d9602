''' <summary>
''' Registration dialog with four code boxes. Each box's TextChanged handler refreshes the register
''' button and then moves focus once the box is full, so typing runs from T_rg2 to T_rg5 and on to
''' Btn_rg1. Loading clears the boxes and focuses the trial button, which only hides the form. The
''' register button answers with a message box.
''' </summary>
Public Class fm_zhregs

    ''执行读入过程
    Private Sub R_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Double buffering, user painting and painting only in WM_PAINT reduce flicker when the
        ' form redraws.
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' Argument 1 only clears the four boxes, so the form stays visible.
        S_Rfails(1)
        Btn_rg2.Select()
    End Sub

    ''帮助
    Private Sub help2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_help2.Click

        Dim Position As Point
        ' These are screen coordinates: 330 pixels left of the form's right edge and 30 below its
        ' top. PointToClient turns them into form coordinates for ToolTip.Show, which keeps the
        ' tip up for 10000 ms.
        Position.X = Me.Right - 330
        Position.Y = Me.Top + 30
        ' Help.ShowPopup does nothing under Mono, so the same text shows as a tip at that point.
        Dim tip As New ToolTip
        tip.Show("以下途径均可完成注册:" + Chr(13) + Chr(10) + _
                "   1.工、农行(含网银)" + Chr(13) + Chr(10) + _
                "   2.示例淘宝店" + Chr(13) + Chr(10) + _
                "   3.财富通" + Chr(13) + Chr(10) + _
                "   4.QQ、微信红包" + Chr(13) + Chr(10) + _
                "   5.支付宝" + Chr(13) + Chr(10) + _
                Chr(13) + Chr(10) + _
                "账号及注册流程可查阅:" + Chr(13) + Chr(10) + _
                "   a.官网 www.lottery-tool.example" + Chr(13) + Chr(10) + _
                "   b.程序帮助文档" + Chr(13) + Chr(10) _
                , Me, PointToClient(Position), 10000)
    End Sub

    ''注册时,继续试用
    Private Sub Btn_rg2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_rg2.Click
        ' Hide does not dispose the form, so the entered text stays if it is shown again.
        Hide()
    End Sub

    ''注册录入检测
    Private Sub S_Tcheck(ByVal s As Integer)
        Dim tt(0 To 4) As TextBox
        tt(1) = T_rg2
        tt(2) = T_rg3
        tt(3) = T_rg4
        tt(4) = T_rg5
        ' Index s runs 1 to 4 for T_rg2 to T_rg5. For s of 1 to 3, a box filled to its MaxLength
        ' passes focus to the next box, selecting any text already there so new typing replaces
        ' it.
        If s <> 4 Then
            If tt(s).TextLength = tt(s).MaxLength Then
                If tt(s + 1).Text <> "" Then tt(s + 1).SelectAll()
                tt(s + 1).Focus()
            ElseIf s = 4 Then
                If tt(s).TextLength = tt(s).MaxLength Then
                    If tt(s).Text <> "" Then tt(s).SelectAll()
                    tt(s).Focus()
                End If
            End If
        End If
    End Sub

    ''注册键设置
    Private Sub S_BtnEnb()
        ' All four boxes need exactly 4 characters. Filling T_rg5 last focuses Btn_rg1, but if
        ' T_rg2 completes the set, S_Tcheck(1) then moves focus on to T_rg3.
        If T_rg2.TextLength = 4 And T_rg3.TextLength = 4 And T_rg4.TextLength = 4 And T_rg5.TextLength = 4 Then
            Btn_rg1.Enabled = True
            Btn_rg1.Focus()
        Else
            Btn_rg1.Enabled = False
        End If
    End Sub

    ''注册过程加载
    Private Sub S_Rfails(ByVal s As Integer)
        T_rg2.Text = "" : T_rg3.Text = "" : T_rg4.Text = "" : T_rg5.Text = ""
        ' Only s = 0 hides the form.
        If s = 0 Then Visible = False
    End Sub

    ''自动步进读入检测
    Private Sub T_rg2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_rg2.TextChanged
        Fm_main.s_ime(T_rg2)
        S_BtnEnb()
        S_Tcheck(1)
    End Sub

    Private Sub T_rg3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_rg3.TextChanged
        Fm_main.s_ime(T_rg3)
        S_BtnEnb()
        S_Tcheck(2)
    End Sub

    Private Sub T_rg4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_rg4.TextChanged
        Fm_main.s_ime(T_rg4)
        S_BtnEnb()
        S_Tcheck(3)
    End Sub

    Private Sub T_rg5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_rg5.TextChanged
        Fm_main.s_ime(T_rg5)
        S_BtnEnb()
        S_Tcheck(4)
    End Sub

    ''注册检测
    Private Sub Btn_rg1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_rg1.Click

        ' Style 16 + 0 gives a critical icon with only an OK button. The boxes' text is not read
        ' here.
        MsgBox("操作有误:" + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                "● 可能没有注意区分大小写;" + Chr(13) + Chr(10) + _
                "● 也可能录入了错误的注册序列号!" + Chr(13) + Chr(10) + _
                "● 如有必要,请与作者联系获得技术支持!" + Chr(13) + Chr(10) + _
                "   欢迎您继续试用本程序!" + Chr(13) + Chr(10) + _
                Chr(13) + Chr(10) + _
                "★ 特别提醒:" + Chr(13) + Chr(10) + _
                "   如果您是注册用户," + Chr(13) + Chr(10) + _
                "   请从您注册时登记的邮箱(一般是QQ邮箱)中收取正式版! " _
                , 16 + 0, "抱歉...")
    End Sub

End Class
