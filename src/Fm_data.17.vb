' Fills the Dgw_v grid with per-value statistics drawn from the rows of Dgw_d, and derives picks
' from an input digit string. The two statistics routines read the number string in each row's
' third cell. They reduce it to a sum or a span, and keep per-value counts, gaps and streaks while
' a progress bar advances every hundred rows. Every F_JH_ function interleaves a fixed digit
' string with characters of its argument, adds digits over a fixed range, and reduces the total
' with Mod to pick a table entry or form a digit. Some of them pass that pick on to KFun helpers
' along with the skill text.
Imports VB = Microsoft.VisualBasic
Partial Public Class Fm_data
    Inherits System.Windows.Forms.Form

#Region "   窗体初始化...."
    ''' <summary>
    ''' Rebuilds Dgw_v from scratch with seven columns (six statistics plus a note column) and lists
    ''' one row per sum from 3 to 23. It scans all of Dgw_d, so that grid must be filled first. The
    ''' current gap and streak describe the last rows read, so row order in Dgw_d matters.
    ''' </summary>
    Private Sub S_tj_he_h()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        ' Forces a repaint so the emptied grid shows before the long scan below.
        Me.Update()
        Dim a As Integer
        Dim b As Integer = 0
        Dim c As Integer = 0
        Dim d As Integer
        Dim dv(6) As DataGridViewTextBoxColumn
        For a = 0 To dv.Length - 1
            dv(a) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(dv(a))
            Dgw_v.Columns(a).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        ' The last column, which only carries the note header, keeps its default width.
        For a = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(a).Width = 95
        Next a
        Dgw_v.Columns(0).HeaderText = "后区和值"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"

        Bar.Value = 0
        Bar.Visible = True
        ' One bar step per hundred rows. The +1 keeps the maximum at least 1 when there are fewer
        ' than 100 rows; for example, 250 rows gives a maximum of 3.
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        ' Indexed directly by sum value, and zong counts how often each sum occurs. A sum above 23
        ' falls outside these arrays and throws.
        Dim zong(23), sta1(23), sta2(23), sta3(23), sta4(23) As Integer

        For a = 0 To Dgw_d.RowCount - 1
            c += 1
            ' Rows whose second cell holds empty text are skipped, but c still counts them for the
            ' progress bar.
            If Dgw_d.Rows(a).Cells(1).Value.ToString <> Nothing Then
                Dim sta5 As String = CStr(Dgw_d.Rows(a).Cells(2).Value)
                Dim houheshu As Integer = 0
                Dim temp6(23) As Integer
                ' Reads two-character numbers spaced three characters apart; for example, "03 11"
                ' gives 3 + 11 = 14.
                For j = 1 To sta5.Length Step 3
                    Dim b1 As Integer = Val(Mid(sta5, j, 2))
                    houheshu = houheshu + b1
                Next
                zong(houheshu) += 1
                ' Only this row's sum is marked, so every other tracked value counts as absent for
                ' this row in the loop below.
                temp6(houheshu) = 1
                ' For each value, sta1 is the longest gap, sta2 the current gap, sta3 the current
                ' streak and sta4 the longest streak. A longest value is only updated here when a
                ' run ends; a run still going is taken in when the rows are listed.
                For d = 3 To 23
                    If temp6(d) = 1 Then
                        ' Example: a sum seen in row 1, absent in rows 2 to 4 and seen again in
                        ' row 5 arrives here with sta2 = 3. So sta1 becomes 3, sta2 resets to 0
                        ' and the streak sta3 becomes 1.
                        If sta2(d) >= sta1(d) Then
                            sta1(d) = sta2(d)
                        End If
                        sta2(d) = 0
                        sta3(d) += 1
                    ElseIf temp6(d) = 0 Then
                        If sta3(d) >= sta4(d) Then
                            sta4(d) = sta3(d)
                        End If
                        sta3(d) = 0
                        sta2(d) += 1
                    End If
                Next
            End If
            If c Mod 100 = 0 Then
                b += 1
                Bar.Value = b
                Bar.PerformStep()
            End If
        Next

        ' Sums below 3 are counted in zong but neither tracked nor listed. Math.Max folds in a gap
        ' or streak still open at the last row; for example, a value absent for the final 12 rows
        ' with sta1 = 9 shows 12 as its longest gap.
        For a = 3 To 23
            Dgw_v.Rows.Add(a.ToString, _
                           zong(a).ToString.PadLeft(3), _
                           Math.Max(sta1(a), sta2(a)).ToString.PadLeft(3), _
                           sta2(a).ToString.PadLeft(3), _
                           Math.Max(sta4(a), sta3(a)).ToString.PadLeft(3), _
                           sta3(a).ToString.PadLeft(3))
        Next
        Bar.Value = 0
        Bar.Visible = False
        ' Selecting a cell in the last row scrolls the grid to the end.
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
    ''' <summary>
    ''' Uses the same layout, progress bar and gap/streak scan as S_tj_he_h. Here each row is
    ''' reduced to the span between its first two numbers, and spans 1 to 11 are tracked and listed.
    ''' </summary>
    Private Sub S_tj_kuadu_h()
        Dgw_v.RowCount = 0
        Dgw_v.ColumnCount = 0
        Me.Update()
        Dim a As Integer
        Dim b As Integer = 0
        Dim c As Integer = 0
        Dim d As Integer
        Dim dv(6) As DataGridViewTextBoxColumn
        For a = 0 To dv.Length - 1
            dv(a) = New DataGridViewTextBoxColumn
            Dgw_v.Columns.Add(dv(a))
            Dgw_v.Columns(a).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        Dgw_v.Columns(0).DefaultCellStyle.BackColor = Color.PaleTurquoise
        Dgw_v.Columns(0).DefaultCellStyle.ForeColor = Color.Red
        Dgw_v.Columns(2).DefaultCellStyle.BackColor = Color.LightSteelBlue
        Dgw_v.Columns(4).DefaultCellStyle.BackColor = Color.LightSteelBlue
        For a = 0 To Dgw_v.ColumnCount - 2
            Dgw_v.Columns(a).Width = 95
        Next a
        Dgw_v.Columns(0).HeaderText = "后区跨度"
        Dgw_v.Columns(1).HeaderText = "出现次数"
        Dgw_v.Columns(2).HeaderText = "最大遗漏"
        Dgw_v.Columns(3).HeaderText = "当前遗漏"
        Dgw_v.Columns(4).HeaderText = "最大连出"
        Dgw_v.Columns(5).HeaderText = "当前连出"
        Dgw_v.Columns(6).HeaderText = "[注：统计期数为全部数据]"

        Bar.Value = 0
        Bar.Visible = True
        Bar.Maximum = Int(Dgw_d.RowCount / 100) + 1
        Dim zong(11), sta1(11), sta2(11), sta3(11), sta4(11) As Integer
        Dim sta5 As String = ""

        For a = 0 To Dgw_d.RowCount - 1
            c += 1
            If Dgw_d.Rows(a).Cells(1).Value.ToString <> Nothing Then
                sta5 = CStr(Dgw_d.Rows(a).Cells(2).Value)
                Dim temp6(11) As Integer
                Dim kuadu As Integer
                ' The span is the number at characters 4-5 minus the one at characters 1-2; for
                ' example, "03 11" gives 8. A negative span or one above 11 would index outside
                ' the arrays, so the first number must be the smaller.
                kuadu = Val(Mid(sta5, 4, 2)) - Val(Mid(sta5, 1, 2))
                temp6(kuadu) = 1
                zong(kuadu) += 1
                ' A span of 0 is counted in zong but skipped here and in the listing.
                For d = 1 To 11
                    If temp6(d) = 1 Then
                        If sta2(d) >= sta1(d) Then
                            sta1(d) = sta2(d)
                        End If
                        sta2(d) = 0
                        sta3(d) += 1
                    ElseIf temp6(d) = 0 Then
                        If sta3(d) >= sta4(d) Then
                            sta4(d) = sta3(d)
                        End If
                        sta3(d) = 0
                        sta2(d) += 1
                    End If
                Next
            End If
            If c Mod 100 = 0 Then
                b += 1
                Bar.Value = b
                Bar.PerformStep()
            End If
        Next

        ' As in S_tj_he_h, Math.Max takes in gaps and streaks still open at the last row.
        For a = 1 To 11
            Dgw_v.Rows.Add(a.ToString, _
                           zong(a).ToString.PadLeft(3), _
                           Math.Max(sta1(a), sta2(a)).ToString.PadLeft(3), _
                           sta2(a).ToString.PadLeft(3), _
                           Math.Max(sta4(a), sta3(a)).ToString.PadLeft(3), _
                           sta3(a).ToString.PadLeft(3))
        Next
        Bar.Value = 0
        Bar.Visible = False
        If Dgw_v.RowCount > 0 Then Dgw_v.CurrentCell = Dgw_v.Rows(Dgw_v.RowCount - 1).Cells(0)
    End Sub
#End Region
    ''' <summary>
    ''' Returns one of the twelve two-digit strings in num, chosen by a digit sum over the argument
    ''' mixed with chang.
    ''' </summary>
    Public Function F_JH_kuadu(ByVal str As String)
        Dim a As Integer
        Dim b As Integer = 0
        Dim num(11) As String
        num(0) = "28"
        num(1) = "25"
        num(2) = "30"
        num(3) = "27"
        num(4) = "23"
        num(5) = "31"
        num(6) = "26"
        num(7) = "29"
        num(8) = "34"
        num(9) = "24"
        num(10) = "33"
        num(11) = "32"
        Dim chang As String = "24546989733468978846978265699785223146897467976463456977852245567879933568974555944568965656"
        Dim temp As String = ""
        Dim c As Integer
        ' Pairs each digit of chang at position a with each character of str at a later position
        ' c. A five-character str gives 4 + 3 + 2 + 1 = 10 pairs, or 20 characters. A str shorter
        ' than 2 gives an empty temp, and only the first str.Length - 1 digits of chang are ever
        ' used.
        For a = 1 To chang.Length
            For c = 1 To str.Length
                If c > a Then
                    temp = temp & Mid(chang, a, 1) & Mid(str, c, 1)
                End If
            Next
        Next
        ' Adds digits from near the end inward, and Val of a non-digit character gives 0. When
        ' temp is shorter than 7 characters the loop does not run, so b stays 0 and num(0) is
        ' returned.
        For a = temp.Length - 2 To 5 Step -1
            b = b + Val(Mid(temp, a, 1))
        Next
        b = b Mod 12
        temp = num(b)
        Return Trim(temp)
    End Function
    '斜方向重数
    Public Function F_JH_slant(ByVal str As String)
        Dim a As Integer
        Dim b As Integer = 0
        Dim num(12) As Integer
        For a = 0 To num.Length - 1
            ' Indices 0 to 12 hold 2 to 14, matching Mod 13 below.
            num(a) = a + 2
        Next
        Dim chang As String = "463456977852245567879933568974555944568965656989733154689742456745568541356798974832457254154877656025487645765868545893442157968375"
        Dim temp As String = ""
        Dim c As Integer
        For a = 1 To chang.Length
            For c = 1 To str.Length
                If c > a Then
                    temp = temp & Mid(chang, a, 1) & Mid(str, c, 1)
                End If
            Next
        Next
        ' For example, a total of 30 gives 30 Mod 13 = 4, so the result is "6".
        For a = temp.Length - 2 To 3 Step -1
            b = b + Val(Mid(temp, a, 1))
        Next
        b = b Mod 13
        temp = num(b)
        Return Trim(temp)
    End Function
    '和位
    Public Function F_JH_hew(ByVal str As String)
        Dim a As Integer
        Dim b As Integer = 0
        Dim chang As String = "65689438787134346674897854452645982467234657895162128897975934556469123485755487812645123894151679955"
        Dim temp As String = ""
        Dim c As Integer
        For a = 1 To chang.Length
            For c = 1 To str.Length
                If c > a Then
                    temp = temp & Mid(chang, a, 1) & Mid(str, c, 1)
                End If
            Next
        Next
        ' Skips six characters at each end. A temp under 13 characters leaves b at 0, so the
        ' result is "0".
        For a = temp.Length - 6 To 7 Step -1
            b = b + Val(Mid(temp, a, 1))
        Next
        b = b Mod 10
        temp = b.ToString
        Return Trim(temp)
    End Function
    '间距
    Public Function F_JH_jianju(ByVal str As String)
        Dim a As Integer
        Dim b As Integer = 0
        Dim chang As String = "246723465598162128897975789593455668943878812645123894854456571516794666748971569123485755934556812641516794487956"
        Dim temp As String = ""
        Dim c As Integer
        For a = 1 To chang.Length
            For c = 1 To str.Length
                If c > a Then
                    temp = temp & Mid(chang, a, 1) & Mid(str, c, 1)
                End If
            Next
        Next
        For a = temp.Length - 2 To 8 Step -1
            b = b + Val(Mid(temp, a, 1))
        Next
        b = b Mod 10
        temp = b.ToString
        Return Trim(temp)
    End Function
    '1屯上位
    Public Function F_JH_swhe(ByVal str As String)
        Dim a As Integer
        Dim b As Integer = 0
        Dim chang As String = "156499465265586974965498746565643297003484356548791126548562875264164168798755468974662150545929674345"
        Dim temp As String = ""
        Dim c As Integer
        For a = 1 To chang.Length
            For c = 1 To str.Length
                If c > a Then
                    temp = temp & Mid(chang, a, 1) & Mid(str, c, 1)
                End If
            Next
        Next
        ' The range starts four characters before the end and stops at 17. A five-character
        ' argument gives a 20-character temp, so the loop never runs and "0" is returned.
        For a = temp.Length - 4 To 17 Step -1
            b = b + Val(Mid(temp, a, 1))
        Next
        b = b Mod 10
        temp = b.ToString
        Return Trim(temp)
    End Function
    '24cu
    Public Function F_JH_24ca(ByVal str As String)
        Dim a As Integer
        Dim b As Integer = 0
        Dim num(22) As Integer
        For a = 0 To num.Length - 1
            num(a) = a + 3
        Next
        Dim chang As String = "69778522455678799335689745559445689656562454698973346897884697826569978522124856797423897524944542547"
        Dim temp As String = ""
        Dim c As Integer
        For a = 1 To chang.Length
            For c = 1 To str.Length
                If c > a Then
                    temp = temp & Mid(str, c, 1) & Mid(chang, a, 1)
                End If
            Next
        Next
        ' The total taken Mod 23 indexes num, which holds 3 to 25; for example, a total of 50
        ' gives 50 Mod 23 = 4, so the result is "7".
        For a = temp.Length - 1 To 3 Step -1
            b = b + Val(Mid(temp, a, 1))
        Next
        b = b Mod 23
        temp = num(b)
        Return Trim(temp)
    End Function
    ''' <summary>
    ''' Returns one entry from each table, joined by a space and passed to KFun.F_sortstr with mode
    ''' 1. The two tables together hold 01 to 35, each exactly once, so the pair never repeats a
    ''' number.
    ''' </summary>
    Public Function F_JH_Kill(ByVal str As String)
        Dim a As Integer
        Dim num(16) As String
        num(0) = "06"
        num(1) = "27"
        num(2) = "12"
        num(3) = "24"
        num(4) = "05"
        num(5) = "23"
        num(6) = "26"
        num(7) = "30"
        num(8) = "15"
        num(9) = "21"
        num(10) = "09"
        num(11) = "11"
        num(12) = "03"
        num(13) = "18"
        num(14) = "34"
        num(15) = "17"
        num(16) = "33"
        Dim num1(17) As String
        num1(0) = "13"
        num1(1) = "08"
        num1(2) = "31"
        num1(3) = "19"
        num1(4) = "35"
        num1(5) = "20"
        num1(6) = "32"
        num1(7) = "04"
        num1(8) = "29"
        num1(9) = "25"
        num1(10) = "22"
        num1(11) = "14"
        num1(12) = "01"
        num1(13) = "02"
        num1(14) = "10"
        num1(15) = "28"
        num1(16) = "07"
        num1(17) = "16"
        Dim num2(1) As Integer
        Dim chang As String = "8975597659568978113568164245497943578987236794512568962155797168436597131268974595874986496"
        Dim temp As String = ""
        For a = 1 To chang.Length
            For b = 1 To str.Length
                If b > a Then
                    temp = temp & Mid(chang, a, 1) & Mid(str, b, 1)
                End If
            Next
        Next
        ' num2(0) sums forward from position 42, and num2(1) sums backward from ten characters
        ' before the end down to 25. For a short temp either range is empty, which leaves that
        ' index at 0.
        For a = 42 To temp.Length - 5 Step 1
            num2(0) = num2(0) + Val(Mid(temp, a, 1))
        Next
        For a = temp.Length - 10 To 25 Step -1
            num2(1) = num2(1) + Val(Mid(temp, a, 1))
        Next
        temp = ""
        ' Mod 17 and Mod 18 match the sizes of num and num1, so both indexes stay in range.
        num2(0) = num2(0) Mod 17
        num2(1) = num2(1) Mod 18
        temp = temp & num(num2(0)) & " " & num1(num2(1))
        temp = KFun.F_sortstr(Trim(temp), 1)
        Return temp
    End Function
    ''' <summary>
    ''' 蜂窝坐标定位
    ''' </summary>
    ''' <param name="str">后区数据串</param>
    ''' <param name="skill">技巧内容（蜂窝的字符串 + 衍生值)</param>
    Public Function F_JH_Sou(ByVal str As String, ByVal skill As String)
        Dim a As Integer
        Dim c As Integer = 0
        Dim d As Integer = 0
        Dim chang As String = "2465468979125467912415674871364974554612689256668946659765989635689745597419675598754954978226884"
        Dim temp As String = ""
        Dim b As Integer
        For a = 1 To chang.Length
            For b = 1 To str.Length
                If b > a Then
                    temp = temp & Mid(chang, a, 1) & Mid(str, b, 1)
                End If
            Next
        Next
        For a = 2 To 29
            c = c + Val(Mid(temp, a, 1))
        Next
        ' c is 0 or 1, taken from the digit sum of positions 2 to 29.
        c = c Mod 2
        For a = 2 To temp.Length - 4
            d = d + Val(Mid(temp, a, 1))
        Next
        d = d Mod 10 '10000的位置
        temp = ""
        ' Formats d + 1 with two digits; for example, d = 9 gives "10" and d = 0 gives "01".
        temp = (d + 1).ToString("00")
        temp = KFun.F_SDKr_sou(temp, skill, 1, c)
        Return Trim(temp)
    End Function
    '定位宫数
    Public Function F_JH_zhong(ByVal str As String, ByVal skill As String)
        Dim a As Integer
        Dim c As Integer = 0
        Dim d As Integer = 0
        Dim num(14) As String
        num(0) = "25"
        num(1) = "20"
        num(2) = "13"
        num(3) = "18"
        num(4) = "23"
        num(5) = "16"
        num(6) = "17"
        num(7) = "14"
        num(8) = "19"
        num(9) = "12"
        num(10) = "21"
        num(11) = "22"
        num(12) = "11"
        num(13) = "24"
        num(14) = "15"
        Dim chang As String = "5454858967484332545748456597697956543454841356496786689723264597812015487956265946345463216748133556467946"
        Dim temp As String = ""
        Dim b As Integer
        For a = 1 To chang.Length
            For b = 1 To str.Length
                If b > a Then
                    temp = temp & Mid(chang, a, 1) & Mid(str, b, 1)
                End If
            Next
        Next
        For a = 4 To 39
            c = c + Val(Mid(temp, a, 1))
        Next
        ' This parity flag comes from positions 4 to 39.
        c = c Mod 2
        For a = temp.Length - 4 To 8 Step -1
            d = d + Val(Mid(temp, a, 1))
        Next
        d = d Mod 15 '十字定位
        temp = ""
        temp = num(d)
        temp = KFun.F_SDKr_zhong(temp, skill, 1, c)
        Return Trim(temp)
    End Function
    ''' <summary>
    ''' Same steps with a ten-entry table and a parity flag from positions 3 to 36, handed to
    ''' KFun.F_SDKr_end.
    ''' </summary>
    Public Function F_JH_end(ByVal str As String, ByVal skill As String)
        Dim a As Integer
        Dim c As Integer = 0
        Dim d As Integer = 0
        Dim num(9) As String
        num(0) = "34"
        num(1) = "27"
        num(2) = "35"
        num(3) = "29"
        num(4) = "26"
        num(5) = "31"
        num(6) = "32"
        num(7) = "30"
        num(8) = "33"
        num(9) = "28"
        Dim chang As String = "21546979638689751245784124554546749333569740485412356876897674252454452546789963255758646754567487545649"
        Dim temp As String = ""
        Dim b As Integer
        For a = 1 To chang.Length
            For b = 1 To str.Length
                If b > a Then
                    temp = temp & Mid(chang, a, 1) & Mid(str, b, 1)
                End If
            Next
        Next
        For a = 3 To 36
            c = c + Val(Mid(temp, a, 1))
        Next
        c = c Mod 2
        For a = temp.Length - 4 To 8 Step -1
            d = d + Val(Mid(temp, a, 1))
        Next
        d = d Mod 10
        temp = ""
        temp = num(d)
        temp = KFun.F_SDKr_end(temp, skill, 1, c)
        Return Trim(temp)
    End Function
    ''' <summary>
    ''' Picks one digit from each of the three groups in num and passes the three-digit string to
    ''' KFun.F_sortstr with mode 2.
    ''' </summary>
    Public Function F_JH_cuwei(ByVal str As String)
        Dim a As Integer
        Dim num(2) As String
        num(0) = "2079"
        num(1) = "164"
        num(2) = "538"
        Dim num1(2) As Integer
        Dim chang As String = "898452564169733524589745689723456978139745481656985789712457882422554694793254789233412573636794"
        Dim temp As String = ""
        For a = 1 To chang.Length
            For b = 1 To str.Length
                If b > a Then
                    temp = temp & Mid(chang, a, 1) & Mid(str, b, 1)
                End If
            Next
        Next
        For a = 4 To temp.Length - 21
            num1(0) = num1(0) + Val(Mid(temp, a, 1))
        Next
        For a = 2 To 57
            num1(1) = num1(1) + Val(Mid(temp, a, 1))
        Next
        For a = temp.Length - 5 To 10 Step -1
            num1(2) = num1(2) + Val(Mid(temp, a, 1))
        Next
        temp = ""
        ' The first group has four digits and the others three, hence Mod 4 for num1(0) and Mod 3
        ' for the rest.
        num1(0) = num1(0) Mod 4
        For a = 1 To 2
            num1(a) = num1(a) Mod 3
        Next
        For a = 0 To 2
            ' For example, sums of 10, 7 and 5 reduce to 2, 1 and 2. That takes "7" from "2079",
            ' "6" from "164" and "8" from "538", giving "768".
            temp = temp & Mid(num(a), num1(a) + 1, 1)
        Next
        temp = KFun.F_sortstr(temp, 2)
        Return Trim(temp)
    End Function

    '形态
    Public Function F_JH_xt(ByVal str As String, ByVal kd As String)
        Dim a As Integer
        Dim num1(1) As Integer
        Dim num(8) As String
        num(0) = "21"
        num(1) = "01"
        num(2) = "11"
        num(3) = "00"
        num(4) = "02"
        num(5) = "12"
        num(6) = "20"
        num(7) = "10"
        num(8) = "22"
        Dim chang As String = "168798548726871659432654454695157555478297154975421322786389846786464567165916879854872687165943265445469515755"
        Dim temp As String = ""
        Dim jgstr As String = ""
        For a = 1 To chang.Length
            For b = 1 To str.Length
                If b > a Then
                    temp = temp & Mid(chang, a, 1) & Mid(str, b, 1)
                End If
            Next
        Next
        If kd = "奇偶" Then
            For a = 3 To 17
                num1(0) = num1(0) + Val(Mid(temp, a, 1))
            Next
            For a = 9 To temp.Length - 4
                num1(1) = num1(1) + Val(Mid(temp, a, 1))
            Next
            For a = 0 To 1
                num1(a) = num1(a) Mod 10
                ' Mod binds tighter than &, so the number is reduced before it is appended as
                ' text.
                jgstr = jgstr & num1(a) Mod 2
            Next
        ElseIf kd = "质合" Then
            For a = 15 To 36
                num1(0) = num1(0) + Val(Mid(temp, a, 1))
            Next
            For a = 6 To temp.Length - 16
                num1(1) = num1(1) + Val(Mid(temp, a, 1))
            Next
            For a = 0 To 1
                num1(a) = num1(a) Mod 10
                jgstr = jgstr & num1(a) Mod 2
            Next
        ElseIf kd = "012" Then
            For a = 5 To 18
                num1(0) = num1(0) + Val(Mid(temp, a, 1))
            Next
            For a = 4 To temp.Length - 8
                num1(1) = num1(1) + Val(Mid(temp, a, 1))
            Next
            For a = 0 To 1
                num1(a) = num1(a) Mod 10
                jgstr = jgstr & num1(a) Mod 3
            Next
        End If
        Return Trim(jgstr)
    End Function
    '区间(大中小)
    Public Function F_JH_qujian(ByVal str As String)
        Dim a As Integer
        Dim b As Integer = 0
        Dim num(11) As String
        num(0) = "2-0-3"
        num(1) = "1-1-3"
        num(2) = "2-3-0"
        num(3) = "1-3-1"
        num(4) = "3-0-2"
        num(5) = "1-0-4"
        num(6) = "2-1-2"
        num(7) = "1-2-2"
        num(8) = "2-2-1"
        num(9) = "1-4-0"
        num(10) = "3-1-1"
        num(11) = "3-2-0"
        Dim chang As String = "6467945454245974164597656356866596452124549678567979463567356978464679763467952335648716548445554821587"
        Dim temp As String = ""
        Dim c As Integer
        For a = 1 To chang.Length
            For c = 1 To str.Length
                If c > a Then
                    temp = temp & Mid(chang, a, 1) & Mid(str, c, 1)
                End If
            Next
        Next
        ' The total is taken Mod 12 to choose the split. A temp shorter than 8 characters leaves b
        ' at 0, which returns "2-0-3".
        For a = temp.Length - 1 To 7 Step -1
            b = b + Val(Mid(temp, a, 1))
        Next
        b = b Mod 12
        temp = num(b)
        Return Trim(temp)
    End Function
End Class
