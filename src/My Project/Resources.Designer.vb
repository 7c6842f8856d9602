Namespace My.Resources

    ''' <summary>
    ''' 窗体用到的图片与图标,作为嵌入资源编入程序集(My Project/Resources/)。
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private Function F_Stream(ByVal name As String) As Global.System.IO.Stream
            Return GetType(Resources).Assembly.GetManifestResourceStream("talrania." & name)
        End Function

        '开奖数据窗口和中奖查询窗口的图标。
        Friend ReadOnly Property idlt() As Global.System.Drawing.Icon
            Get
                Return New Global.System.Drawing.Icon(F_Stream("idlt.ico"))
            End Get
        End Property

        '启动窗体 Fm_start 的图片。
        Friend ReadOnly Property kStart() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(F_Stream("kStart.png"))
            End Get
        End Property

        '关于窗体 Fm_about 的标志。
        Friend ReadOnly Property logo_ixlalin() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(F_Stream("logo_ixlalin.png"))
            End Get
        End Property
    End Module
End Namespace
