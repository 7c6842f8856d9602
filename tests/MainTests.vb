''' <summary>
''' Drives the main window through Ui, clicking its controls as a user would and reading its grids,
''' table and labels. Ball finds a number button in Panel2 by its text; clicking a button turns it
''' HotPink, and clicking it again returns it to WhiteSmoke. Each test calls Ui.StartProgram first,
''' which only starts the program if the main window is not yet shown, so all tests share one set of
''' form instances. Tests that open windows or move the draw position put them back at the end, so
''' the next test starts from the same state.
''' </summary>
Public Class MainTests
    Private Shared Function Ball(ByVal m As talrania.Fm_main, ByVal text As String) As Button
        ' First throws when no button has this text, which fails the test at once.
        Return m.Panel2.Controls.OfType(Of Button)().First(Function(b) b.Text = text)
    End Function

    <Fact>
    Public Sub Seven_balls_give_21_tickets()
        Ui.StartProgram()
        Ui.Run(Sub()
                   Dim m = Forms.Fm_main
                   For Each t In {"03", "07", "11", "18", "22", "29", "35", "09"}
                       Ball(m, t).PerformClick()
                   Next
                   ' The second click on 09 turns it off again, leaving seven chosen numbers, and
                   ' 7 choose 5 gives 21 tickets.
                   Ball(m, "09").PerformClick()
                   Assert.Equal(Color.WhiteSmoke, Ball(m, "09").BackColor)
                   m.Button86.PerformClick()
                   ' The table and the grid must hold the same 21 rows.
                   Assert.Equal(21, m.TmpTB.Rows.Count)
                   Assert.Equal(21, m.dgw.RowCount)
                   Assert.Equal("1", m.dgw.Rows(0).Cells(0).Value.ToString())
                   Assert.Equal("03 07 11 18 22", m.dgw.Rows(0).Cells(1).Value)
                   ' The last ticket is made of the five highest chosen numbers.
                   Assert.Equal("11 18 22 29 35", m.TmpTB.Rows(20)(0))
                   Assert.Contains("21", m.lb_wning.Text)
                   m.Btn_all.PerformClick()
                   ' Buttons with two-character text are the number balls; the first click turns
                   ' all of them on and the second click turns all of them off.
                   Assert.True(m.Panel2.Controls.OfType(Of Button)().Where(Function(b) b.Text.Length = 2).All(Function(b) b.BackColor = Color.HotPink))
                   m.Btn_all.PerformClick()
                   Assert.True(m.Panel2.Controls.OfType(Of Button)().Where(Function(b) b.Text.Length = 2).All(Function(b) b.BackColor = Color.WhiteSmoke))
               End Sub)
    End Sub

    <Fact>
    Public Sub Delhou_strips_the_back_balls()
        Ui.StartProgram()
        Ui.Run(Sub()
                   Dim m = Forms.Fm_main
                   m.S_cln_TmpTB()
                   ' Both " + " and ":" mark where the back numbers start, and both kinds are cut.
                   m.TmpTB.Rows.Add("01 02 03 04 05 + 03 11", 0)
                   m.TmpTB.Rows.Add("06 07 08 09 10:01 12", 0)
                   m.S_delhou()
                   Assert.Equal("01 02 03 04 05", m.TmpTB.Rows(0)(0))
                   Assert.Equal("06 07 08 09 10", m.dgw.Rows(1).Cells(1).Value)
                   ' The label reports the two tickets that were kept.
                   Assert.Contains("2", m.lb_wning.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub Tool_buttons_open_their_windows()
        Ui.StartProgram()
        Ui.Run(Sub()
                   Dim m = Forms.Fm_main
                   m.Tools_award.PerformClick()
                   m.Tools_fasthq.PerformClick()
                   m.Tools_about.PerformClick()
                   m.Tools_key.PerformClick()
                   m.Tools_data.PerformClick()
                   Assert.True(Forms.Fm_award.Visible And Forms.Fm_fasthq.Visible And Forms.Fm_about.Visible And Forms.fm_zhregs.Visible And Forms.Fm_data.Visible)
                   ' Setting them to Nothing drops these windows from the shared form instances
                   ' before later tests run.
                   Forms.Fm_award = Nothing : Forms.Fm_fasthq = Nothing : Forms.Fm_about = Nothing : Forms.fm_zhregs = Nothing : Forms.Fm_data = Nothing
               End Sub)
    End Sub

    <Fact>
    Public Sub Data_window_opens_on_a_later_draw_row()
        Ui.StartProgram()
        Try
            Ui.Run(Sub()
                       Dim m = Forms.Fm_main
                       ' The data window opens on the draws ending at the main grid's current row,
                       ' and 50 rows later the footer starts with "开奖期".
                       m.Dgw_d.CurrentCell = m.Dgw_d.Rows(80).Cells(0)
                       m.Tools_data.PerformClick()
                       Dim f = Forms.Fm_data
                       Assert.Equal(3, f.TVW.Nodes.Count)
                       Assert.Equal({"2020051", "2020100", "开奖期"}, {f.Dgw_v.Rows(0).Cells(0).Value, f.Dgw_v.Rows(49).Cells(0).Value, f.Dgw_v.Rows(50).Cells(0).Value})
                       f.TVW.SelectedNode = f.TVW.Nodes(0).Nodes(0).Nodes(1)
                       ' Changing the period count to 100 while row 102 is current reloads the
                       ' view from the first draw, and the main grid's current row must stay where
                       ' it was.
                       m.Dgw_d.CurrentCell = m.Dgw_d.Rows(102).Cells(0)
                       f.Cmb_d_q.Text = "100"
                       Assert.Equal({"2020001", "开奖期"}, {f.Dgw_v.Rows(0).Cells(0).Value, f.Dgw_v.Rows(100).Cells(0).Value})
                       Assert.Equal(102, m.Dgw_d.CurrentCell.RowIndex)
                   End Sub)
        Finally
            ' Restoring position 0 keeps later tests on the same draw.
            Ui.Run(Sub() Forms.Fm_start.TbDltBindingSource.Position = 0)
            Draws.CloseData()
        End Try
    End Sub
End Class
