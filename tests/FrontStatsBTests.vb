''' <summary>
''' Checks single rows of the front-zone position-sum and missing-sum views, group 1 part 0, against
''' values worked out by hand from Draws.Sample. Each Row call reloads the sample and reselects the
''' view. Finally puts the data file's draws back.
''' </summary>
Public Class FrontStatsBTests
    ''' <summary>Checks one row of a view, joined with commas, against sums worked out from the sample draws.</summary>
    Private Shared Sub Row(ByVal view As String, ByVal r As Integer, ByVal expected As String)
        Assert.Equal(expected, String.Join(",", Draws.View(1, 0, view)(r)))
    End Sub

    <Fact>
    Public Sub Position_sums_and_missing_sums_of_the_front_numbers()
        Try
            ' The pair sums of 11 12 24 28 34 run 11+12 = 23, 11+24 = 35, and so on up to 28+34 =
            ' 62.
            Row("两位和", 9, "2021010,11 12 24 28 34,23,35,39,45,36,40,46,52,58,62,2")
            Row("两位和", 11, ",,1+2,1+3,1+4,1+5,2+3,2+4,2+5,3+4,3+5,4+5,")
            Row("三位和", 3, "2021004,02 09 17 24 31,28,35,42,43,50,57,50,57,64,72,2")
            Row("四位和", 8, "2021009,09 16 22 30 33,77,80,88,94,101,0")
            ' Last digits of the pair sums: 5+11 = 16 gives 6, 5+12 = 17 gives 7, 5+28 = 33 gives
            ' 3, and 28+33 = 61 gives 1.
            Row("两位合", 2, "2021003,05 11 12 28 33,6,7,3,8,3,9,4,0,5,1,2")
            Row("三位合", 4, "2021005,07 08 19 26 34,4,1,9,2,0,7,3,1,8,9,2")
            Row("四位合", 2, "2021003,05 11 12 28 33,6,1,7,8,4,1")
            ' The first row reads the start missing counts: 01=12, 07=16, 12=1, 23=8, 35=0.
            Row("两位遗漏和", 0, "2021001,01 07 12 23 35,28,13,20,12,17,24,16,9,1,8,")
            ' 11, 12 and 28 last came in 2021003, 24 in 2021004 and 34 in 2021005: 6, 6, 5, 6, 4.
            Row("两位遗漏和", 9, "2021010,11 12 24 28 34,12,11,12,10,11,12,10,11,9,10,0")
            Row("三位遗漏和", 8, "2021009,09 16 22 30 33,22,22,21,16,15,15,24,23,23,17,2")
            Row("四位遗漏和", 5, "2021006,01 14 20 27 32,41,28,46,42,47,1")
            Row("两位遗漏合", 2, "2021003,05 11 12 28 33,5,4,7,5,3,6,4,5,3,6,2")
            Row("三位遗漏合", 8, "2021009,09 16 22 30 33,2,2,1,6,5,5,4,3,3,7,3")
            Row("四位遗漏合", 5, "2021006,01 14 20 27 32,1,8,6,2,7,3")
            ' The 开奖期 row carries no values.
            Row("四位遗漏合", 10, "开奖期,,,,,,,")
        Finally
            Draws.CloseData()
        End Try
    End Sub
End Class
