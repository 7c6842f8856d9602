''' <summary>
''' The back-zone trend and statistics views on the sample draws, whose back numbers are 02 11,
''' 05 06, 01 12, 03 07, 04 09, 02 10, 08 11, 05 12, 01 06 and 03 04, checked by hand.
''' </summary>
Public Class BackViewsTests
    ''' <summary>Opens the view under the back-zone node of the group and closes Fm_data again.</summary>
    Private Shared Function V(ByVal group As Integer, ByVal text As String) As String()()
        Try
            Return Draws.View(group, 1, text)
        Finally
            Draws.CloseData()
        End Try
    End Function

    ''' <summary>Cells first to last of row r (negative r counts from the end), trimmed and joined.</summary>
    Private Shared Function J(ByVal c As String()(), ByVal r As Integer, ByVal first As Integer, ByVal last As Integer) As String
        Dim row = c(If(r < 0, c.Length + r, r))
        Return String.Join(",", row.Skip(first).Take(last - first + 1).Select(Function(s) s.Trim()))
    End Function

    <Fact>
    Public Sub Back_trends_show_hits_misses_and_footers()
        Try
            Dim c = V(0, "后区开奖")
            Assert.Equal("●", c(0)(4))
            Assert.Equal("10", c(c.Length - 2)(1))
            Assert.Equal("2,2,2,2,2,2,1,1,1,1,2,2", J(c, -1, 3, 14))

            c = V(0, "后号遗漏")
            Assert.Equal("1,4,●,●,2,1,6,3,5,4,3,2", J(c, 9, 3, 14))
            Assert.Equal("5,4,14,20,7,6,6,6,13,8,21,9", J(c, -1, 3, 14))

            ' Tail digits 0-9: the numbered row names them as the headers do, and the longest miss
            ' of 7 is its open run of six draws since 03 07, not the three before.
            c = V(0, "后尾遗漏")
            Assert.Equal("2,34", J(c, 9, 3, 4))
            Assert.Equal("0,1,2,3,4,5,6,7,8,9", J(c, -3, 5, 14))
            Assert.Equal("1,4,4,2,2,2,2,1,1,1", J(c, -2, 5, 14))
            Assert.Equal("5,3,2,5,5,5,6,6,6,6", J(c, -1, 5, 14))

            c = V(0, "定位开奖")
            Assert.Equal("2,2,2,1,2,0,0,1,0,0,0,0,0,1,0,2,1,0,1,1,2,2", J(c, -1, 3, 24))

            c = V(0, "定位遗漏")
            Assert.Equal("1,4,●,5,2,10,10,3,10,10,10,10,10,●,10,1,6,10,5,4,3,2", J(c, 9, 3, 24))
            Assert.Equal("5,4,5,5,5,10,10,6,10,10,10,10,10,9,10,6,6,10,5,5,5,4", J(c, -1, 3, 24))

            c = V(0, "和值")
            Assert.Equal("7", c(9)(3))
            Assert.Equal("2,0,0,1,1,1,3", J(c, -2, 8, 14))
            Assert.Equal("8,10,10,6,8,5,5,10,10,10,7,10,6", J(c, -1, 8, 20))

            c = V(0, "合值")
            Assert.Equal("1,1,1,3,0,0,0,3,0,1", J(c, -2, 4, 13))
            Assert.Equal("6,8,5,5,10,10,10,7,10,6", J(c, -1, 4, 13))

            c = V(0, "尾差")
            Assert.Equal("4", c(3)(3))
            Assert.Equal("0,4,1,1,1,2,0,1,0,0", J(c, -2, 4, 13))
            Assert.Equal("10,6,5,7,6,4,10,6,10,10", J(c, -1, 4, 13))

            c = V(0, "后区跨度")
            Assert.Equal("11", c(2)(3))
            Assert.Equal("2,0,1,1,2,0,1,1,1,0,1", J(c, -2, 4, 14))
            Assert.Equal("7,10,6,6,4,10,7,5,9,10,7", J(c, -1, 4, 14))

            c = V(0, "后区边距")
            Assert.Equal("10", c(1)(3))
            Assert.Equal("1,0,1,1,1,0,2,1,1,0,2", J(c, -2, 4, 14))
            Assert.Equal("7,10,9,5,7,10,4,6,6,10,7", J(c, -1, 4, 14))

            ' 08 11: big and big, even and odd, composite and prime, remainders 2 and 2.
            c = V(0, "后区形态")
            Assert.Equal(",●,,●,●,,,●,●,,,●,,,●,,,●", J(c, 6, 3, 20))

            c = V(0, "后区五行")
            Assert.Equal("木木", c(9)(3))
            Assert.Equal("10,●,1,10,2,4,●,2,1,3", J(c, 9, 4, 13))
            Assert.Equal("0,3,2,0,5,2,1,2,3,2", J(c, -2, 4, 13))
            Assert.Equal("10,4,5,10,3,4,9,4,4,5", J(c, -1, 4, 13))
        Finally
            Draws.CloseData()
        End Try
    End Sub

    <Fact>
    Public Sub Back_statistics_count_runs_over_all_draws()
        Try
            ' Number, count, longest miss, current miss, longest streak, current streak.
            Dim c = V(1, "后号次数")
            Assert.Equal("01,2,5,1,1,0", J(c, 0, 0, 5))
            Assert.Equal("04,2,4,0,1,1", J(c, 3, 0, 5))
            Assert.Equal("07,1,6,6,1,0", J(c, 6, 0, 5))

            c = V(1, "后尾次数")
            Assert.Equal("1,4,3,1,1,0", J(c, 1, 0, 5))
            Assert.Equal("2,4,2,2,1,0", J(c, 2, 0, 5))
            Assert.Equal("3,2,5,0,1,1", J(c, 3, 0, 5))

            ' Sum 7 ends the draws twice in a row, a run still open that is the longest streak.
            c = V(1, "后区和")
            Assert.Equal("7,2,8,0,2,2", J(c, 4, 0, 5))
            Assert.Equal("13,3,5,5,1,0", J(c, 10, 0, 5))

            c = V(1, "后区跨")
            Assert.Equal("1,2,7,0,1,1", J(c, 0, 0, 5))
            Assert.Equal("11,1,7,7,1,0", J(c, 10, 0, 5))

            c = V(1, "后号重现")
            Assert.Equal("0", c(9)(3))
            Assert.Equal("统计期数: 10", c(c.Length - 2)(1))
            Assert.Equal("0%", c(c.Length - 1)(3).Trim())
        Finally
            Draws.CloseData()
        End Try
    End Sub
End Class
