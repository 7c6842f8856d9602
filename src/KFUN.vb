''' <summary>
''' Stateless helpers for number-draw strings and WinForms controls, with no fields shared between
''' calls. Most numeric functions read a string either as two-digit tokens one character apart (Mid
''' at every third position, as in "03 17 29") or as single digits, chosen by a kd, lot or lotkd
''' flag, and parse each piece with Val. They compute span, AC, scatter, slant and gap statistics,
''' run top-up selectors that mark chosen and excluded numbers in a pool and fill it to a requested
''' count, and turn sums into grades 0 to 4. F_Acss adds up F_AC, F_slant and F_scatter, and F_wxCN
''' decodes the indexes that F_WX returns. The Sub members bulk-set control arrays, prune
''' DataGridView rows and show message boxes, and because no function declares a return type,
''' callers receive Object.
''' </summary>
Public Class KFUN
    ''' <summary>
    ''' Returns 1 or 0 from Val(s): 1 and 2 give 1, 0 gives 0, and above 2 the result is 1 only if
    ''' no divisor lies in 2..c-1. For example "7" gives 1 and "9" gives 0, because 3 divides it. A
    ''' negative value skips the loop with no divisor counted, so it returns 1.
    ''' </summary>
    Public Function F_zh_str(ByVal s As String)
        Dim a As Integer, b As Integer, c As Integer
        a = 0
        ' Val reads leading digits and returns a Double, which is converted implicitly on
        ' assignment, so "12abc" becomes 12.
        c = Val(s)
        If c = 1 Or c = 2 Then
            Return 1
        ElseIf c = 0 Then
            Return 0
        Else
            If c > 2 Then
                ' Trial division runs to c-1 and counts every divisor instead of stopping at the
                ' first, so the cost grows linearly with c. Only whether the count is zero
                ' matters.
                For b = 2 To c - 1
                    If c Mod b = 0 Then
                        a += 1
                    End If
                Next
            End If
            If a = 0 Then Return 1 Else Return 0
        End If
    End Function
    ''' <summary>
    ''' Same test as F_zh_str, applied to an Integer that is already parsed.
    ''' </summary>
    Public Function F_zh_int(ByVal s As Integer)
        Dim a As Integer, b As Integer, c As Integer
        a = 0
        c = s
        If c = 1 Or c = 2 Then
            Return 1
        ElseIf c = 0 Then
            Return 0
        Else
            If c > 2 Then
                For b = 2 To c - 1
                    If c Mod b = 0 Then
                        a += 1
                    End If
                Next
            End If
            If a = 0 Then Return 1 Else Return 0
        End If
    End Function
    ''' <summary>
    ''' Sorts and de-duplicates by setting a presence flag for each value, then reading the flags in
    ''' index order. With lot 1, two-digit tokens go into slots 0..35 and come back as "05 12"; with
    ''' lot 2, single digits go into slots 0..9 and come back unseparated, so "3931" gives "139".
    ''' Any other lot appends nothing and returns an empty string.
    ''' </summary>
    Public Function F_sortstr(ByVal str As String, ByVal lot As Integer)
        Dim i As Integer = 1, j As Integer
        Dim num As Integer = 1, n As Integer = 0, st As Integer = 1
        Dim qjh_dat() As Integer, qjh_pdat As String
        Select Case True
            ' Sets the step between tokens (i), the token width (st) and the highest slot (n).
            ' Values outside 0..n index past the array.
            Case lot = 1 : n = 35 : i = 3 : st = 2
            Case lot = 2 : n = 9
        End Select
        ReDim qjh_dat(n)
        qjh_pdat = ""
        For j = 1 To str.Length Step i
            num = Val(Mid(str, j, st))
            qjh_dat(num) = 1
        Next
        ' Ascending index order gives the sorting, and a value seen twice only set the same flag
        ' twice, so duplicates collapse.
        For j = 0 To qjh_dat.Length - 1
            If qjh_dat(j) = 1 Then
                Select Case lot
                    ' "#00" pads to two digits, so 5 is written "05".
                    Case 1 : qjh_pdat += j.ToString("#00") + " "
                    Case 2 : qjh_pdat += j.ToString
                End Select
            End If
        Next
        Return Trim(qjh_pdat)
    End Function
    ''' <summary>
    ''' Drops every space and every "0" character, not only leading zeros, so "05 10" becomes "51".
    ''' </summary>
    Public Function F_StrN(ByVal str As String)
        Dim i As Integer
        Dim smdd As String = ""
        For i = 1 To str.Length
            If Mid(str, i, 1) <> " " And Mid(str, i, 1) <> "0" Then smdd += Mid(str, i, 1)
        Next
        Return smdd
    End Function
    ''' <summary>
    ''' Top-up selector over the pool 1..35. Tokens in str are marked 1 (chosen), tokens in ks are
    ''' marked 2 (excluded), and free slots are then marked 1 until s are chosen. With y = 0 the
    ''' fill runs from 35 downward, otherwise from 1 upward. The result is written in ascending
    ''' order. Example: str "03 07", ks "35", s 4, y 0: two are chosen, 35 is skipped as excluded,
    ''' 34 and 33 are added, giving "03 07 33 34".
    ''' </summary>
    Public Function F_SDKr_ltc(ByVal str As String, ByVal ks As String, ByVal s As Integer, ByVal y As Integer)
        Dim dm(35) As Integer, i As Integer, n As Integer = 0, cz As Integer = 0, cq As Integer = 0, qjh_pdat As String = ""
        For i = 1 To str.Length Step 3
            dm(Val(Mid(str, i, 2))) = 1
        Next
        For i = 1 To ks.Length Step 3
            ' Exclusion is applied after selection, so a number in both str and ks ends up
            ' excluded and does not count toward s.
            dm(Val(Mid(ks, i, 2))) = 2
        Next
        For i = 1 To dm.Length - 1
            If dm(i) = 1 Then n += 1
        Next
        ' cq is how many more numbers are needed. If s is already met or exceeded, nothing is
        ' added and nothing already chosen is removed.
        cq = s - n
        If cq > 0 Then
            If y = 0 Then
                For i = dm.Length - 1 To 1 Step -1
                    ' Both statements after Then belong to the outer If, so cz counts only free
                    ' slots, and only the first cq of them are taken.
                    If dm(i) = 0 Then cz += 1 : If cz <= cq Then dm(i) = 1
                Next
            Else
                For i = 1 To dm.Length - 1
                    If dm(i) = 0 Then cz += 1 : If cz <= cq Then dm(i) = 1
                Next
            End If
        End If
        ' This loop starts at 0, so a "00" token in str appears in the output, even though the
        ' fill loops never touch slot 0.
        For i = 0 To dm.Length - 1
            If dm(i) = 1 Then qjh_pdat += i.ToString("00") + " "
        Next
        Return Trim(qjh_pdat)
    End Function
    ''' <summary>
    ''' Same top-up as F_SDKr_ltc over the pool 1..12. Here the output loop starts at 1, so slot 0
    ''' is never printed.
    ''' </summary>
    Public Function F_SDKr_ltcHQ(ByVal str As String, ByVal ks As String, ByVal s As Integer, ByVal y As Integer)
        Dim dm(12) As Integer, i As Integer, n As Integer = 0, cz As Integer = 0, cq As Integer = 0, qjh_pdat As String = ""
        For i = 1 To str.Length Step 3
            dm(Val(Mid(str, i, 2))) = 1
        Next
        For i = 1 To ks.Length Step 3
            dm(Val(Mid(ks, i, 2))) = 2
        Next
        For i = 1 To dm.Length - 1
            If dm(i) = 1 Then n += 1
        Next
        cq = s - n
        If cq > 0 Then
            If y = 0 Then
                For i = dm.Length - 1 To 1 Step -1
                    If dm(i) = 0 Then cz += 1 : If cz <= cq Then dm(i) = 1
                Next
            Else
                For i = 1 To dm.Length - 1
                    If dm(i) = 0 Then cz += 1 : If cz <= cq Then dm(i) = 1
                Next
            End If
        End If
        For i = 1 To dm.Length - 1
            If dm(i) = 1 Then qjh_pdat += i.ToString("00") + " "
        Next
        Return Trim(qjh_pdat)
    End Function
    ''' <summary>
    ''' Top-up over a fixed six-value pool kept in the listed order. Chosen entries are overwritten
    ''' with 100 and excluded ones with 200; these can never equal a pool value or any two-digit
    ''' token. cdat_y keeps the original values for output. The result follows the listed order, not
    ''' numeric order.
    ''' </summary>
    Public Function F_SDKr_A(ByVal str As String, ByVal ks As String, ByVal s As Integer, ByVal y As Integer)
        Dim i As Integer, dm As Integer = 0, cq As Integer = 0, cz As Integer = 0, cdat(5) As Integer, qjh_pdat As String = ""
        cdat(0) = 6 : cdat(1) = 1 : cdat(2) = 5 : cdat(3) = 3 : cdat(4) = 2 : cdat(5) = 4
        Dim cdat_y(5) As Integer
        cdat_y(0) = 6 : cdat_y(1) = 1 : cdat_y(2) = 5 : cdat_y(3) = 3 : cdat_y(4) = 2 : cdat_y(5) = 4
        For i = 1 To str.Length Step 3
            Dim n As Integer = Val(Mid(str, i, 2))
            For m = 0 To cdat.Length - 1
                ' A matched entry changes to 100 and can no longer match a later token, so a
                ' duplicate in str counts only once.
                If n = cdat(m) Then cdat(m) = 100
            Next
        Next
        For i = 1 To ks.Length Step 3
            Dim n As Integer = Val(Mid(ks, i, 2))
            For m = 0 To cdat.Length - 1
                If n = cdat(m) Then cdat(m) = 200
            Next
        Next
        For i = 0 To cdat.Length - 1
            If cdat(i) = 100 Then dm += 1
        Next
        ' Example: str "05", ks "", s 3, y 1. Entry 2 is chosen, so cq = 2 and the forward scan
        ' takes entries 0 and 1, giving "06 01 05".
        cq = s - dm
        If cq > 0 Then
            If y = 0 Then
                ' y = 0 fills from the last listed entry backwards, so the order of the pool, not
                ' numeric size, decides which values are added.
                For i = cdat.Length - 1 To 0 Step -1
                    If cdat(i) <> 200 And cdat(i) <> 100 Then cz += 1 : If cz <= cq Then cdat(i) = 100
                Next
            Else
                For i = 0 To cdat.Length - 1
                    If cdat(i) <> 200 And cdat(i) <> 100 Then cz += 1 : If cz <= cq Then cdat(i) = 100
                Next
            End If
        End If
        ' Reads the original value from cdat_y, because cdat now holds only the markers 100 and
        ' 200 for touched entries.
        For i = 0 To cdat.Length - 1
            If cdat(i) = 100 Then qjh_pdat += cdat_y(i).ToString("00") + " "
        Next
        Return Trim(qjh_pdat)
    End Function
    ''' <summary>
    ''' Same top-up and 100/200 marking as F_SDKr_A, over a different fixed six-value pool in its
    ''' listed order.
    ''' </summary>
    Public Function F_SDKr_B(ByVal str As String, ByVal ks As String, ByVal s As Integer, ByVal y As Integer)
        Dim i As Integer, dm As Integer = 0, cq As Integer = 0, cz As Integer = 0, cdat(5) As Integer, qjh_pdat As String = ""
        cdat(0) = 9 : cdat(1) = 11 : cdat(2) = 10 : cdat(3) = 8 : cdat(4) = 12 : cdat(5) = 7
        Dim cdat_y(5) As Integer
        cdat_y(0) = 9 : cdat_y(1) = 11 : cdat_y(2) = 10 : cdat_y(3) = 8 : cdat_y(4) = 12 : cdat_y(5) = 7
        For i = 1 To str.Length Step 3
            Dim n As Integer = Val(Mid(str, i, 2))
            For m = 0 To cdat.Length - 1
                If n = cdat(m) Then cdat(m) = 100
            Next
        Next
        For i = 1 To ks.Length Step 3
            Dim n As Integer = Val(Mid(ks, i, 2))
            For m = 0 To cdat.Length - 1
                If n = cdat(m) Then cdat(m) = 200
            Next
        Next
        For i = 0 To cdat.Length - 1
            If cdat(i) = 100 Then dm += 1
        Next
        cq = s - dm
        If cq > 0 Then
            If y = 0 Then
                For i = cdat.Length - 1 To 0 Step -1
                    If cdat(i) <> 200 And cdat(i) <> 100 Then cz += 1 : If cz <= cq Then cdat(i) = 100
                Next
            Else
                For i = 0 To cdat.Length - 1
                    If cdat(i) <> 200 And cdat(i) <> 100 Then cz += 1 : If cz <= cq Then cdat(i) = 100
                Next
            End If
        End If
        For i = 0 To cdat.Length - 1
            If cdat(i) = 100 Then qjh_pdat += cdat_y(i).ToString("00") + " "
        Next
        Return Trim(qjh_pdat)
    End Function
    ''' <summary>
    ''' Top-up over the pool 1..10, in ascending output order, with the same fill directions as
    ''' F_SDKr_ltc.
    ''' </summary>
    Public Function F_SDKr_sou(ByVal str As String, ByVal ks As String, ByVal s As Integer, ByVal y As Integer)
        Dim dm(10) As Integer, i As Integer, n As Integer = 0, cz As Integer = 0, cq As Integer = 0, qjh_pdat As String = ""
        For i = 1 To str.Length Step 3
            dm(Val(Mid(str, i, 2))) = 1
        Next
        For i = 1 To ks.Length Step 3
            ' Excluded tokens above 10 are ignored, so ks can hold numbers from a wider range.
            ' Tokens in str get no such guard and must stay within 0..10.
            If Val(Mid(ks, i, 2)) <= 10 Then dm(Val(Mid(ks, i, 2))) = 2
        Next
        For i = 1 To dm.Length - 1
            If dm(i) = 1 Then n += 1
        Next
        cq = s - n
        If cq > 0 Then
            If y = 0 Then
                For i = dm.Length - 1 To 1 Step -1
                    If dm(i) = 0 Then cz += 1 : If cz <= cq Then dm(i) = 1
                Next
            Else
                For i = 1 To dm.Length - 1
                    If dm(i) = 0 Then cz += 1 : If cz <= cq Then dm(i) = 1
                Next
            End If
        End If
        For i = 1 To dm.Length - 1
            If dm(i) = 1 Then qjh_pdat += i.ToString("00") + " "
        Next
        Return Trim(qjh_pdat)
    End Function
    ''' <summary>
    ''' Same top-up, over the pool 11..25 in the listed order. Here the markers are 1 and 2. Every
    ''' pool value exceeds 2, so &gt; 2 means untouched, and ks tokens 1 and 2, which would match a
    ''' marker, are skipped.
    ''' </summary>
    Public Function F_SDKr_zhong(ByVal str As String, ByVal ks As String, ByVal s As Integer, ByVal y As Integer)
        ' Markers share the array with pool values that all exceed 2, so a value of 1 or 2 alone
        ' shows that an entry was touched.
        Dim i As Integer, dm As Integer = 0, cq As Integer = 0, cz As Integer = 0, cdat(14) As Integer, qjh_pdat As String = ""
        cdat(0) = 25 : cdat(1) = 20 : cdat(2) = 13 : cdat(3) = 18 : cdat(4) = 23 : cdat(5) = 16 : cdat(6) = 17 : cdat(7) = 14 : cdat(8) = 19 : cdat(9) = 12 : cdat(10) = 21 : cdat(11) = 22 : cdat(12) = 11 : cdat(13) = 24 : cdat(14) = 15
        ' Copy of the pool in the same order, used for output after cdat has been overwritten with
        ' markers.
        Dim cdat_y(14) As Integer
        cdat_y(0) = 25 : cdat_y(1) = 20 : cdat_y(2) = 13 : cdat_y(3) = 18 : cdat_y(4) = 23 : cdat_y(5) = 16 : cdat_y(6) = 17 : cdat_y(7) = 14 : cdat_y(8) = 19 : cdat_y(9) = 12 : cdat_y(10) = 21 : cdat_y(11) = 22 : cdat_y(12) = 11 : cdat_y(13) = 24 : cdat_y(14) = 15
        For i = 1 To str.Length Step 3
            Dim n As Integer = Val(Mid(str, i, 2))
            For m = 0 To cdat.Length - 1
                If n = cdat(m) Then cdat(m) = 1
            Next
        Next
        For i = 1 To ks.Length Step 3
            Dim n As Integer = Val(Mid(ks, i, 2))
            For m = 0 To cdat.Length - 1
                If n = cdat(m) And n > 2 Then cdat(m) = 2
            Next
        Next
        For i = 0 To cdat.Length - 1
            If cdat(i) = 1 Then dm += 1
        Next
        cq = s - dm
        If cq > 0 Then
            If y = 0 Then
                For i = cdat.Length - 1 To 0 Step -1
                    ' Example: str "25", s 3, y 0. Entry 0 is chosen, and the backward scan takes
                    ' entries 14 and 13, so the output lists 25, 24 and 15 in pool order.
                    If cdat(i) > 2 Then cz += 1 : If cz <= cq Then cdat(i) = 1
                Next
            Else
                For i = 0 To cdat.Length - 1
                    If cdat(i) > 2 Then cz += 1 : If cz <= cq Then cdat(i) = 1
                Next
            End If
        End If
        For i = 0 To cdat.Length - 1
            If cdat(i) = 1 Then qjh_pdat += cdat_y(i).ToString("00") + " "
        Next
        Return Trim(qjh_pdat)
    End Function
    ''' <summary>
    ''' Ten-value pool 26..35 in a listed order, using the same 1/2 markers and the same skip of ks
    ''' tokens 1 and 2 as F_SDKr_zhong.
    ''' </summary>
    Public Function F_SDKr_end(ByVal str As String, ByVal ks As String, ByVal s As Integer, ByVal y As Integer)
        Dim i As Integer, dm As Integer = 0, cq As Integer = 0, cz As Integer = 0, cdat(9) As Integer, qjh_pdat As String = ""
        cdat(0) = 34 : cdat(1) = 27 : cdat(2) = 35 : cdat(3) = 29 : cdat(4) = 33 : cdat(5) = 31 : cdat(6) = 32 : cdat(7) = 30 : cdat(8) = 26 : cdat(9) = 28
        Dim cdat_y(9) As Integer
        cdat_y(0) = 34 : cdat_y(1) = 27 : cdat_y(2) = 35 : cdat_y(3) = 29 : cdat_y(4) = 33 : cdat_y(5) = 31 : cdat_y(6) = 32 : cdat_y(7) = 30 : cdat_y(8) = 26 : cdat_y(9) = 28
        For i = 1 To str.Length Step 3
            Dim n As Integer = Val(Mid(str, i, 2))
            For m = 0 To cdat.Length - 1
                If n = cdat(m) Then cdat(m) = 1
            Next
        Next
        For i = 1 To ks.Length Step 3
            Dim n As Integer = Val(Mid(ks, i, 2))
            For m = 0 To cdat.Length - 1
                If n = cdat(m) And n > 2 Then cdat(m) = 2
            Next
        Next
        For i = 0 To cdat.Length - 1
            If cdat(i) = 1 Then dm += 1
        Next
        cq = s - dm
        If cq > 0 Then
            If y = 0 Then
                For i = cdat.Length - 1 To 0 Step -1
                    If cdat(i) > 2 Then cz += 1 : If cz <= cq Then cdat(i) = 1
                Next
            Else
                For i = 0 To cdat.Length - 1
                    If cdat(i) > 2 Then cz += 1 : If cz <= cq Then cdat(i) = 1
                Next
            End If
        End If
        For i = 0 To cdat.Length - 1
            If cdat(i) = 1 Then qjh_pdat += cdat_y(i).ToString("00") + " "
        Next
        Return Trim(qjh_pdat)
    End Function
    ''' <summary>
    ''' Span: the largest token minus the smallest. kd 1 reads two-digit tokens and kd 2 reads
    ''' single digits; other values fall back to single digits. Example: "03 17 29" gives 26. An
    ''' empty string keeps the starting bounds -1 and 100 and returns -101.
    ''' </summary>
    Public Function F_Kuadu(ByVal str As String, ByVal kd As Integer)
        Dim i As Integer, kjs As Integer = 1, lot As Integer = 1, dat As Integer, dat_b As Integer = -1, dat_s As Integer = 100
        If kd = 1 Then
            kjs = 3 : lot = 2
        ElseIf kd = 2 Then
            kjs = 1 : lot = 1
        End If
        For i = 1 To str.Length Step kjs
            dat = Val(Mid(str, i, lot))
            ' The comparisons use >= and <=, so repeated values still update the bounds without
            ' changing the result.
            If dat >= dat_b Then dat_b = dat
            If dat <= dat_s Then dat_s = dat
        Next
        Return dat_b - dat_s
    End Function
    ''' <summary>
    ''' AC value: counts the distinct absolute differences between tokens at different positions.
    ''' For kd 1 it then subtracts num - 1. Example: "01 02 04 08 16" yields the ten differences 1,
    ''' 2, 3, 4, 6, 7, 8, 12, 14 and 15, so the result is 10 - 4 = 6. kd 2 subtracts nothing.
    ''' </summary>
    Public Function F_AC(ByVal str As String, ByVal kd As Integer, Optional ByVal num As Integer = 5)
        Dim i As Integer, j As Integer, n As Integer, dat As Integer = 0, cz As Integer = 1
        Dim cz_y As Integer = 0
        If kd = 1 Then cz = 3 : dat = 2
        If kd = 2 Then cz = 1 : dat = 1
        Dim num_l(34) As Integer
        ' Each unordered pair is visited twice, in both orders. This is harmless, because num_l
        ' only records presence.
        For i = 1 To str.Length Step cz
            For j = 1 To str.Length Step cz
                If i <> j Then
                    n = Math.Abs(Val(Mid(str, i, dat)) - Val(Mid(str, j, dat)))
                    ' Differences index num_l directly, so they must lie within 0..34. Equal
                    ' tokens at two positions record a difference of 0, which is counted.
                    num_l(n) = 1
                End If
            Next
        Next
        For i = 0 To num_l.Length - 1
            If num_l(i) = 1 Then cz_y += 1
        Next
        If kd = 1 Then cz_y -= (num - 1)
        Return cz_y
    End Function
    ''' <summary>
    ''' Scatter: for each token, takes the distance to its nearest other token, then returns the
    ''' largest of these. Example: "01 05 06 20" gives 4, 1, 1 and 14, so 14. A lone token has no
    ''' pair and returns its starting bound 100; an empty string returns -1.
    ''' </summary>
    Public Function F_scatter(ByVal str As String, ByVal kd As Integer)

        Dim i As Integer, j As Integer, n As Integer, gs1 As Integer = 1, dat As Integer = 0, n_dat As Integer = 0, scnum() As Integer, num As Integer = -1
        If kd = 1 Then gs1 = 3 : dat = 2
        If kd = 2 Then gs1 = 1 : dat = 1
        For i = 1 To str.Length Step gs1
            n_dat += 1
        Next
        ' One slot per token, counted by the first pass. A count of zero makes an empty array.
        ReDim scnum(n_dat - 1)
        For i = 0 To scnum.Length - 1
            scnum(i) = 100
        Next
        n_dat = 0
        For i = 1 To str.Length Step gs1
            n_dat += 1
            For j = 1 To str.Length Step gs1
                If i <> j Then
                    n = Math.Abs(Val(Mid(str, i, dat)) - Val(Mid(str, j, dat)))
                    ' Keeps the minimum distance for the current token, whose slot is n_dat - 1,
                    ' found in the outer loop.
                    If n <= scnum(n_dat - 1) Then scnum(n_dat - 1) = n
                End If
            Next
        Next
        For i = 0 To scnum.Length - 1
            ' Takes the maximum over the per-token minima, starting from -1.
            If scnum(i) >= num Then num = scnum(i)
        Next
        Return num
    End Function
    ''' <summary>
    ''' For each number of tstr, finds the distance to the nearest number of ystr, then returns the
    ''' largest. For example, tstr "05 20" against ystr "04 18" gives 1 and 2, so 2. An empty ystr
    ''' leaves every distance at 100, the starting bound, and an empty tstr returns -1.
    ''' </summary>
    Public Function F_slant(ByVal tstr As String, ByVal ystr As String, ByVal kd As Integer)
        Dim i As Integer, j As Integer, n As Integer, n2 As Integer, gs1 As Integer = 1, dat As Integer = 0, n_dat As Integer = 0, scnum() As Integer, num As Integer = -1
        If kd = 1 Then gs1 = 3 : dat = 2
        If kd = 2 Then gs1 = 1 : dat = 1
        For i = 1 To tstr.Length Step gs1
            n_dat += 1
        Next
        ' One minimum-distance slot per tstr token. ystr is only scanned and never stored.
        ReDim scnum(n_dat - 1)
        For i = 0 To scnum.Length - 1
            scnum(i) = 100
        Next
        n_dat = 0
        For i = 1 To tstr.Length Step gs1
            n_dat += 1
            n = Val(Mid(tstr, i, dat))
            For j = 1 To ystr.Length Step gs1
                n2 = Val(Mid(ystr, j, dat))
                If Math.Abs(n - n2) <= scnum(n_dat - 1) Then
                    scnum(n_dat - 1) = Math.Abs(n - n2)
                End If
            Next
        Next
        For i = 0 To scnum.Length - 1
            If scnum(i) >= num Then num = scnum(i)
        Next
        Return num
    End Function
    ''' <summary>
    ''' Gap sum over consecutive tokens in the given order. kd 1 adds next - previous - 1; kd 2 adds
    ''' the absolute difference. s = 1 keeps only the last digit. Example: kd 1 "02 05 11" gives 2 +
    ''' 5 = 7; kd 2 "3815" gives 5 + 7 + 4 = 16, or 6 with s = 1.
    ''' </summary>
    Public Function F_jianqu(ByVal str As String, ByVal s As Integer, ByVal kd As Integer)
        Dim i As Integer, gs1 As Integer = 1, dat_n As Integer = 0, num As Integer = 0, n_dat As Integer = 0
        If kd = 1 Then
            gs1 = 3 : dat_n = 2
        ElseIf kd = 2 Then
            gs1 = 1 : dat_n = 1
        End If
        For i = 1 To str.Length Step gs1
            n_dat += 1
        Next
        ' Tokens are stored first, because the gap loops need each value next to the one before
        ' it.
        Dim zdat(n_dat - 1), n As Integer
        n_dat = 0
        For i = 1 To str.Length Step gs1
            n_dat += 1
            n = Val(Mid(str, i, dat_n))
            zdat(n_dat - 1) = n
        Next
        If kd = 1 Then
            For i = 0 To zdat.Length - 2
                ' Ascending input gives non-negative gaps. Unsorted input adds negative terms that
                ' lower the sum.
                num += zdat(i + 1) - zdat(i) - 1
            Next
        ElseIf kd = 2 Then
            For i = 0 To zdat.Length - 2
                num += Math.Abs(zdat(i + 1) - zdat(i))
            Next
        End If
        ' Int rounds toward negative infinity, so this keeps num mod 10 in 0..9 even when num is
        ' negative; for example -3 becomes 7.
        If s = 1 Then num = num - Int(num / 10) * 10
        Return num
    End Function
    ''' <summary>
    ''' Edge distance: how far the smallest token lies above the lower bound n, plus how far the
    ''' largest lies below the upper bound defnum. kd picks the bound; kd 6 reads single digits with
    ''' a lower bound of 0. Example: kd 1 "03 10 30" gives (3 - 1) + (35 - 30) = 7.
    ''' </summary>
    Public Function F_bju(ByVal str As String, ByVal kd As Integer)
        Dim i As Integer, maxN As Integer = -100, minN As Integer = 100, defnum As Integer, n As Integer, sj As Integer = 1, ddat As Integer = 0
        defnum = 0 : n = 0
        If kd = 1 Then
            defnum = 35 : n = 1 : sj = 3 : ddat = 2
        ElseIf kd = 2 Then
            defnum = 33 : n = 1 : sj = 3 : ddat = 2
        ElseIf kd = 3 Then
            defnum = 22 : n = 1 : sj = 3 : ddat = 2
        ElseIf kd = 4 Then
            defnum = 15 : n = 1 : sj = 3 : ddat = 2
        ElseIf kd = 5 Then
            defnum = 11 : n = 1 : sj = 3 : ddat = 2
        ElseIf kd = 6 Then
            defnum = 9 : n = 0 : sj = 1 : ddat = 1
        ElseIf kd = 7 Then
            defnum = 12 : n = 1 : sj = 3 : ddat = 2
        End If
        For i = 1 To str.Length Step sj
            If Val(Mid(str, i, ddat)) <= minN Then minN = Val(Mid(str, i, ddat))
            If Val(Mid(str, i, ddat)) >= maxN Then maxN = Val(Mid(str, i, ddat))
        Next
        Return minN - n + (defnum - maxN)
    End Function
    ''' <summary>
    ''' Position-weighted sum of last digits. kd 1 starts at character 2 and steps by 3, so it reads
    ''' the units digit of each token; kd 2 reads every digit. Example: kd 1 "03 17 29" gives 3*1 +
    ''' 7*2 + 9*3 = 44, or 4 with s = 1.
    ''' </summary>
    Public Function F_WeiWeijihe(ByVal str As String, ByVal s As Integer, ByVal kd As Integer)
        Dim i As Integer, sj As Integer = 1, n As Integer = 0, n_dat As Integer = 0, n_num As Integer = 0, num As Integer = 0
        If kd = 1 Then
            n_dat = 2 : sj = 3
        ElseIf kd = 2 Then
            n_dat = 1 : sj = 1
        End If
        For i = n_dat To str.Length Step sj
            n += 1
            n_num = Val(Mid(str, i, 1))
            num = num + (n_num * n)
        Next
        If s = 1 Then num = num - Int(num / 10) * 10
        Return num
    End Function
    ''' <summary>
    ''' Bulk-sets a CheckBox array over indexes st..n inclusive. A value of 1000 for start or length
    ''' means the default, 0 or the last index; length is used as the last index, not as a count. i
    ''' 0 unchecks every box in range, 1 checks enabled and visible boxes, 2 toggles them, and the
    ''' default 10 changes nothing.
    ''' </summary>
    Public Sub S_ComSet_Chk(ByVal r() As CheckBox, Optional ByVal i As Integer = 10, Optional ByVal start As Integer = 1000, Optional ByVal length As Integer = 1000)
        Dim j As Integer, st As Integer, n As Integer
        If start <> 1000 Then
            st = start
        Else
            st = 0
        End If
        If length <> 1000 Then
            n = length
        Else
            n = r.Length - 1
        End If
        For j = st To n
            Select Case i
                Case 0 : r(j).Checked = False
                Case 1 : If r(j).Enabled And r(j).Visible = True Then r(j).Checked = True
                ' The single-line Else binds to the inner Checked test, so a checked box becomes
                ' unchecked and an unchecked one becomes checked.
                Case 2 : If r(j).Enabled And r(j).Visible = True Then If r(j).Checked = True Then r(j).Checked = False Else If Not r(j).Checked Then r(j).Checked = True
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Same range and mode rules as S_ComSet_Chk. Here only Enabled is tested, so hidden radio
    ''' buttons are changed too.
    ''' </summary>
    Public Sub S_ComSet_Rad(ByVal r() As RadioButton, Optional ByVal i As Integer = 10, Optional ByVal start As Integer = 1000, Optional ByVal length As Integer = 1000)
        Dim j As Integer, st As Integer, n As Integer
        If start <> 1000 Then
            st = start
        Else
            st = 0
        End If
        If length <> 1000 Then
            n = length
        Else
            n = r.Length - 1
        End If
        For j = st To n
            Select Case i
                Case 0 : r(j).Checked = False
                Case 1 : If r(j).Enabled Then r(j).Checked = True
                Case 2 : If r(j).Enabled Then If r(j).Checked = True Then r(j).Checked = False Else If Not r(j).Checked Then r(j).Checked = True
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Same range and mode rules, with BackColor serving as the selection state: HotPink is
    ''' selected and WhiteSmoke is clear.
    ''' </summary>
    Public Sub S_ComSet_Btn(ByVal r() As Button, Optional ByVal i As Integer = 10, Optional ByVal start As Integer = 1000, Optional ByVal length As Integer = 1000)
        Dim j As Integer, st As Integer, n As Integer
        If start <> 1000 Then
            st = start
        Else
            st = 0
        End If
        If length <> 1000 Then
            n = length
        Else
            n = r.Length - 1
        End If
        For j = st To n
            Select Case i
                Case 0 : r(j).BackColor = Color.WhiteSmoke
                Case 1
                    If r(j).Enabled Then r(j).BackColor = Color.HotPink
                Case 2
                    If r(j).Enabled Then
                        ' Toggle flips only between the two state colours. A button with any other
                        ' BackColor is left as it is.
                        If r(j).BackColor = Color.HotPink Then
                            r(j).BackColor = Color.WhiteSmoke
                        ElseIf r(j).BackColor = Color.WhiteSmoke Then
                            r(j).BackColor = Color.HotPink
                        End If
                    End If
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Late-bound over Object, so each element must expose Checked and ForeColor. Checked items
    ''' turn red and the rest black. rc is enabled only while at least one item is checked;
    ''' otherwise it is disabled and unchecked.
    ''' </summary>
    Public Sub S_ComSet_ChkRC(ByVal r() As Object, ByVal rc As CheckBox)
        Dim j As Integer = 0, n As Integer = 0
        For j = 0 To r.Length - 1
            If r(j).Checked = True Then
                n += 1
                r(j).forecolor = Color.Red
            Else
                r(j).forecolor = Color.Black
            End If
        Next
        If n > 0 Then
            rc.Enabled = True
        Else
            rc.Enabled = False : rc.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Clears the Text of enabled combo boxes in s..n inclusive, with the same 1000-means-default
    ''' rule for both ends.
    ''' </summary>
    Public Sub S_ComSet_Cmb(ByVal cmb() As ComboBox, Optional ByVal st As Integer = 1000, Optional ByVal ed As Integer = 1000)
        Dim j As Integer, s As Integer, n As Integer
        If st <> 1000 Then
            s = st
        Else
            s = 0
        End If
        If ed <> 1000 Then
            n = ed
        Else
            n = cmb.Length - 1
        End If
        For j = s To n
            If cmb(j).Enabled Then cmb(j).Text = ""
        Next
    End Sub
    ''' <summary>
    ''' Deletes grid rows after checking that rows exist and that some are selected, showing a
    ''' message box if either check fails. w = 0 clears every row, not just the selection. Any other
    ''' w removes the selected rows and renumbers column 0 from 1.
    ''' </summary>
    Public Sub S_Del_dgwRows(ByVal w As Integer, ByVal Sdgw As DataGridView)
        If Sdgw.Rows.Count = 0 Then
            MsgBox("没有可以删除的行!", MsgBoxStyle.OkOnly, "出错了...")
        Else
            If Sdgw.SelectedRows.Count = 0 Then
                MsgBox("请选择要操作的行!", MsgBoxStyle.OkOnly, "出错了...")
            Else
                If w = 0 Then
                    Sdgw.RowCount = 0
                Else
                    Dim qjh_dat As New Collection
                    Dim i As Integer
                    Dim r1 As Integer = Sdgw.SelectedRows.Count
                    For i = 0 To Sdgw.RowCount - 1
                        If Sdgw.Rows(i).Selected = True Then
                            qjh_dat.Add(Sdgw.Rows(i).Cells(0).Value)
                        End If
                    Next
                    ' Iterates backwards because each removal shrinks SelectedRows. Going down
                    ' keeps the remaining indexes valid.
                    For i = r1 - 1 To 0 Step -1
                        Sdgw.Rows.Remove(Sdgw.SelectedRows(i))
                    Next
                    ' Column 0 is rewritten as a 1-based row number, so numbering stays contiguous
                    ' after removals.
                    If Sdgw.RowCount > 0 Then
                        For i = 0 To Sdgw.RowCount - 1
                            Sdgw.Rows(i).Cells(0).Value = i + 1
                        Next
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes rows whose columns 1 onward match another row, leaving column 0 out of the
    ''' comparison because it holds row numbers. With fewer than two rows, or only one column,
    ''' nothing is removed. Afterwards column 0 is renumbered and the grid takes focus.
    ''' </summary>
    Public Sub S_Delrepeat_dgw(ByVal s As DataGridView)
        If s.Rows.Count < 2 Then Exit Sub
        Dim i As Integer, k As Integer, f As Integer
        For i = s.Rows.Count - 1 To 0 Step -1
            Dim num As Integer = 0, d_num As Integer = 0
            Dim qh As String = ""
            If s.ColumnCount > 1 Then
                For k = 1 To s.ColumnCount - 1
                    ' Cells equal to Nothing add "*", so they still take a place in the key built
                    ' from columns 1 onward.
                    If s.Rows(i).Cells(k).Value = Nothing Then
                        qh += "*"
                    Else
                        qh &= s.Rows(i).Cells(k).Value
                    End If
                Next
            End If
            ' Scans from the bottom and stops at the first other row with the same key, so each
            ' pass of i removes at most one row.
            For k = s.Rows.Count - 1 To 0 Step -1
                Dim qh_qt As String = ""
                If s.ColumnCount > 1 Then
                    For f = 1 To s.ColumnCount - 1
                        If s.Rows(k).Cells(f).Value = Nothing Then
                            qh_qt += "*"
                        Else
                            qh_qt &= s.Rows(k).Cells(f).Value
                        End If
                    Next
                    If k <> i And qh = qh_qt Then
                        num += 1 : d_num = k
                        Exit For
                    End If
                End If
            Next
            If num > 0 Then s.Rows.Remove(s.Rows(d_num))
        Next
        If s.Rows.Count > 0 And s.ColumnCount > 1 Then
            For i = 0 To s.Rows.Count - 1
                s.Rows(i).Cells(0).Value = (i + 1).ToString
            Next
        End If
        s.Focus()
    End Sub
    ''' <summary>
    ''' Shows s in a critical-style message box below a fixed heading and a blank line.
    ''' </summary>
    Public Sub S_MsgA(ByVal s As String)
        MsgBox("提醒:" & vbCrLf & vbCrLf & s, MsgBoxStyle.Critical, "谨慎操作...")
    End Sub
    ''' <summary>
    ''' Shows a fixed exclamation-style dialog saying the copy is not authorized and that its
    ''' features are limited. It takes no input.
    ''' </summary>
    Public Sub S_Msg_regdeviant()
        MsgBox("发现您使用的是未正式授权的版本！" + vbCrLf + vbCrLf + "如果您已经得到授权,请仔细检查以下项目:" + vbCrLf + vbCrLf + "    1.是否插入了加密锁?" + vbCrLf + "    2.程序是否与加密锁配套?" + vbCrLf + vbCrLf + "○ 未授权版功能将受到限制!" + vbCrLf + vbCrLf + "● 如有必要,请联系作者获取技术支持!", MsgBoxStyle.Exclamation, "警告:未正式授权,功能受限...")
    End Sub
    ''' <summary>
    ''' Grades the sum of two-digit tokens: below 49 gives 0, 49–76 gives 1, 77–103 gives 2, 104–131
    ''' gives 3 and 132 or more gives 4. The ranges are contiguous, so exactly one applies. Example:
    ''' "01 10 20 30 35" sums to 96, giving 2.
    ''' </summary>
    Public Function F_heZu(ByVal str As String)
        Dim i As Integer, n As Integer = 0, num As Integer = 0
        For i = 1 To str.Length Step 3
            n += Val(Mid(str, i, 2))
        Next
        If n < 49 Then num = 0
        If n > 48 And n < 77 Then num = 1
        If n > 76 And n < 104 Then num = 2
        If n > 103 And n < 132 Then num = 3
        If n > 131 Then num = 4
        Return num
    End Function
    ''' <summary>
    ''' Counts tokens in seven bands: up to 5, then 6–10, 11–15, 16–20, 21–25, 26–30 and above 30.
    ''' When kd converts to 0 it returns the count array B; otherwise it returns the number of empty
    ''' bands. Example: "01 07 08 33" gives B = 1, 2, 0, 0, 0, 0, 1, with 4 empty bands.
    ''' </summary>
    Public Function F_haoDuan(ByVal str As String, ByVal kd As String)
        Dim i As Integer, n As Integer = 0, num As Integer = 0, nn As Object = Nothing
        Dim B(6) As Integer
        For i = 1 To str.Length Step 3
            n = Val(Mid(str, i, 2))
            If n < 6 Then B(0) += 1
            If n > 5 And n < 11 Then B(1) += 1
            If n > 10 And n < 16 Then B(2) += 1
            If n > 15 And n < 21 Then B(3) += 1
            If n > 20 And n < 26 Then B(4) += 1
            If n > 25 And n < 31 Then B(5) += 1
            If n > 30 Then B(6) += 1
        Next
        For i = 0 To B.Length - 1
            If B(i) = 0 Then num += 1
        Next
        If kd = 0 Then nn = B Else nn = num
        Return nn
    End Function
    ''' <summary>
    ''' Grades the total distance of tokens from 18, with cuts at 20, 38, 51 and 68. Example: "01 10
    ''' 20 30 35" gives 17 + 8 + 2 + 12 + 17 = 56, which is grade 3.
    ''' </summary>
    Public Function F_ToHeart(ByVal str As String)
        Dim i As Integer, n As Integer = 0, num As Integer = 0
        For i = 1 To str.Length Step 3
            n += Math.Abs(Val(Mid(str, i, 2)) - 18)
        Next
        If n < 20 Then num = 0
        If n > 19 And n < 38 Then num = 1
        If n > 37 And n < 51 Then num = 2
        If n > 50 And n < 68 Then num = 3
        If n > 67 Then num = 4
        Return num
    End Function
    Public Function F_symmetry(ByVal str As String)
        Dim n As Integer = 0, num As Integer = 0
        ' Reads five tokens at fixed offsets 1, 4, 7, 10 and 13. It pairs the first with the fifth
        ' and the second with the fourth, and compares the middle one with 18. Example: "01 10 20
        ' 30 35" gives 34 + 20 + 2 = 56, which is grade 3.
        n = Math.Abs(Val(Mid(str, 1, 2)) - Val(Mid(str, 13, 2))) + Math.Abs(Val(Mid(str, 4, 2)) - Val(Mid(str, 10, 2))) + Math.Abs(Val(Mid(str, 7, 2)) - 18)
        If n < 18 Then num = 0
        If n > 17 And n < 35 Then num = 1
        If n > 34 And n < 47 Then num = 2
        If n > 46 And n < 66 Then num = 3
        If n > 65 Then num = 4
        Return num
    End Function
    ''' <summary>
    ''' Adds the F_ToHeart distance sum and the F_symmetry pair sum, then grades the total with cuts
    ''' at 40, 72, 98 and 132. For "01 10 20 30 35" that is 56 + 56 = 112, which is grade 3.
    ''' </summary>
    Public Function F_Polymerize(ByVal str As String)
        Dim i As Integer, n1 As Integer = 0, n2 As Integer = 0, num As Integer = 0, n As Integer = 0
        For i = 1 To str.Length Step 3
            n1 += Math.Abs(Val(Mid(str, i, 2)) - 18)
        Next
        n2 = Math.Abs(Val(Mid(str, 1, 2)) - Val(Mid(str, 13, 2))) + Math.Abs(Val(Mid(str, 4, 2)) - Val(Mid(str, 10, 2))) + Math.Abs(Val(Mid(str, 7, 2)) - 18)
        n = n1 + n2
        If n < 40 Then num = 0
        If n > 39 And n < 72 Then num = 1
        If n > 71 And n < 98 Then num = 2
        If n > 97 And n < 132 Then num = 3
        If n > 131 Then num = 4
        Return num
    End Function
    ''' <summary>
    ''' Adds the differences between tokens at the same position in strw and strlst, stepping over
    ''' strw's length, and grades the total with cuts at 34, 56, 95 and 117. Example: "01 10 20 30
    ''' 35" against "02 12 22 33 35" gives 8, which is grade 0.
    ''' </summary>
    Public Function F_boli(ByVal strw As String, ByVal strlst As String)
        Dim i As Integer, n As Integer = 0, nm As Integer = 0
        For i = 1 To strw.Length Step 3
            n += Math.Abs(Val(Mid(strw, i, 2)) - Val(Mid(strlst, i, 2)))
        Next
        If n < 34 Then nm = 0
        If n > 33 And n < 56 Then nm = 1
        If n > 55 And n < 95 Then nm = 2
        If n > 94 And n < 117 Then nm = 3
        If n > 116 Then nm = 4
        Return nm
    End Function
    ''' <summary>
    ''' AC value for five numbers, plus slant against strlst, plus scatter, banded at 20, 33, 48 and
    ''' 57.
    ''' </summary>
    Public Function F_Acss(ByVal strw As String, ByVal strlst As String)
        Dim j As Integer = 0, nm As Integer = 0
        ' Example: strw "01 02 04 08 16" against "03 10 20 25 30" gives AC 6 + slant 4 + scatter 8
        ' = 18, which is grade 0.
        j = F_AC(strw, 1, 5) + F_slant(strw, strlst, 1) + F_scatter(strw, 1)
        If j < 20 Then nm = 0
        If j > 19 And j < 33 Then nm = 1
        If j > 32 And j < 48 Then nm = 2
        If j > 47 And j < 57 Then nm = 3
        If j > 56 Then nm = 4
        Return nm
    End Function
    ''' <summary>
    ''' Maps each strw token to the index 0..4 of the wx group containing it. With Y = 0 it returns
    ''' the index array; otherwise it returns the matching zb labels joined into one string. lotkd
    ''' chooses the groups and how strw is parsed. Example: lotkd 1 "13579" gives 2, 1, 4, 3, 0.
    ''' </summary>
    Public Function F_WX(ByVal strw As String, ByVal lotkd As Integer, Optional ByVal Y As Integer = 0)
        Dim i As Integer, n As Integer = 0, zbnum As Integer = 3, c_st As Integer = 0, c_ln As Integer = 0, strb As String
        Dim wx(4) As String
        ' For lotkd 0 and 1 the groups are digit pairs, matched one character at a time. For lotkd
        ' 2 and above they are two-digit tokens at a step of 3, where a comma separator parses the
        ' same as a space.
        If lotkd = 0 Then
            wx(0) = "49" : wx(1) = "38" : wx(2) = "16" : wx(3) = "27" : wx(4) = "05"
        ElseIf lotkd = 1 Then
            wx(0) = "49" : wx(1) = "38" : wx(2) = "16" : wx(3) = "27" : wx(4) = "05"
        ElseIf lotkd = 2 Then
            wx(0) = "09 10" : wx(1) = "03 04" : wx(2) = "01" : wx(3) = "06 07" : wx(4) = "02 05 08 11"
        ElseIf lotkd = 3 Then
            wx(0) = "09 10" : wx(1) = "03 04 15" : wx(2) = "01 12 13" : wx(3) = "06 07" : wx(4) = "02 05 08 11 14"
        ElseIf lotkd = 4 Then
            wx(0) = "09 10 21 22 33 34" : wx(1) = "03 04 15 16 27 28" : wx(2) = "01 12 13 24 25" : wx(3) = "06 07 18 19 30 31" : wx(4) = "02 05 08 11 14 17 20 23 26 29 32 35"
        ElseIf lotkd = 5 Then
            wx(0) = "09 10" : wx(1) = "03 04" : wx(2) = "01 12" : wx(3) = "06 07" : wx(4) = "02 05 08 11"
        ElseIf lotkd = 6 Then
            wx(0) = "09 10 21 22 33" : wx(1) = "03 04 15 16 27 28" : wx(2) = "01 12 13 24 25" : wx(3) = "06 07 18 19 30 31" : wx(4) = "02 05 08 11 14 17 20 23 26 29 32"
        ElseIf lotkd = 7 Then
            wx(0) = "09 10" : wx(1) = "03 04 15 16" : wx(2) = "01,12,13" : wx(3) = "06,07" : wx(4) = "02 05 08 11 14"
        End If
        Dim zb(4) As String
        zb(0) = "金" : zb(1) = "木" : zb(2) = "水" : zb(3) = "火" : zb(4) = "土"
        If lotkd = 1 Then
            zbnum = 5 : c_st = 1 : c_ln = 1
        ElseIf lotkd > 1 And lotkd < 5 Then
            zbnum = 5 : c_st = 3 : c_ln = 2
        ElseIf lotkd = 5 Then
            zbnum = 2 : c_st = 3 : c_ln = 2
        ElseIf lotkd = 6 Then
            zbnum = 6 : c_st = 3 : c_ln = 2
        ElseIf lotkd = 7 Then
            zbnum = 1 : c_st = 3 : c_ln = 2
        Else
            zbnum = 3 : c_st = 1 : c_ln = 1
        End If
        ' One slot per expected token, sized by zbnum for the chosen lotkd. A token found in no
        ' group keeps index 0.
        Dim wz(zbnum - 1) As Integer
        Dim strnum As String = "", strixt As String = ""
        strb = ""
        For i = 1 To strw.Length Step c_st
            strnum = Mid(strw, i, c_ln)
            n += 1
            For j = 0 To wx.Length - 1
                strixt = wx(j)
                For m = 1 To strixt.Length Step c_st
                    If strnum = Mid(strixt, m, c_ln) Then
                        ' Exit For leaves only the inner scan of one group. If a value occurred in
                        ' two groups, the later group would win.
                        wz(n - 1) = j : Exit For
                    End If
                Next
            Next
        Next
        For j = 0 To wz.Length - 1
            strb += zb(wz(j))
        Next
        If Y <> 0 Then Return strb Else Return wz
    End Function
    ''' <summary>
    ''' Returns the zb label for an index 0..4, using the same table as F_WX, so it converts one
    ''' entry of F_WX's index array into its label.
    ''' </summary>
    Public Function F_wxCN(ByVal S As Integer)
        Dim zb(4) As String
        zb(0) = "金" : zb(1) = "木" : zb(2) = "水" : zb(3) = "火" : zb(4) = "土"
        Return zb(S)
    End Function
End Class
