''' <summary>
''' The front-zone statistics views on the sample draws, against values worked out by hand.
''' </summary>
Public Class FrontStatsATests
    ''' <summary>Cells 1 to last of the row whose first cell is key, trimmed and joined by commas.</summary>
    Private Shared Function R(ByVal cells As String()(), ByVal key As String, Optional ByVal last As Integer = 5) As String
        Dim row = cells.First(Function(c) c(0) = key)
        Return String.Join(",", row.Skip(1).Take(last).Select(Function(s) s.Trim()))
    End Function

    <Fact>
    Public Sub Front_statistics_match_the_hand_counts()
        Try
            ' 01 07 12 23 35: AC 9 - 4 = 5, span 34, scatter 12, no previous row 100, sum 78, tails
            ' 18, odd 66, even 12, primes (1 counts) 31, composite 47, from 18 up 58, small 20.
            Dim v = Draws.View(1, 0, "常规")
            Assert.Equal("01 07 12 23 35,5,34,12,100,78,18,66,12,31,47,58,20,5,0,0,12,5,30,3,3,3", R(v, "2021001", 22))
            ' 05 11 12 28 33 against 03 07 15 22 30: slant 4; one run 11 12, so 1 and 1; gaps 1..16.
            Assert.Equal("05 11 12 28 33,6,28,6,4,89,19,49,40,16,73,61,28,5,1,1,16,1,24,3,3,3", R(v, "2021003", 22))
            Assert.Equal("AC值", v(11)(2))
            ' 07 in 001, 002, 005: misses 2 between, 5 at the end, a run of 2.
            Assert.Equal("3,5,5,2,0", R(Draws.View(1, 0, "前号次数"), "07"))
            ' Tail 1 in 001, 003, 004, 006, 008, 010.
            Assert.Equal("6,1,0,2,1", R(Draws.View(1, 0, "前尾次数"), "1"))
            ' Tail groups 1458 (008) and 1248 (010) have four digits, the rest five, none repeats.
            v = Draws.View(1, 0, "尾组重现")
            Assert.Equal("04 15 18 21 35,4,1458,0", R(v, "2021008", 4))
            Assert.Contains("【4】:   2  20%", v(12)(2))
            Assert.Equal("0%", v(12)(4).Trim())
            ' Fourth minus second: 16 15 17 15 18 13 15 6 14 16.
            v = Draws.View(1, 0, "2/4差")
            Assert.Equal("3,3,3,1,0", R(v, "15"))
            Assert.Equal("2,8,0,1,1", R(v, "16"))
            ' AC values 5 4 6 2 6 5 4 3 6 6.
            Assert.Equal("4,3,0,2,2", R(Draws.View(1, 0, "前AC值"), "6"))
            ' Spans 34 27 28 29 27 31 23 31 24 23.
            Assert.Equal("2,6,0,1,1", R(Draws.View(1, 0, "前跨度"), "23"))
            ' Scatters 12 8 6 7 8 13 4 14 7 6.
            Assert.Equal("2,6,0,1,1", R(Draws.View(1, 0, "前散度"), "6"))
            ' Slants 30 (against 01 02 03 04 05) 5 4 5 3 6 5 6 5 3.
            v = Draws.View(1, 0, "前偏度")
            Assert.Equal("4,2,1,1,0", R(v, "5"))
            Assert.Equal("1,9,9,1,0", R(v, "30"))
            ' Sums 78 77 89 83 94 94 83 93 110 109.
            v = Draws.View(1, 0, "前区和")
            Assert.Equal("2,4,4,2,0", R(v, "94"))
            Assert.Equal("1,9,0,1,1", R(v, "109"))
            ' Last digits of 1st+5th: 6 3 8 3 1 3 5 9 2 5; first three: 0 5 8 8 4 5 9 7 7 7;
            ' middle three: 2 4 1 0 3 1 8 4 8 4; last three: 0 7 3 2 9 9 7 4 5 6.
            Assert.Equal("3,4,4,1,0", R(Draws.View(1, 0, "首尾合"), "3"))
            Assert.Equal("3,7,0,3,3", R(Draws.View(1, 0, "前3合"), "7"))
            Assert.Equal("3,5,0,1,1", R(Draws.View(1, 0, "中3合"), "4"))
            Assert.Equal("2,4,4,2,0", R(Draws.View(1, 0, "后3合"), "9"))
            ' 006 gives 4 3 5 1 9 against 005's 4 1 4 3 9: two items repeat.
            v = Draws.View(1, 0, "五项重合")
            Assert.Equal("01 14 20 27 32,4,3,5,1,9,2", R(v, "2021006", 7))
            Assert.Equal("10", v(12)(1).ToString())
            ' 001 has no draw before it, so it repeats nothing.
            Assert.Contains("【2】  1  10%", v(12)(7))
        Finally
            Draws.CloseData()
        End Try
    End Sub
End Class
