Imports Mono.Data.Sqlite

Public Class DataTests
    <Fact>
    Public Sub A_saved_draw_is_in_the_data_file()
        Ui.StartProgram()
        Ui.Run(Sub()
                   Dim m = Forms.Fm_main
                   Dim row = m.Dgw_d.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(0).Value.ToString() = "2020101")
                   row.Cells(1).Value = "03 09 17 26 35"
                   row.Cells(2).Value = "04 12"
                   m.Button87.PerformClick()
                   Assert.Equal("2020102", m.Cmb_q.Text)
               End Sub)
        Dim conn As New SqliteConnection(talrania.My.MySettings.Default.talraniaConnectionString)
        conn.Open()
        Dim cmd As New SqliteCommand("SELECT qianqu || '|' || houqu FROM TbDlt WHERE qihao = '2020101'", conn)
        Assert.Equal("03 09 17 26 35|04 12", cmd.ExecuteScalar())
        conn.Close()
    End Sub
End Class
