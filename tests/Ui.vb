Imports System.IO
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one long-lived UI thread, where the program's default form instances live.
''' It closes the message boxes the code under test opens, keeping their captions, and counts the
''' program's calls of Application.Exit instead of letting them end the test run.
''' </summary>
Public Module Ui
    Private host As Form
    Public ReadOnly Captions As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK
    Public ExitCalls As Integer

    ''' <summary>talrania.mdb beside the running executable, where Fm_start looks for it.</summary>
    Public ReadOnly Property DataFile As String
        Get
            Return Path.Combine(Application.StartupPath, "talrania.mdb")
        End Get
    End Property

    Private Sub Start()
        If host IsNot Nothing Then Return
        Dim shipped = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "talrania.mdb")
        Try
            If Not File.Exists(DataFile) Then File.Copy(shipped, DataFile)
        Catch ex As IOException
        End Try
        ' The draws are read and saved in a fresh copy of this run's own.
        Dim dataDir = Path.Combine(Path.GetTempPath(), "talrania-tests-" & Process.GetCurrentProcess().Id)
        Directory.CreateDirectory(dataDir)
        File.Copy(shipped, Path.Combine(dataDir, "talrania.mdb"), True)
        AppDomain.CurrentDomain.SetData("DataDirectory", dataDir)
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Directory.Delete(dataDir, True)
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                ' Shown, off the screen, so that Application.Exit asks it first and it can refuse.
                                host = New Form() With {.ShowInTaskbar = False, .StartPosition = FormStartPosition.Manual, .Location = New Point(-2000, -2000), .Size = New Size(10, 10)}
                                AddHandler host.FormClosing, Sub(s, e)
                                                                 ExitCalls += 1
                                                                 e.Cancel = True
                                                             End Sub
                                host.Show()
                                Dim closer As New System.Windows.Forms.Timer With {.Interval = 100}
                                AddHandler closer.Tick, AddressOf CloseBoxes
                                closer.Start()
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
    End Sub

    Private Sub CloseBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name <> "MessageBoxForm" OrElse Not f.Visible Then Continue For
            Captions.Add(f.Text)
            Dim answers = f.Controls.OfType(Of Button)().Where(Function(b) b.Text.Replace("&", "") = Answer.ToString()).ToList()
            If answers.Count > 0 Then answers(0).PerformClick() Else f.Close()
        Next
    End Sub

    ''' <summary>Runs the action on the UI thread and rethrows what it throws.</summary>
    Public Sub Run(ByVal action As Action)
        Start()
        Dim err As Exception = Nothing
        host.Invoke(New MethodInvoker(Sub()
                                          Try
                                              action()
                                          Catch ex As Exception
                                              err = ex
                                          End Try
                                      End Sub))
        If err IsNot Nothing Then Throw New Exception(err.ToString(), err)
    End Sub

    ''' <summary>Lets the UI thread handle its pending messages for the given time.</summary>
    Public Sub Pump(ByVal ms As Integer)
        Dim stopAt = Date.Now.AddMilliseconds(ms)
        While Date.Now < stopAt
            Run(Sub() Application.DoEvents())
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Starts the program as My.Application does and waits for the main window.</summary>
    Public Sub StartProgram()
        Dim shown = False
        Run(Sub() shown = Forms.Fm_main.Visible)
        If shown Then Return
        Run(Sub() Forms.Fm_start.Show())
        Run(Sub() Forms.Fm_start.tmsA = 100)
        Pump(500)
    End Sub
End Module
