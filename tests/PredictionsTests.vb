''' <summary>
''' The front and back prediction views on the sample draws. Each row predicts from the three draws
''' before it and marks the prediction against its own draw; the marks and footers are checked by
''' hand. The program is unregistered, so some views show only a marker in their last three rows.
''' </summary>
Public Class PredictionsTests
    Private Shared Function V(ByVal part As Integer, ByVal text As String) As String()()
        Try
            Return Draws.View(2, part, text)
        Finally
            Draws.CloseData()
        End Try
    End Function

    ''' <summary>Cells first to last of a row, every step-th one, trimmed and joined by commas.</summary>
    Private Shared Function J(ByVal row As String(), ByVal first As Integer, ByVal last As Integer, Optional ByVal stp As Integer = 1) As String
        Return String.Join(",", Enumerable.Range(0, (last - first) \ stp + 1).Select(Function(k) row(first + k * stp).Trim()))
    End Function

    <Fact>
    Public Sub Front_predictions_are_marked_against_the_draw()
        ' 2021006 against 2021005: nearest gaps 6 5 1 1 2 give slant 6, and 1 + 2 gives the 1/5
        ' sum 3, both of them killed values that came out.
        Dim c = V(0, "第1-6项")
        Assert.Equal("6,×,8,√,3,×", J(c(5), 4, 9))
        Assert.Equal("10,8,9,7,9,10", J(c(c.Length - 5), 3, 13, 2))
        Assert.Equal("10,5,6,4,7,10", J(c(c.Length - 1), 3, 13, 2))

        ' 2021001: first number 01 killed, no tail 4, 8 or 9, parity 11 of 01 and 35 killed.
        c = V(0, "第7-13项")
        Assert.Equal("01,×,25,√,27,√,489,×,11,×,00,√,10,√", J(c(0), 2, 15))
        Assert.Equal("[注册]", c(8)(2))
        ' 杀中码 misses once (2021005: 19 comes out), 杀尾码 never.
        Assert.Equal("1,1,0,2,3,0,0", J(c(c.Length - 2), 3, 15, 2))
        ' Only √ is a hit, so the [注册] rows add none; 杀尾码's run of eight is still open.
        Assert.Equal("7,7,8,6,4,8,8", J(c(c.Length - 5), 3, 15, 2))
        Assert.Equal("7,4,8,6,3,8,8", J(c(c.Length - 1), 3, 15, 2))

        ' Hot numbers drawn: 1 1 0 1 3 3 2 1, so the hot rule misses once (2021003) between runs of
        ' two and five; the [注册] rows add no correct draw.
        c = V(0, "第14-17项")
        Assert.Equal("04 16 18 20 23 26 29 30 31 34,×,0", J(c(2), 8, 10))
        Assert.Equal("1,0,0,1", J(c(c.Length - 2), 3, 9, 2))
        Assert.Equal("7,8,8,7", J(c(c.Length - 5), 3, 9, 2))
        Assert.Equal("6,8,8,5", J(c(c.Length - 1), 3, 9, 2))

        ' Wrong rules per draw 4 1 3 1 3 2 2 0 3 1; one draw with none.
        c = V(0, "前区预测容错")
        Assert.Equal("4", c(0)(19))
        Assert.Equal("0】  1  10%", c(c.Length - 5)(19))
        ' 杀跨度 holds at all ten draws, 杀1/5合 at the last four.
        Assert.Equal("10,5,6,4", J(c(c.Length - 1), 2, 5))

        ' With 29 in place of 35 the first draw has tail 9, the last of the predicted tails 489.
        Dim rows = Draws.Sample.ToArray()
        rows(0) = "2021001|01 07 12 23 29|02 11"
        Try
            Assert.Equal("√", Draws.View(2, 0, "前区预测容错", "50", rows)(0)(11))
        Finally
            Draws.CloseData()
        End Try
    End Sub

    <Fact>
    Public Sub Back_predictions_are_marked_against_the_draw()
        ' 04 09: span 5 and A 04 killed; sum 13, tail 3; tail difference 5.
        Dim c = V(1, "后区第1-5项")
        Assert.Equal("5,×,7,√,0,√,04,×,11,√", J(c(4), 3, 12))
        Assert.Equal("8,10,9,8,8", J(c(c.Length - 5), 4, 12, 2))
        Assert.Equal("4,10,7,4,3", J(c(c.Length - 1), 4, 12, 2))

        ' 05 06 has neither number among the hot ones. The rows that show only the marker add no
        ' correct draw.
        c = V(1, "后区第6-10项")
        Assert.Equal("01 09 10 11 12,×,0", J(c(1), 11, 13))
        Assert.Equal("8,6,7,8,6", J(c(c.Length - 5), 4, 12, 2))
        Assert.Equal("8,6,4,8,3", J(c(c.Length - 1), 4, 12, 2))

        ' 05 12: tail difference 3, prime pattern 10 and B 12 killed.
        c = V(1, "后区预测容错")
        Assert.Equal("√,√,×,√,×,√,×,√,√,√,3", J(c(7), 3, 13))
        Assert.Equal("0】  3  30%", c(c.Length - 5)(13))
        Assert.Equal("4,10,7,4,3,10,6,6,10,4", J(c(c.Length - 1), 3, 12))

        ' With 2021010 as the bottom row its marks count too: 杀和尾 holds at all ten draws.
        Dim drawn = Draws.Sample.Take(10).ToArray()
        Try
            c = Draws.View(2, 1, "后区第1-5项", "50", drawn)
            Assert.Equal("8,10,9,8,8", J(c(c.Length - 5), 4, 12, 2))
            c = Draws.View(2, 1, "后区预测容错", "50", drawn)
            Assert.Equal("8,10,9,8,8,10,8,9,10,8", J(c(c.Length - 5), 3, 12))
        Finally
            Draws.CloseData()
        End Try

        ' 66 pairs less 30 for 2021002; 03 04 sums to 7 as 01 06 did before it. 2021001 has no
        ' earlier draw, so its own 02 11 is not history and it holds.
        c = V(1, "后区一键中奖")
        Assert.Equal("05 06,36,√", J(c(1), 2, 4))
        Assert.Equal("×", c(9)(4))
        Assert.Equal("平均注数:38,最多注:47  最少注:34", J(c(11), 3, 4))
        Assert.Equal("7", c(12)(4).Trim())
        Assert.Equal("3", c(16)(4).Trim())
    End Sub
End Class
