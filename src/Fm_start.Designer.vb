Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Fm_start
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TalraniaDataSet = New talrania.talraniaDataSet()
        Me.TbDltBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TbDltTableAdapter = New talrania.talraniaDataSetTableAdapters.TbDltTableAdapter()
        Me.TableAdapterManager = New talrania.talraniaDataSetTableAdapters.TableAdapterManager()
        Me.TimerA = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.TalraniaDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TbDltBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TalraniaDataSet
        '
        Me.TalraniaDataSet.DataSetName = "talraniaDataSet"
        Me.TalraniaDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'TbDltBindingSource
        '
        Me.TbDltBindingSource.DataMember = "TbDlt"
        Me.TbDltBindingSource.DataSource = Me.TalraniaDataSet
        '
        'TbDltTableAdapter
        '
        Me.TbDltTableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.TbDltTableAdapter = Me.TbDltTableAdapter
        Me.TableAdapterManager.UpdateOrder = talrania.talraniaDataSetTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'TimerA
        '
        Me.TimerA.Enabled = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = My.Resources.Resources.kStart
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(330, 230)
        Me.PictureBox1.TabIndex = 296
        Me.PictureBox1.TabStop = False
        '
        'Fm_start
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 230)
        Me.Controls.Add(Me.PictureBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Fm_start"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "start_freedlt"
        CType(Me.TalraniaDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TbDltBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TalraniaDataSet As talrania.talraniaDataSet
    Friend WithEvents TbDltBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TbDltTableAdapter As talrania.talraniaDataSetTableAdapters.TbDltTableAdapter
    Friend WithEvents TableAdapterManager As talrania.talraniaDataSetTableAdapters.TableAdapterManager
    Friend WithEvents TimerA As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
