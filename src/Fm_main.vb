''' <summary>
''' Runs the betting window: it builds the 35 front-zone ball buttons, collects the chosen ones into
''' every five-number ticket in TmpTB, and shows the tickets through the virtual grid dgw. The
''' selection lives only in the buttons' BackColor, which Button86_Click reads back as HotPink.
''' Dgw_d edits Fm_start's draw table through the shared binding source. Button87 saves those edits
''' through Fm_start and then recomputes the issue to bet on with S_setQ. Closing this window also
''' closes Fm_start.
''' </summary>
Public Class Fm_main

    Dim kfunc As New KFUN
    Public Dkrgs As Integer = 0
    Public TmpTB As New DataTable("TmpTB") '投注结果:列 0 投注号码,列 1 为 0。
    Public TTB As New DataTable("TTB")     '合并后区时的临时表,结构同 TmpTB。
    ''' <summary>
    ''' Bounds 0 to 34 give 35 buttons; index i holds ball i + 1.
    ''' </summary>
    Private Qbtn(34) As Button             '前区 01-35 号球。

    Public Sub New()
        InitializeComponent()
        For Each t As DataTable In New DataTable() {TmpTB, TTB}
            t.Columns.Add("tzhm", GetType(String))
            t.Columns.Add("n", GetType(Integer))
        Next
        For i = 0 To Qbtn.Length - 1
            ' Seven balls per row with steps of 30 and 26 pixels make a 7 by 5 grid: i = 8 (ball
            ' 09) lands at column 1, row 1, so at (34, 30); "00" gives two digits, as in the draw
            ' strings.
            Qbtn(i) = New Button With {.Text = (i + 1).ToString("00"), .BackColor = Color.WhiteSmoke, .FlatStyle = FlatStyle.Popup, _
                .Size = New Size(28, 24), .Location = New Point(4 + (i Mod 7) * 30, 4 + (i \ 7) * 26)}
            ' Every ball shares one handler, which tells the balls apart by sender.
            AddHandler Qbtn(i).Click, AddressOf Btn_ball_Click
            Panel2.Controls.Add(Qbtn(i))
        Next
    End Sub

    Private Sub Fm_main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Together, the three styles give double-buffered painting.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        ' The columns exist only once the data source is set, so headers are named after it;
        ' columns 0 to 2 are issue, front and back.
        Dgw_d.DataSource = Fm_start.TbDltBindingSource
        Dgw_d.Columns(0).HeaderText = "期号" : Dgw_d.Columns(1).HeaderText = "前区" : Dgw_d.Columns(2).HeaderText = "后区"
        S_setQ()
        ' Each tick calls Fm_start.S_regSoft.
        Timer1.Start()
    End Sub

    Private Sub Fm_main_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Fm_start.Close()
    End Sub

    ''投注期号:第一个未开奖的期号,全部已开奖时取最后一期。
    Public Sub S_setQ()
        Dim i As Integer, q As String = ""
        Cmb_q.Items.Clear()
        For i = 0 To Fm_start.TalraniaDataSet.TbDlt.Rows.Count - 1
            Cmb_q.Items.Add(Fm_start.TalraniaDataSet.TbDlt.Rows(i).Item(0))
            ' An empty front column marks an issue not yet drawn, and only the first such issue is
            ' kept: with 001 drawn and 002 and 003 empty, q is 002.
            If q = "" And Fm_start.TalraniaDataSet.TbDlt.Rows(i).Item(1).ToString = "" Then q = Fm_start.TalraniaDataSet.TbDlt.Rows(i).Item(0)
        Next
        ' When every issue is drawn, the last one is used; with no rows, q stays empty and so does
        ' the combo text.
        If q = "" And Cmb_q.Items.Count > 0 Then q = Cmb_q.Items(Cmb_q.Items.Count - 1)
        Cmb_q.Text = q
    End Sub

    ''保存开奖数据
    Private Sub Button87_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button87.Click
        ' Saving can fill the issue being bet on, so S_setQ must run afterwards to move the combo
        ' to the next undrawn issue.
        Fm_start.S_DataUp()
        S_setQ()
        lb_wning.Text = "开奖数据已保存..."
    End Sub

    Private Sub Btn_ball_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The sender is wrapped in a one-element array so one routine serves a single ball here
        ' and all balls in Btn_all_Click.
        kfunc.S_ComSet_Btn(New Button() {sender}, 2)
    End Sub

    Private Sub Btn_all_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_all.Click
        ' The button's caption doubles as its state, switching between 全 and 清.
        If Btn_all.Text = "全" Then
            kfunc.S_ComSet_Btn(Qbtn, 1)
            Btn_all.Text = "清"
        Else
            kfunc.S_ComSet_Btn(Qbtn, 0)
            Btn_all.Text = "全"
        End If
    End Sub

    ''生成投注:所选前区号码的全部五码组合。
    Private Sub Button86_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button86.Click
        ' Buttons are scanned in number order, so q is ascending, each ticket is ascending and
        ' tickets come out in lexical order.
        Dim q As New List(Of String)
        Dim a, b, c, d, f As Integer
        For Each btn As Button In Qbtn
            If btn.BackColor = Color.HotPink Then q.Add(btn.Text)
        Next
        S_cln_TmpTB()
        ' Strictly rising indices give C(n,5) tickets: 7 balls give 21, all 35 give 324632, and
        ' under 5 balls no loop runs, so the count is 0 注.
        For a = 0 To q.Count - 5
            For b = a + 1 To q.Count - 4
                For c = b + 1 To q.Count - 3
                    For d = c + 1 To q.Count - 2
                        For f = d + 1 To q.Count - 1
                            ' Each ticket is 14 characters (five two-digit numbers and four
                            ' spaces), the length S_delhou keeps.
                            TmpTB.Rows.Add(q(a) & " " & q(b) & " " & q(c) & " " & q(d) & " " & q(f), 0)
                        Next
                    Next
                Next
            Next
        Next
        S_cal_result()
    End Sub

    ''投注结果显示到 dgw,注数显示到状态栏。
    Public Sub S_cal_result()
        ' Going through 0 rebuilds the rows even when the count is unchanged; Invalidate then
        ' repaints, so CellValueNeeded supplies the new tickets.
        dgw.RowCount = 0
        dgw.RowCount = TmpTB.Rows.Count
        dgw.Invalidate()
        lb_wning.Text = "共 " & TmpTB.Rows.Count & " 注"
    End Sub

    Private Sub dgw_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles dgw.CellValueNeeded
        ' This guards against the grid asking for a row past the table's current end.
        If e.RowIndex >= TmpTB.Rows.Count Then Exit Sub
        ' Column 0 shows a 1-based ticket number, and every other column shows the ticket text.
        If e.ColumnIndex = 0 Then e.Value = e.RowIndex + 1 Else e.Value = TmpTB.Rows(e.RowIndex)(0)
    End Sub

    Public Sub S_cln_TmpTB()
        TmpTB.Rows.Clear()
    End Sub

    Public Sub S_cln_TTB()
        TTB.Rows.Clear()
    End Sub

    ''清除投注结果中的后区号码,只留前 14 个字符(五个前区号码)。
    Public Sub S_delhou()
        Dim i As Integer
        For i = 0 To TmpTB.Rows.Count - 1
            ' Mid is 1-based: characters 1 to 14 are kept, and shorter strings stay as they are.
            TmpTB.Rows(i)(0) = Mid(TmpTB.Rows(i)(0), 1, 14)
        Next
        S_cal_result()
    End Sub

    ''关闭输入法
    Public Sub s_ime(ByVal t As TextBox)
        t.ImeMode = ImeMode.Disable
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Fm_start.S_regSoft()
    End Sub

    Private Sub Tools_data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tools_data.Click
        ' Mono scrolls a bound grid to the binding's current row and throws when the grid cannot show one
        ' whole row: the data window's hidden draw grid shares this window's binding, so it is made tall enough.
        Fm_data.Dgw_d.Height = 80
        Fm_data.Show()
    End Sub

    Private Sub Tools_award_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tools_award.Click
        Fm_award.Show()
    End Sub

    Private Sub Tools_fasthq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tools_fasthq.Click
        Fm_fasthq.Show()
    End Sub

    Private Sub Tools_about_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tools_about.Click
        Fm_about.Show()
    End Sub

    Private Sub Tools_key_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tools_key.Click
        fm_zhregs.Show()
    End Sub
End Class
