''' <summary>
''' A small draw set that can be checked by hand, put into Fm_start's data set in place of the
''' data file's draws, and the way to open a view of Fm_data on it.
''' </summary>
Public Module Draws
    Public ReadOnly Sample() As String = {
        "2021001|01 07 12 23 35|02 11",
        "2021002|03 07 15 22 30|05 06",
        "2021003|05 11 12 28 33|01 12",
        "2021004|02 09 17 24 31|03 07",
        "2021005|07 08 19 26 34|04 09",
        "2021006|01 14 20 27 32|02 10",
        "2021007|06 10 13 25 29|08 11",
        "2021008|04 15 18 21 35|05 12",
        "2021009|09 16 22 30 33|01 06",
        "2021010|11 12 24 28 34|03 04",
        "2021011||"}

    ''' <summary>Replaces the draws in Fm_start's data set; each row is "issue|front|back".</summary>
    Public Sub Load(ByVal rows() As String)
        Ui.Run(Sub()
                   Dim t = Forms.Fm_start.TalraniaDataSet.TbDlt
                   t.Clear()
                   For Each r In rows
                       t.Rows.Add(r.Split("|"c))
                   Next
                   t.AcceptChanges()
               End Sub)
    End Sub

    ''' <summary>
    ''' Opens Fm_data on the sample draws (or the given rows) with the given period ("50", "全部", ...) and selects the
    ''' view named text under the tree node TVW.Nodes(group).Nodes(part); returns Dgw_v's cells as
    ''' text, row by row.
    ''' </summary>
    Public Function View(ByVal group As Integer, ByVal part As Integer, ByVal text As String, Optional ByVal period As String = "50", Optional ByVal rows() As String = Nothing) As String()()
        Dim cells As String()() = Nothing
        Load(If(rows, Sample))
        Ui.Run(Sub()
                   Dim f = Forms.Fm_data
                   f.Show()
                   f.Cmb_d_q.Text = period
                   Dim node = f.TVW.Nodes(group).Nodes(part).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = text)
                   f.TVW.SelectedNode = node
                   cells = Grid()
               End Sub)
        Return cells
    End Function

    ''' <summary>Fm_data's Dgw_v cells as text, row by row; run it on the UI thread.</summary>
    Public Function Grid() As String()()
        Return Forms.Fm_data.Dgw_v.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) If(c.Value, "").ToString()).ToArray()).ToArray()
    End Function

    ''' <summary>Closes Fm_data, so the next test gets a new one, and puts the data file's draws back.</summary>
    Public Sub CloseData()
        Ui.Run(Sub()
                   Forms.Fm_data = Nothing
                   Forms.Fm_start.TbDltTableAdapter.Fill(Forms.Fm_start.TalraniaDataSet.TbDlt)
               End Sub)
    End Sub
End Module
