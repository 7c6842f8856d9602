Imports System.Net
Imports System.Text

Public Class UpdateTests
    ''' <summary>Serves the two update-server pages on 127.0.0.1 and points the program's setting at them.</summary>
    Private Shared Function Serve(ByVal version As String, ByVal blacklist As String) As HttpListener
        ' Next excludes its upper bound, so the port lies between 20000 and 59999, and each call
        ' gets its own prefix.
        Dim port = New Random().Next(20000, 60000)
        Dim server As New HttpListener()
        server.Prefixes.Add("http://127.0.0.1:" & port & "/softupdate/")
        server.Start()
        ' The program reads its update address from this setting, so this redirects it to the
        ' local listener.
        talrania.My.MySettings.Default("UpdateUrl") = "http://127.0.0.1:" & port & "/softupdate/"
        Dim t As New Threading.Thread(Sub()
                                          While server.IsListening
                                              Try
                                                  Dim c = server.GetContext()
                                                  ' Requests ending in sfvsion.htm get the version
                                                  ' text; every other path gets the blacklist text.
                                                  Dim body = Encoding.UTF8.GetBytes(If(c.Request.Url.AbsolutePath.EndsWith("sfvsion.htm"), version, blacklist))
                                                  c.Response.OutputStream.Write(body, 0, body.Length)
                                                  c.Response.Close()
                                              Catch ex As Exception
                                              End Try
                                          End While
                                      End Sub)
        t.IsBackground = True
        t.Start()
        Return server
    End Function

    <Fact>
    Public Sub A_newer_version_brings_the_notice()
        ' The page announces v9.01, newer than the v8.95 in the main window's title, so one notice
        ' is expected.
        Dim server = Serve("<html>" & vbCrLf & "kdlt v9.01<br>" & vbCrLf, "")
        Try
            Ui.Run(Sub() Ui.Captions.Clear())
            Ui.Run(Sub() Forms.Fm_start.S_upSoft())
            ' Pumping lets the check finish and the closer timer record the box.
            Ui.Pump(300)
            Assert.Equal({"新版可用..."}, Ui.Captions.ToArray())
            server.Stop()
            ' Announcing the same version must raise no box at all.
            server = Serve("kdlt v8.95<br>", "")
            Ui.Run(Sub() Ui.Captions.Clear())
            Ui.Run(Sub() Forms.Fm_start.S_upSoft())
            Ui.Pump(300)
            Assert.Empty(Ui.Captions)
        Finally
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub The_registry_value_revokes_this_machine()
        Dim key = "HKEY_LOCAL_MACHINE\software\microsoft\windows\CurrentVersion\kdlt\version"
        Dim server = Serve("", "863254789654123l08<br>" & vbCrLf & "kdlt-4820175593<br>")
        Ui.StartProgram()
        Try
            Ui.Run(Sub() Ui.Captions.Clear())
            ' The main window checks on a timer, so the test waits long enough for one pass before
            ' and after writing the value.
            Ui.Pump(3500)
            Ui.Run(Sub() Assert.True(Forms.Fm_main.ToolStrip1.Enabled))
            ' Storing the registration text under novison lets the next timer pass compare it with
            ' the blacklist page.
            Microsoft.Win32.Registry.SetValue(key, "novison", Forms.fm_zhregs.T_rg1.Text)
            Ui.Pump(3500)
            Ui.Run(Sub()
                       Dim m = Forms.Fm_main
                       Assert.False(m.TabControl1.Enabled Or m.Panel2.Enabled Or m.Dgw_d.Enabled Or m.Button86.Enabled Or m.Button87.Enabled Or m.ToolStrip1.Enabled)
                       Assert.False(m.Timer1.Enabled)
                       Assert.Equal({"谨慎操作..."}, Ui.Captions.ToArray())
                   End Sub)
        Finally
            server.Stop()
            ' False means no exception is thrown if the key is already gone.
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("software\microsoft\windows\CurrentVersion\kdlt", False)
            ' The main window is shared with later tests, so its controls and timer are switched
            ' back on.
            Ui.Run(Sub()
                       Dim m = Forms.Fm_main
                       For Each c As Control In {m.TabControl1, m.Panel2, m.Dgw_d, m.Button86, m.Button87}
                           c.Enabled = True
                       Next
                       m.ToolStrip1.Enabled = True
                       m.Timer1.Start()
                   End Sub)
        End Try
    End Sub
End Class
