''' <summary>
''' KFUN's number rules, control setters and grid helpers, each checked against its doc comment
''' with hand-computed values.
''' </summary>
Public Class KfunTests
    ''' <summary>
    ''' xUnit builds a new KfunTests for each test, so each test gets its own K and nothing carries
    ''' over between them.
    ''' </summary>
    Private ReadOnly K As New KFUN()

    ''' <summary>Asserts that f gives expected(i) for input(i).</summary>
    Private Shared Sub Check(ByVal f As Func(Of String, Object), ByVal input() As String, ByVal expected() As Integer)
        For i = 0 To input.Length - 1
            ' The message is built before Assert.True is called, so f runs twice for every input,
            ' not only on failure; any f passed here must give the same result both times.
            Assert.True(expected(i) = CInt(f(input(i))), input(i) & " should give " & expected(i) & ", gives " & CStr(f(input(i))))
        Next
    End Sub

    ''' <summary>A string of numbers summing to n: one token below 100, else 99 and the rest.</summary>
    Private Shared Function Sum(ByVal n As Integer) As String
        ' Keeping each token below 100 lets one helper reach the sums the band tests need: Sum(48)
        ' gives "48" and Sum(132) gives "99 33"; from 199 up the second token would need three
        ' digits.
        Return If(n < 100, n.ToString("00"), "99 " & (n - 99).ToString("00"))
    End Function

    <Fact>
    Public Sub PrimeTest()
        ' Leading zeros must not matter ("07" and "7" agree), and the expected values count 1 as
        ' well as 2 and 7, while 0 and 9 give 0.
        Check(Function(s) K.F_zh_str(s), {"0", "1", "2", "07", "7", "9"}, {0, 1, 1, 1, 1, 0})
        ' The integer form has to agree with the string form and reach up to 31 and 35 of the
        ' front range.
        Check(Function(s) K.F_zh_int(CInt(s)), {"0", "2", "31", "35"}, {0, 1, 1, 0})
    End Sub

    <Fact>
    Public Sub SortAndStrip()
        ' Mode 1 reads two-digit tokens, sorts them and drops the repeated 12.
        Assert.Equal("03 12", CStr(K.F_sortstr("12 03 12", 1)))
        Assert.Equal("00 35", CStr(K.F_sortstr("35 00", 1)))
        ' Mode 2 reads single digits, so "707" also loses its repeat and comes back sorted.
        Assert.Equal("07", CStr(K.F_sortstr("707", 2)))
        ' 36 lies past the 1..35 range and is expected to throw, not to be skipped.
        Assert.ThrowsAny(Of IndexOutOfRangeException)(Function() K.F_sortstr("36", 1))
        Assert.Equal("11", CStr(K.F_StrN("01 10")))
    End Sub

    <Fact>
    Public Sub TopUps()
        ' 1..35: from 35 down past the barred 35; from 1 up, a number in both lists is barred.
        Assert.Equal("03 07 33 34", CStr(K.F_SDKr_ltc("03 07", "35", 4, 0)))
        ' Counting up from 1, 01 is free but 07 is barred, so 01 joins the chosen 03 and output is
        ' sorted.
        Assert.Equal("01 03", CStr(K.F_SDKr_ltc("03 07", "07", 2, 1)))
        ' When str already holds more numbers than n asks for, it comes back unchanged.
        Assert.Equal("03 07 09", CStr(K.F_SDKr_ltc("03 07 09", "", 2, 0)))
        ' The back-range version counts down from 12: 12 is barred, so 11 and 10 join 05.
        Assert.Equal("05 10 11", CStr(K.F_SDKr_ltcHQ("05", "12", 3, 0)))
        Assert.Equal("02 03", CStr(K.F_SDKr_ltcHQ("", "01", 2, 1)))
        ' Pools 6 1 5 3 2 4 and 9 11 10 8 12 7, output in pool order.
        Assert.Equal("01 05 03", CStr(K.F_SDKr_A("01", "06", 3, 1)))
        ' Mode 0 walks from the end: 04 is barred, then 02 and 03 are taken and written in pool
        ' order, 03 first.
        Assert.Equal("03 02", CStr(K.F_SDKr_A("", "04", 2, 0)))
        ' From the end of the B pool 07 is the first free number; 11 precedes it in the pool.
        Assert.Equal("11 07", CStr(K.F_SDKr_B("11", "", 2, 0)))
        Assert.Equal("11", CStr(K.F_SDKr_B("", "09", 1, 1)))
        ' 1..10: ks 35 is skipped, and a 0 in str is no number of the pool.
        Assert.Equal("05 09 10", CStr(K.F_SDKr_sou("05", "01 35", 3, 0)))
        Assert.Equal("02 03", CStr(K.F_SDKr_sou("03", "01", 2, 1)))
        ' The 00 is dropped, and counting down fills the single place with 10.
        Assert.Equal("10", CStr(K.F_SDKr_sou("00", "", 1, 0)))
        ' Pools 25 20 13 18 23 16 17 14 19 12 21 22 11 24 15 and 34 27 35 29 33 31 32 30 26 28:
        ' a ks 01 bars nothing, so the chosen 25 and 34 stay.
        Assert.Equal("25 15", CStr(K.F_SDKr_zhong("25", "01 13", 2, 0)))
        ' From the start of the first pool, 25 is barred, leaving 20 and 13.
        Assert.Equal("20 13", CStr(K.F_SDKr_zhong("", "25", 2, 1)))
        Assert.Equal("34 27", CStr(K.F_SDKr_end("34", "01", 2, 1)))
        ' From the end of the second pool, 28 is barred and 26 comes next.
        Assert.Equal("26", CStr(K.F_SDKr_end("", "28", 1, 0)))
    End Sub

    <Fact>
    Public Sub SpanAcScatterSlant()
        ' Largest minus smallest: 30 - 03 = 27.
        Assert.Equal(27, CInt(K.F_Kuadu("03 12 30", 1)))
        ' Mode 2 reads digits, 9 - 1 = 8, and mode 0 gives the same for this string.
        Assert.Equal(8, CInt(K.F_Kuadu("3921", 2)))
        Assert.Equal(8, CInt(K.F_Kuadu("3921", 0)))
        ' An empty string yields -101 rather than a span.
        Assert.Equal(-101, CInt(K.F_Kuadu("", 1)))
        ' Differences 1 2 3, less 2; 0 and 3, less 2; 1 3 6 2 5 3 with no subtraction for kd 2.
        Assert.Equal(1, CInt(K.F_AC("01 02 04", 1, 3)))
        Assert.Equal(0, CInt(K.F_AC("01 01 04", 1, 3)))
        Assert.Equal(5, CInt(K.F_AC("1247", 2)))
        ' Each number's distance to its nearest neighbour is 1, 1 and 8; the largest, 8, is the
        ' result.
        Assert.Equal(8, CInt(K.F_scatter("01 02 10", 1)))
        Assert.Equal(4, CInt(K.F_scatter("159", 2)))
        ' A single number has no neighbour and gives 100; an empty string gives -1.
        Assert.Equal(100, CInt(K.F_scatter("07", 1)))
        Assert.Equal(-1, CInt(K.F_scatter("", 1)))
        ' 05 is 1 from 04 and 20 is 2 from 18; the largest nearest distance is 2.
        Assert.Equal(2, CInt(K.F_slant("05 20", "04 18", 1)))
        ' Fewer numbers in tstr than in ystr, and more (digits 1 and 9 against 5).
        Assert.Equal(1, CInt(K.F_slant("05", "04 18", 1)))
        Assert.Equal(4, CInt(K.F_slant("19", "5", 2)))
        ' An empty ystr gives 100 and an empty tstr gives -1, matching the scatter sentinels.
        Assert.Equal(100, CInt(K.F_slant("05 20", "", 1)))
        Assert.Equal(-1, CInt(K.F_slant("", "04 18", 1)))
    End Sub

    <Fact>
    Public Sub GapsEdgesAndTails()
        ' The numbers strictly between neighbours are counted: (5 - 2 - 1) + (9 - 5 - 1) = 5.
        Assert.Equal(5, CInt(K.F_jianqu("02 05 09", 0, 1)))
        ' Here the gaps are 18 and 14, and the second argument 1 keeps only the last digit of 32.
        Assert.Equal(2, CInt(K.F_jianqu("01 20 35", 1, 1)))
        Assert.Equal(14, CInt(K.F_jianqu("193", 0, 2)))
        ' (smallest - 1) + (defnum - largest) for defnum 35, 33, 22, 15, 11, 12; kd 6 is 0..9.
        Dim bju = {"03 12 30", "03 12 30", "05 20", "02 15", "01 11", "28", "03 11"}
        Dim want = {7, 5, 6, 1, 0, 3, 3}
        ' kd 6 traced: "28" as digits 2 and 8 gives (2 - 0) + (9 - 8) = 3.
        For kd = 1 To 7
            Assert.Equal(want(kd - 1), CInt(K.F_bju(bju(kd - 1), kd)))
        Next
        Assert.Equal(7, CInt(K.F_WeiWeijihe("03 12 30", 0, 1)))
        Assert.Equal(4, CInt(K.F_WeiWeijihe("03 12 39", 1, 1)))
        Assert.Equal(14, CInt(K.F_WeiWeijihe("123", 0, 2)))
    End Sub

    <Fact>
    Public Sub BandedIndexes()
        ' Sums 96 (the example), then both sides of 49, 77, 104 and 132.
        Check(Function(s) K.F_heZu(s), {"01 10 20 30 35", Sum(48), Sum(49), Sum(76), Sum(77), Sum(103), Sum(104), Sum(131), Sum(132)}, {2, 0, 1, 1, 2, 2, 3, 3, 4})
        Assert.Equal(4, CInt(K.F_haoDuan("01 02 12 33", "1")))
        Assert.Equal({1, 2, 2, 2, 2, 2, 1}, CType(K.F_haoDuan("05 06 10 11 15 16 20 21 25 26 30 31", "0"), Integer()))
        ' A single number v lies |v - 18| from the centre: both sides of 20, 38, 51 and 68.
        Check(Function(s) K.F_ToHeart(s), {"01 10 20 30 35", "37", "38", "55", "56", "68", "69", "85", "86"}, {3, 0, 1, 1, 2, 2, 3, 3, 4})
        ' 34 + 20 + 2 = 56; 3 + 1 + 0 = 4; a lone 18 reads 18 - 0 and 0 - 18, so 36.
        Check(Function(s) K.F_symmetry(s), {"01 10 20 30 35", "01 02 18 03 04", "18"}, {3, 0, 2})
        ' 56 + 56 = 112; a lone v from 18 up gives (v - 18) + (v + 18) = 2v: 38, 40, 70, 72, 96, 98,
        ' 130 and 132.
        Check(Function(s) K.F_Polymerize(s), {"01 10 20 30 35", "19", "20", "35", "36", "48", "49", "65", "66"}, {3, 0, 1, 1, 2, 2, 3, 3, 4})
        ' 34 + 20 + 0 + 20 + 34 = 108; against an empty strlst the sum itself: both sides of 34, 56,
        ' 95 and 117.
        Assert.Equal(3, CInt(K.F_boli("01 10 20 30 35", "35 30 20 10 01")))
        ' Each Sum value sits one below or on a band edge, so every edge is checked from both
        ' sides.
        Check(Function(s) K.F_boli(s, ""), {Sum(33), Sum(34), Sum(55), Sum(56), Sum(94), Sum(95), Sum(116), Sum(117)}, {0, 1, 1, 2, 2, 3, 3, 4})
        ' AC + slant + scatter: 0 + 0 + 1; 0 + 25 + 1; 3 + 29 + 13; 3 + 30 + 18; 3 + 30 + 31.
        Assert.Equal(0, CInt(K.F_Acss("01 02 03 04 05", "01 02 03 04 05")))
        Assert.Equal(1, CInt(K.F_Acss("01 02 03 04 05", "26 27 28 29 30")))
        Assert.Equal(2, CInt(K.F_Acss("01 08 15 22 35", "30 31 32 33 34")))
        Assert.Equal(3, CInt(K.F_Acss("01 02 03 04 22", "31 32 33 34 35")))
        Assert.Equal(4, CInt(K.F_Acss("01 02 03 04 35", "31 32 33 34 35")))
    End Sub

    <Fact>
    Public Sub FiveElements()
        Assert.Equal("水火木", CStr(K.F_WX("123", 0, 1)))
        Assert.Equal("金金土土土", CStr(K.F_WX("49050", 1, 1)))
        ' 12 is in no group of the 11-number table, and three slots stay unfilled: all read as 0.
        Assert.Equal({0, 1, 0, 0, 0}, CType(K.F_WX("12 03", 2), Integer()))
        Assert.Equal("木水土金火", CStr(K.F_WX("15 13 14 09 06", 3, 1)))
        Assert.Equal("土水木金火", CStr(K.F_WX("35 24 28 33 31", 4, 1)))
        Assert.Equal("水土", CStr(K.F_WX("12 11", 5, 1)))
        Assert.Equal("金土火火水木", CStr(K.F_WX("33 32 31 30 01 15", 6, 1)))
        Assert.Equal("水", CStr(K.F_WX("13", 7, 1)))
        ' Mode 7 accepts a single number; a second one is expected to run past its storage and
        ' throw.
        Assert.ThrowsAny(Of IndexOutOfRangeException)(Function() K.F_WX("13 14", 7))
        ' Indexes follow the 金木水火土 order, so 0 and 4 are its two ends.
        Assert.Equal("金", CStr(K.F_wxCN(0)))
        Assert.Equal("土", CStr(K.F_wxCN(4)))
    End Sub

    <Fact>
    Public Sub ControlSetters()
        ' Controls are created and changed on the UI thread held by Ui.
        Ui.Run(Sub()
                   ' x is typed Object, so Checked is read through late binding and works for
                   ' check boxes and radio buttons alike.
                   Dim checked = Function(boxes As Object()) String.Join("", boxes.Select(Function(x) If(x.Checked, "1", "0")))
                   ' Box 1 is disabled and box 2 hidden.
                   Dim c = {New CheckBox(), New CheckBox() With {.Enabled = False}, New CheckBox() With {.Visible = False}, New CheckBox()}
                   K.S_ComSet_Chk(c)
                   Assert.Equal("0000", checked(c))
                   ' Only box 0 changes: the disabled and hidden boxes are skipped, and box 3 lies
                   ' outside the range given.
                   K.S_ComSet_Chk(c, 1, , 2)
                   Assert.Equal("1000", checked(c))
                   ' Mode 2 inverts each enabled, visible box: box 0 goes off and box 3 on.
                   K.S_ComSet_Chk(c, 2, 0)
                   Assert.Equal("0001", checked(c))
                   c(0).Checked = True : c(1).Checked = True : c(2).Checked = True
                   K.S_ComSet_Chk(c, 0, 1)
                   ' Clearing reaches the disabled and hidden boxes too, while box 0, before the
                   ' start position 1, stays checked.
                   Assert.Equal("1000", checked(c))

                   ' Radio buttons have no Visible test, so the hidden one is set too.
                   Dim r = {New RadioButton(), New RadioButton() With {.Enabled = False}, New RadioButton() With {.Visible = False}}
                   K.S_ComSet_Rad(r, 1)
                   Assert.Equal("101", checked(r))
                   r(0).Checked = False
                   K.S_ComSet_Rad(r, 2)
                   ' Mode 2 inverts here as well: box 0 turns on and the hidden box 2 turns off.
                   Assert.Equal("100", checked(r))
                   K.S_ComSet_Rad(r, 0, 0, 0)
                   Assert.Equal("000", checked(r))

                   Dim b = {New Button() With {.BackColor = Color.WhiteSmoke}, New Button() With {.Enabled = False, .BackColor = Color.Yellow},
                            New Button() With {.BackColor = Color.Yellow}, New Button() With {.BackColor = Color.HotPink}}
                   ' Mode 2 swaps WhiteSmoke and HotPink; a Yellow button is in neither state and
                   ' keeps its colour, as does the disabled one.
                   K.S_ComSet_Btn(b, 2)
                   Assert.Equal({Color.HotPink, Color.Yellow, Color.Yellow, Color.WhiteSmoke}, b.Select(Function(x) x.BackColor))
                   ' From position 1 for two buttons: the disabled button 1 is skipped and button
                   ' 2 turns HotPink, while button 3 is untouched.
                   K.S_ComSet_Btn(b, 1, 1, 2)
                   Assert.Equal({Color.HotPink, Color.Yellow, Color.HotPink, Color.WhiteSmoke}, b.Select(Function(x) x.BackColor))
                   K.S_ComSet_Btn(b, 0)
                   ' Clearing resets every button to WhiteSmoke, the disabled and Yellow ones
                   ' included.
                   Assert.True(b.All(Function(x) x.BackColor = Color.WhiteSmoke))

                   Dim items = {New CheckBox() With {.Checked = True}, New CheckBox()}
                   Dim rc As New CheckBox() With {.Checked = True}
                   K.S_ComSet_ChkRC(items, rc)
                   Assert.Equal({Color.Red, Color.Black}, items.Select(Function(x) x.ForeColor))
                   ' A checked item turns red, and with one item checked rc is enabled and
                   ' checked.
                   Assert.True(rc.Enabled And rc.Checked)
                   items(0).Checked = False
                   K.S_ComSet_ChkRC(items, rc)
                   Assert.Equal(Color.Black, items(0).ForeColor)
                   ' With no item checked rc is disabled and cleared as well.
                   Assert.False(rc.Enabled Or rc.Checked)

                   Dim cmb = {New ComboBox() With {.Text = "a"}, New ComboBox() With {.Text = "b", .Enabled = False}, New ComboBox() With {.Text = "c"}}
                   K.S_ComSet_Cmb(cmb, 1)
                   ' The disabled box keeps its text here and in the next call.
                   Assert.Equal({"a", "b", ""}, cmb.Select(Function(x) x.Text))
                   K.S_ComSet_Cmb(cmb, , 1)
                   Assert.Equal({"", "b", ""}, cmb.Select(Function(x) x.Text))
               End Sub)
    End Sub

    <Fact>
    Public Sub GridHelpers()
        ' Only the captions this test adds are compared at the end.
        Dim before = Ui.Captions.Count
        Ui.Run(Sub()
                   Dim grid = Function(ByVal cols As Integer, ByVal rows As Object()())
                                  ' With no new-row line, RowCount equals the rows added.
                                  Dim g As New DataGridView() With {.AllowUserToAddRows = False, .ColumnCount = cols}
                                  For Each row In rows
                                      g.Rows.Add(row)
                                  Next
                                  ' Clearing the selection means only rows the test selects are
                                  ' deleted.
                                  g.ClearSelection()
                                  Return g
                              End Function
                   ' Null cell values print as "~", so unset cells are visible in the comparison.
                   Dim cells = Function(g As DataGridView) String.Join("|", g.Rows.Cast(Of DataGridViewRow)().Select(Function(row) String.Join(",", row.Cells.Cast(Of DataGridViewCell)().Select(Function(x) If(x.Value, "~").ToString()))))

                   ' An empty grid, then a grid with no row selected: one box each.
                   Dim d = grid(2, {})
                   ' Both this empty grid and the next call with no row selected raise an error
                   ' box instead of changing anything.
                   K.S_Del_dgwRows(1, d)
                   d = grid(2, {New Object() {"1", "a"}, New Object() {"2", "b"}, New Object() {"3", "c"}, New Object() {"4", "d"}})
                   K.S_Del_dgwRows(1, d)
                   Assert.Equal(4, d.RowCount)
                   d.Rows(1).Selected = True : d.Rows(3).Selected = True
                   K.S_Del_dgwRows(1, d)
                   ' The selected rows 1 and 3 go, and column 0 is renumbered from 1.
                   Assert.Equal("1,a|2,c", cells(d))
                   d.Rows(1).Selected = True
                   ' Mode 0 deletes every row, whatever is selected.
                   K.S_Del_dgwRows(0, d)
                   Assert.Equal(0, d.RowCount)

                   ' Rows 1 and 3 match, and so do the empty-string row 4 and the unset row 5; the
                   ' later row of each pair stays.
                   Dim s = grid(3, {New Object() {"1", "a", "x"}, New Object() {"2", "b", "y"}, New Object() {"3", "a", "x"}, New Object() {"4", "", ""}, New Object() {"5"}})
                   K.S_Delrepeat_dgw(s)
                   ' Column 0 is left out of the comparison and renumbered afterwards, so rows 1
                   ' and 2 of the three kept rows carry the later rows' values.
                   Assert.Equal("1,b,y|2,a,x|3,~,~", cells(s))
                   s = grid(1, {New Object() {"7"}, New Object() {"7"}})
                   K.S_Delrepeat_dgw(s)
                   ' With only the number column there is nothing to compare, so both rows stay.
                   Assert.Equal("7|7", cells(s))
                   s = grid(2, {New Object() {"9", "a"}})
                   K.S_Delrepeat_dgw(s)
                   Assert.Equal("9,a", cells(s))
               End Sub)
        ' Two boxes, one for the empty grid and one for the grid with nothing selected.
        Assert.Equal({"出错了...", "出错了..."}, Ui.Captions.Skip(before))
    End Sub

    <Fact>
    Public Sub MessageBoxes()
        Dim before = Ui.Captions.Count
        Ui.Run(Sub()
                   K.S_MsgA("x")
                   K.S_Msg_regdeviant()
               End Sub)
        ' Ui's closer timer records each caption as it shuts the box.
        Assert.Equal({"谨慎操作...", "警告:未正式授权,功能受限..."}, Ui.Captions.Skip(before))
    End Sub
End Class
