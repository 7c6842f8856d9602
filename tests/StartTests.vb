''' <summary>
''' Starts the program through Ui and checks that the start window hands over to a visible main
''' window holding all 103 sample draws.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub Start_loads_the_draws_and_shows_the_main_window()
        Ui.StartProgram()
        Ui.Run(Sub()
                   Assert.True(Forms.Fm_main.Visible)
                   Assert.False(Forms.Fm_start.Visible)
                   Assert.Equal(103, Forms.Fm_main.Dgw_d.RowCount)
                   Assert.Equal("2020101", Forms.Fm_main.Cmb_q.Text)
                   Assert.Equal("大亨大乐透高级算号器 v8.95", Forms.Fm_main.Text)
               End Sub)
    End Sub
End Class
