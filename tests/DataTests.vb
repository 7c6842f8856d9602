Imports System.IO
Imports Mono.Data.Sqlite

Public Class DataTests
    Private Shared Sub Enter(ByVal front As String, ByVal back As String)
        Ui.Run(Sub()
                   Dim m = Forms.Fm_main
                   ' First throws if issue 2020101 is not in the data file, so the test needs that
                   ' issue.
                   Dim row = m.Dgw_d.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(0).Value.ToString() = "2020101")
                   row.Cells(1).Value = front
                   row.Cells(2).Value = back
                   ' The click runs the save and then S_setQ, the same as a user would.
                   m.Button87.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub A_saved_draw_is_in_the_data_file()
        Ui.StartProgram()
        Try
            Enter("03 09 17 26 35", "04 12")
            ' Once 2020101 is drawn, S_setQ moves on to the next undrawn issue.
            Ui.Run(Sub() Assert.Equal("2020102", Forms.Fm_main.Cmb_q.Text))
            Dim conn As New SqliteConnection(talrania.My.MySettings.Default.talraniaConnectionString)
            conn.Open()
            ' A separate connection reads the file itself, so the check shows that the draw
            ' reached disk and is not only in the data set.
            Dim cmd As New SqliteCommand("SELECT qianqu || '|' || houqu FROM TbDlt WHERE qihao = '2020101'", conn)
            Assert.Equal("03 09 17 26 35|04 12", cmd.ExecuteScalar())
            conn.Close()
        Finally
            ' Saving empty strings sets the issue back to undrawn for the other tests.
            Enter("", "")
        End Try
    End Sub

    <Fact>
    Public Sub A_missing_data_file_ends_the_program_with_its_message()
        Ui.Run(Sub() Application.DoEvents())
        File.Move(Ui.DataFile, Ui.DataFile & ".away")
        Try
            Ui.Run(Sub()
                       Ui.Captions.Clear()
                       Ui.ExitCalls = 0
                       Dim f As New talrania.Fm_start()
                       f.Show()
                       Assert.Equal(0, f.TalraniaDataSet.TbDlt.Rows.Count)
                       f.Close()
                   End Sub)
            Assert.Equal({"抱歉..."}, Ui.Captions.ToArray())
            Assert.Equal(1, Ui.ExitCalls)
            Assert.False(File.Exists(Ui.DataFile))
        Finally
            ' The file is moved back even when an assert fails.
            File.Move(Ui.DataFile & ".away", Ui.DataFile)
        End Try
    End Sub
End Class
