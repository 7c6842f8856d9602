''' <summary>
''' The front-zone trend views (前区走势图) on the sample draws, the period selector and the ● marks
''' of the 开奖期 row.
''' </summary>
Public Class FrontTrendsATests
    <Fact>
    Public Sub Views_show_the_hand_computed_rows_and_footers()
        Try
            ' In the miss views the last row is 历史最大遗漏 and the one above it holds the 次数 counts.
            Dim v = Draws.View(0, 0, "前区开奖")
            ' In 前区开奖, ball k sits in column k + 1; draw 001 holds 01 and 35, so columns 2 and 36
            ' are marked.
            Assert.Equal({"●", "●", "10"}, {v(0)(2), v(0)(36), v(11)(1)})
            ' The 次数 row counts 07 in 001, 002 and 005, 12 in 001, 003 and 010, and 03 only in
            ' 002.
            Assert.Equal({"3", "3", "1"}, {v(12)(8), v(12)(13), v(12)(4)})

            v = Draws.View(0, 0, "号遗漏")
            ' 01 last came in 006, so at 010 it has missed 4 draws; 11 is drawn in 010.
            Assert.Equal({"4", "●", "3"}, {v(9)(2), v(9)(12), v(12)(8)})
            ' 02 misses its preset 1 and three draws up to 2021004, then the open six after it.
            Assert.Equal({"12", "6", "23"}, {v(13)(2), v(13)(3), v(13)(28)})

            v = Draws.View(0, 0, "尾遗漏")
            ' The tails of 01 07 12 23 35 are listed once each and sorted: 12357.
            Assert.Equal({"√", "5", " 12357", "×"}, {v(0)(2), v(0)(3), v(0)(4), v(4)(2)})
            Assert.Equal({"70%", "4", "6"}, {v(v.Length - 2)(2), v(v.Length - 2)(5), v(v.Length - 1)(11)})

            v = Draws.View(0, 0, "常规个数")
            Assert.Equal({"●", "8", "9"}, {v(0)(6), v(v.Length - 2)(20), v(v.Length - 1)(3)})

            v = Draws.View(0, 0, "和值分组")
            Assert.Equal({"2", "●", "8    80%", "8"}, {v(0)(2), v(8)(6), v(v.Length - 2)(5), v(v.Length - 1)(6)})

            v = Draws.View(0, 0, "号码分段")
            Assert.Equal({"3", "②", "6", "3"}, {v(2)(2), v(2)(5), v(v.Length - 2)(3), v(v.Length - 1)(6)})

            v = Draws.View(0, 0, "散度")
            Assert.Equal({"12", "14", "2", "6"}, {v(0)(2), v(7)(2), v(v.Length - 2)(8), v(v.Length - 1)(6)})

            v = Draws.View(0, 0, "偏度")
            Assert.Equal({"30", "5", "4", "5"}, {v(0)(2), v(1)(2), v(v.Length - 2)(8), v(v.Length - 1)(9)})

            v = Draws.View(0, 0, "跨度")
            Assert.Equal({"34", "●", "2", "8"}, {v(0)(2), v(0)(33), v(v.Length - 2)(26), v(v.Length - 1)(23)})

            v = Draws.View(0, 0, "AC值")
            Assert.Equal({" 2", "4", "7", "4"}, {v(3)(2), v(v.Length - 2)(9), v(v.Length - 1)(6), v(v.Length - 1)(8)})

            v = Draws.View(0, 0, "边距")
            Assert.Equal({"11", "1", "8"}, {v(6)(2), v(v.Length - 2)(3), v(v.Length - 1)(13)})

            v = Draws.View(0, 0, "间距")
            Assert.Equal({"30", "2", "8"}, {v(0)(2), v(v.Length - 2)(22), v(v.Length - 1)(23)})
        Finally
            Draws.CloseData()
        End Try
    End Sub

    <Fact>
    Public Sub Period_selector_redraws_the_view_with_the_latest_issues()
        ' Sixty drawn issues repeating the sample's ten front draws, then one not drawn yet. Number
        ' 07 is drawn three times in every ten issues.
        Dim rows As New List(Of String)
        For i = 1 To 60
            ' (i - 1) Mod 10 cycles the ten sample front draws, so 07 appears 18 times in 60
            ' issues and 15 times in the last 50.
            rows.Add((2021000 + i).ToString() & "|" & Draws.Sample((i - 1) Mod 10).Split("|"c)(1) & "|01 02")
        Next
        ' A trailing undrawn issue is added, as in Sample.
        rows.Add("2021061||")
        Try
            Draws.Load(rows.ToArray())
            Ui.Run(Sub()
                       Dim f = Forms.Fm_data
                       f.Show()
                       f.TVW.SelectedNode = f.TVW.Nodes(0).Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "前区开奖")
                       ' The period is changed after the view is shown, so the test checks the
                       ' redraw itself.
                       f.Cmb_d_q.Text = "全部"
                       Dim v = Draws.Grid()
                       ' The 60 issues plus three footer rows make 63 rows; with "50", 2021011 to
                       ' 2021060 plus the footers make 53.
                       Assert.Equal(63, v.Length)
                       Assert.Equal({"2021001", "2021060", "60", "18"}, {v(0)(0), v(59)(0), v(61)(1), v(62)(8)})
                       f.Cmb_d_q.Text = "50"
                       v = Draws.Grid()
                       Assert.Equal(53, v.Length)
                       Assert.Equal({"2021011", "2021060", "50", "15"}, {v(0)(0), v(49)(0), v(51)(1), v(52)(8)})
                   End Sub)
        Finally
            Draws.CloseData()
        End Try
    End Sub

    <Fact>
    Public Sub Clicking_the_draw_row_toggles_a_mark()
        ' OnMouseDown and OnMouseUp are protected, so reflection is used to drive a click at a
        ' computed point.
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim down = GetType(DataGridView).GetMethod("OnMouseDown", flags)
        Dim up = GetType(DataGridView).GetMethod("OnMouseUp", flags)
        Try
            ' The 开奖期 row is three rows from the end in a draw view, four in a miss view and two
            ' in 后区形态.
            For Each back In {3, 4, 2}
                ' back = 2 picks 后区形态 under the back-zone node, part 1; the others come from the
                ' front-zone node.
                Draws.View(0, If(back = 2, 1, 0), If(back = 3, "前区开奖", If(back = 4, "号遗漏", "后区形态")))
                Ui.Run(Sub()
                           Dim g = Forms.Fm_data.Dgw_v
                           Dim row = g.RowCount - back
                           Dim click = Sub(r As Integer, c As Integer)
                                           ' A negative row aims at the column header, with y at
                                           ' half the header height.
                                           Dim box = If(r < 0, g.GetColumnDisplayRectangle(c, True), g.GetCellDisplayRectangle(c, r, True))
                                           Dim y = If(r < 0, g.ColumnHeadersHeight \ 2, box.Y + box.Height \ 2)
                                           Dim args As New MouseEventArgs(MouseButtons.Left, 1, box.X + box.Width \ 2, y, 0)
                                           down.Invoke(g, New Object() {args})
                                           up.Invoke(g, New Object() {args})
                                       End Sub
                           ' The marks string takes one character per cell from column 3, with "-"
                           ' for empty cells, so character i belongs to column i + 3.
                           Dim marks = Function() String.Concat(g.Rows(row).Cells.Cast(Of DataGridViewCell)().Skip(3).Select(Function(x) If(x.Value, "-").ToString()))
                           Assert.Equal("开奖期", g.Rows(row).Cells(0).Value.ToString())
                           Dim before = marks()
                           ' marked gives the expected string with ● put into the given columns.
                           Dim marked = Function(cols() As Integer) String.Concat(before.Select(Function(ch, i) If(cols.Contains(i + 3), "●"c, ch)))
                           click(row, 9)
                           Assert.Equal(marked({9}), marks())
                           Assert.Equal(Color.Magenta, g.Rows(row).Cells(9).Style.ForeColor)
                           click(row, 12)
                           ' Clicking a header or the row above leaves the marks alone; only cells
                           ' in the 开奖期 row toggle.
                           click(-1, 10)
                           click(row - 1, 11)
                           Assert.Equal(marked({9, 12}), marks())
                           ' A second click on column 9 clears its mark and brings back the old
                           ' character.
                           click(row, 9)
                           Assert.Equal(marked({12}), marks())
                       End Sub)
            Next
        Finally
            Draws.CloseData()
        End Try
    End Sub
End Class
