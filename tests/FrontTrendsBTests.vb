Public Class FrontTrendsBTests
    ' Column 2 of the ten draw rows, trimmed and joined.
    Private Shared Function Values(ByVal cells As String()()) As String
        Return String.Join(",", cells.Take(10).Select(Function(r) r(2).Trim()))
    End Function

    ' A footer row from column 3 on.
    Private Shared Function Tail(ByVal cells As String()(), ByVal row As Integer) As String
        Return String.Join(",", cells(row).Skip(3))
    End Function

    <Fact>
    Public Sub Front_sum_tails_indexes_and_elements_follow_the_sample_draws()
        Try
            ' Last digit of the chosen sum, then 次数 (row 12) and 历史最大遗漏 (row 13) for tails 0 to 9.
            Dim tails = {
                {"开奖合", "8,7,9,3,4,4,3,3,0,9", "8,10,10,3,4,10,10,8,9,6"},
                {"1/5位合", "6,3,8,3,1,3,5,9,2,5", "10,5,8,4,10,6,9,10,7,7"},
                {"前3位合", "0,5,8,8,4,5,9,7,7,7", "9,10,10,10,5,4,10,7,6,6"},
                {"中3位合", "2,4,1,0,3,1,8,4,8,4", "6,4,9,5,5,10,10,10,6,10"},
                {"后3位合", "0,7,3,2,9,9,7,4,5,6", "9,10,6,7,7,8,9,4,10,4"},
                {"间距合", "0,3,4,5,3,7,9,7,0,9", "7,10,10,5,7,6,10,5,10,6"},
                {"边距合", "0,7,6,5,7,3,1,3,0,1", "7,6,10,5,10,6,7,5,10,10"},
                {"尾位积合", "8,0,0,2,4,7,0,7,2,9", "3,10,4,10,5,10,10,5,9,9"}}
            For v = 0 To tails.GetLength(0) - 1
                Dim c = Draws.View(0, 0, tails(v, 0))
                Assert.Equal(tails(v, 1), Values(c))
                Assert.Equal(tails(v, 2), Tail(c, 13))
            Next
            Dim c0 = Draws.View(0, 0, "开奖合")
            Assert.Equal({"统计期", "10", "次数→"}, c0(12).Take(3))
            Assert.Equal("1,0,0,3,2,0,0,1,1,2", Tail(c0, 12))

            ' Fourth minus second; value k sits in column k + 1.
            Dim d = Draws.View(0, 0, "2/4位差")
            Assert.Equal("16,15,17,15,18,13,15,6,14,16", Values(d))
            Assert.Equal({"2", "15", "32"}, {d(11)(3), d(11)(16), d(11)(33)})
            Assert.Equal({"3", "2"}, {d(12)(16), d(12)(17)})
            Assert.Equal({"7", "3", "8"}, {d(13)(7), d(13)(16), d(13)(17)})

            ' Index bands 0 to 4; 同位波动 and 综合复杂 compare with the draw before.
            Dim idx = {
                {"向心指数", "3,2,3,2,2,2,2,1,2,2", "10,7,1,7,10"},
                {"对称指数", "3,2,3,2,2,2,2,2,2,2", "10,10,1,7,10"},
                {"聚合指数", "3,2,3,2,2,2,2,2,2,2", "10,10,1,7,10"},
                {"同位波动指数", "2,0,0,0,0,0,0,0,0,0", "1,10,9,10,10"},
                {"综合复杂指数", "2,0,0,0,0,1,0,1,0,0", "1,5,9,10,10"}}
            For v = 0 To idx.GetLength(0) - 1
                Dim c = Draws.View(0, 0, idx(v, 0))
                Assert.Equal(idx(v, 1), Values(c))
                Assert.Equal(idx(v, 2), Tail(c, 13))
            Next
            Dim h = Draws.View(0, 0, "向心指数")
            Assert.Equal("0     0%,1    10%,7    70%,2    20%,0     0%", Tail(h, 12))

            ' Five elements per position, groups 金木水火土 in columns 3-7, 8-12, ... 23-27.
            Dim w = Draws.View(0, 0, "五行")
            Assert.Equal("土水水木金", w(9)(2))
            Assert.Equal("1,2,2,2,3,2,2,1,2,3,1,1,4,2,2,2,3,2,1,2,4,0,0,2,4", Tail(w, 12))
            Assert.Equal("8,5,4,4,5,3,7,9,8,4,8,8,3,4,4,5,3,3,8,5,3,10,10,6,4", Tail(w, 13))
            ' The labels of groups 2 and 4 are red, like their light blue columns.
            Ui.Run(Sub()
                       Dim r = Forms.Fm_data.Dgw_v.Rows(11)
                       Assert.Equal(Color.Red, r.Cells(8).Style.ForeColor)
                       Assert.Equal(Color.Red, r.Cells(18).Style.ForeColor)
                       Assert.Equal(Color.Red, r.Cells(22).Style.ForeColor)
                       Assert.Equal(Color.Black, r.Cells(23).Style.ForeColor)
                   End Sub)
        Finally
            Draws.CloseData()
        End Try
    End Sub
End Class
