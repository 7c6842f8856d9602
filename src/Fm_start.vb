''' <summary>
''' A splash form that loads the local Access data, checks a web page for a newer version and, after
''' a fixed number of timer ticks, hides itself and shows Fm_main. S_upSoft runs during Load, before
''' the database file is checked, so the main form's title and any update notice come first.
''' S_DataUp writes edits in the bound dataset back to the database. S_regSoft checks the entered
''' registration code against a stored registry value and a downloaded blacklist, and locks
''' Fm_main's controls on a match.
''' </summary>
Public Class Fm_start

    Dim KFUN As New KFUN
    ''' <summary>
    ''' Counts TimerA ticks; TimerA_Tick switches to the main form when it reaches 100.
    ''' </summary>
    Public tmsA As Int32 = 0
    ''' <summary>
    ''' Subtracted from the downloaded version number in S_upSoft, so it must stay a numeric string.
    ''' </summary>
    Public Softversion As String = "8.95" 'ASMF_注册_版本号
    Dim p2 As String = Application.StartupPath & "\talrania.mdb"

    Private Sub Fm_start_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        Call S_upSoft()

        ' Without the database file the form can't fill its table, so the program exits before
        ' TimerA can show the main form.
        If Not My.Computer.FileSystem.FileExists(p2) Then
            TimerA.Stop()
            MsgBox("程序的相关文件已损坏或不存在!" & vbCrLf & "请重新安装程序后再试,或与作者联系!", MsgBoxStyle.Critical, "抱歉...") : Application.Exit() : Exit Sub
        End If

        TbDltTableAdapter.Fill(TalraniaDataSet.TbDlt)
        TimerA.Start()

    End Sub

    Private Sub TimerA_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerA.Tick
        ' tmsA starts at 0, so the switch happens on the 101st tick; it then becomes 101 and the
        ' test is never true again.
        If tmsA = 100 Then
            PictureBox1.Enabled = False : TimerA.Stop() : Me.Visible = False : Fm_main.Visible = True
        End If
        tmsA = tmsA + 1
    End Sub

    Public Sub S_DataUp()
        ' Validate, then EndEdit, pushes pending control and binding edits into the dataset so
        ' that UpdateAll sees them.
        Me.Validate()
        Me.TbDltBindingSource.EndEdit()
        Me.TableAdapterManager.UpdateAll(Me.TalraniaDataSet)
    End Sub


    Public Sub S_upSoft() 'ASMF_检查更新

        Fm_main.Text = "大亨大乐透高级算号器" & Space(1) & "v" & Softversion

        Dim pName As String = "kdlt"               '软件名称  注:存到注册表中
        Dim Upurl As String = My.Settings.UpdateUrl & "sfvsion.htm"   '通过记事本获取最新版本号
        ' Matches "kdlt", one whitespace character, then the rest of the line; the last matching
        ' line wins because the loop keeps reading.
        Dim strPatternA As String = pName & "\s{1}.{2,}" 'GET_WEB上 软件最新版本号
        ' Strips everything from a "<" to the line's end, removing trailing HTML tags.
        Dim strPatternB As String = "[<].{2,}"           'Replace_Pattern     
        Dim strTextB, strTextA As String

        Dim RegexB As System.Text.RegularExpressions.Match = Nothing
        strTextB = ""
        strTextA = ""
        Dim reqHttp As System.Net.HttpWebRequest = Nothing
        Dim repStream As System.Net.HttpWebResponse = Nothing
        Dim ip_Stream As System.IO.Stream = Nothing
        Dim srDate As System.IO.StreamReader = Nothing

        Try
            reqHttp = System.Net.HttpWebRequest.Create(Upurl)
            repStream = reqHttp.GetResponse()
            ' If the status isn't OK, the reader is built on Nothing and throws, which the catch
            ' absorbs, leaving strTextA empty.
            If repStream.StatusCode = System.Net.HttpStatusCode.OK Then ip_Stream = repStream.GetResponseStream()
            srDate = New System.IO.StreamReader(ip_Stream)

            While Not srDate.Peek < 0
                strTextB = srDate.ReadLine

                RegexB = System.Text.RegularExpressions.Regex.Match(Trim(strTextB), strPatternA)

                If RegexB.Success Then
                    strTextA = System.Text.RegularExpressions.Regex.Replace(RegexB.Value, strPatternB, "")
                End If
            End While
            srDate.Close()
            repStream.Close()

        Catch ex As Exception
            If repStream IsNot Nothing Then repStream.Close()
        End Try

        ' IndexOf is zero-based and Mid one-based, so +2 starts just past the "v": "kdlt v9.10"
        ' gives index 5, start 7, result "9.10". With no "v", the start is 1 and the whole string
        ' is kept.
        strTextA = Mid(strTextA, strTextA.IndexOf("v") + 2, strTextA.Length)

        If strTextA <> Nothing Then
            ' For "9.10" against "8.95" the difference is 0.15, so the notice appears; equal or
            ' older versions show nothing.
            Dim uphm = CSng(strTextA) - CSng(Softversion)
            If uphm > 0 Then
                MsgBox("大亨提醒:" & vbCrLf & vbCrLf & "    新版[v" & strTextA & "]已发布,请及时更新!" & vbCrLf & vbCrLf & "    > 注册用户请从注册邮箱收取邮件;" & vbCrLf & "    > 试用版可从官网直接下载。", vbInformation, "新版可用...")
            End If
        End If
    End Sub

    '通过临时黑名单的方式来控制网站用户是否可以使用软件
    Public Sub S_regSoft() 'ASMF_软件注册验证

        Dim regA = ""
        Dim regB = fm_zhregs.T_rg1.Text
        Dim reg = "kdlt"
        Dim Upurl As String = My.Settings.UpdateUrl & "regblack.htm"  'ASMF_注册_更新地址
        Dim pA As String = "software\microsoft\windows\CurrentVersion\" & reg & "\version"
        Dim pB As String = "HKEY_LOCAL_MACHINE\software\microsoft\windows\CurrentVersion\" & reg & "\version"
        Dim regVal = ""
        ' Line form: 15 or more digits, "l", 2 or more digits, then a "<" tag.
        Dim regPatternA As String = "\b\d{15,}[l]\d{2,}[<].{2,}"
        ' Line form: "k", non-digits, 8 or more digits, then a "<" tag.
        Dim regPatternB As String = "\b[k]\D{1,}\d{8,}[<].{2,}"
        Dim strPattern As String = "[<].{2,}"
        Dim RegexA, RegexB As System.Text.RegularExpressions.Match
        Dim reqHttp As System.Net.HttpWebRequest = Nothing
        Dim repStream As System.Net.HttpWebResponse = Nothing
        Dim ip_Stream As System.IO.Stream = Nothing
        Dim srDate As System.IO.StreamReader = Nothing
        Dim strA, strB As String
        Dim Rs = 0

        '--读注册表内容
        Try
            ' A failed registry read is ignored, so the code goes on to the online blacklist.
            regVal = My.Computer.Registry.GetValue(pB, "novison", Nothing)
        Catch ex As Exception
        End Try

        '--对比注册码
        If regVal = regB Then
            Rs = 1
        Else
            '--按行读取内容
            Try
                reqHttp = System.Net.HttpWebRequest.Create(Upurl)
                repStream = reqHttp.GetResponse()
                If repStream.StatusCode = System.Net.HttpStatusCode.OK Then ip_Stream = repStream.GetResponseStream()
                srDate = New System.IO.StreamReader(ip_Stream)
                While Not srDate.Peek < 0
                    regA = Trim(srDate.ReadLine) 'ASMF_读行取值
                    RegexA = System.Text.RegularExpressions.Regex.Match(regA, regPatternA) 'ASMF_匹配行取值
                    RegexB = System.Text.RegularExpressions.Regex.Match(regA, regPatternB) 'ASMF_匹配行取值

                    If RegexA.Success Then
                        strA = Trim(System.Text.RegularExpressions.Regex.Replace(RegexA.Value, strPattern, "")) '替换掉"<",并过滤清除空格
                        If strA = regB Then
                            ' Jumping to Skip1 leaves the loop at the first match while still
                            ' closing the reader and response.
                            Rs = 1 : GoTo Skip1
                        End If
                    End If

                    If RegexB.Success Then
                        strB = Trim(System.Text.RegularExpressions.Regex.Replace(RegexB.Value, strPattern, "")) '替换掉"<",并过滤清除空格
                        If strB = regB Then
                            Rs = 1 : GoTo Skip1
                        End If
                    End If

                End While

            Catch ex As Exception
            End Try
        End If

Skip1:
        If srDate IsNot Nothing Then srDate.Close()
        If repStream IsNot Nothing Then repStream.Close()

        If Rs > 0 Then
            Fm_main.Timer1.Stop()

            Fm_main.TabControl1.Enabled = False
            Fm_main.Panel2.Enabled = False
            Fm_main.Dgw_d.Enabled = False
            Fm_main.Button87.Enabled = False
            Fm_main.Button86.Enabled = False
            Fm_main.ToolStrip1.Enabled = False

            ' Stores the revoked code so that later runs match at the registry check without going
            ' online.
            My.Computer.Registry.LocalMachine.CreateSubKey(pA) 'ASMF_更新注册码
            My.Computer.Registry.SetValue(pB, "novison", regB)

            KFUN.S_MsgA("此机器的注册码已经注销," & vbCrLf & "如需注册,可与作者联系!")
        End If

    End Sub
End Class
