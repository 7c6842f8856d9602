''' <summary>
''' 开奖数据集:TbDlt 表,列 0 期号,列 1 前区五码("04 05 14 18 32"),列 2 后区两码("03 11")。
''' 未开奖的期号,开奖列为空串。
''' </summary>
Partial Public Class talraniaDataSet
    Inherits DataSet

    ''' <summary>
    ''' The only table is built with the data set and added in New, so it is in Tables before any
    ''' Fill.
    ''' </summary>
    Private ReadOnly tableTbDlt As New TbDltDataTable()

    Public Sub New()
        DataSetName = "talraniaDataSet"
        Tables.Add(tableTbDlt)
    End Sub

    Public ReadOnly Property TbDlt() As TbDltDataTable
        Get
            Return tableTbDlt
        End Get
    End Property

    Public Class TbDltDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("TbDlt")
            ' With "" as the default, a row added without draw values reads as undrawn, the test
            ' S_setQ relies on.
            For Each name As String In New String() {"qihao", "qianqu", "houqu"}
                Columns.Add(name, GetType(String)).DefaultValue = ""
            Next
            ' Keying on the issue makes a second row with an existing issue throw, and it lets
            ' Fill match rows by issue.
            PrimaryKey = New DataColumn() {Columns("qihao")}
        End Sub
    End Class
End Class

Namespace talraniaDataSetTableAdapters

    ''' <summary>
    ''' TbDlt 的表适配器:按期号顺序读出全部行,把新增、修改、删除的行写回 talrania.mdb(SQLite)。
    ''' </summary>
    Public Class TbDltTableAdapter
        Inherits System.ComponentModel.Component

        ''' <summary>
        ''' One adapter holds all four commands on one connection, which UpdateAll opens and wraps
        ''' in its transaction.
        ''' </summary>
        Private ReadOnly _adapter As New SqliteDataAdapter()
        Public Property ClearBeforeFill As Boolean = True

        Public Sub New()
            Dim conn As New SqliteConnection(My.Settings.talraniaConnectionString)
            _adapter.SelectCommand = New SqliteCommand("SELECT qihao, qianqu, houqu FROM TbDlt ORDER BY qihao", conn)
            _adapter.InsertCommand = F_Command("INSERT INTO TbDlt (qihao, qianqu, houqu) VALUES (@qihao, @qianqu, @houqu)", conn)
            ' The WHERE clause uses the issue as first loaded, so a row whose issue was edited is
            ' still found under its old key.
            _adapter.UpdateCommand = F_Command("UPDATE TbDlt SET qihao = @qihao, qianqu = @qianqu, houqu = @houqu WHERE qihao = @Original_qihao", conn)
            _adapter.DeleteCommand = F_Command("DELETE FROM TbDlt WHERE qihao = @Original_qihao", conn)
        End Sub

        Private Shared Function F_Command(ByVal sql As String, ByVal conn As SqliteConnection) As SqliteCommand
            Dim cmd As New SqliteCommand(sql, conn)
            For Each name As String In New String() {"qihao", "qianqu", "houqu"}
                If sql.Contains("@" & name) Then cmd.Parameters.Add(New SqliteParameter("@" & name, DbType.String, name))
            Next
            Dim original As New SqliteParameter("@Original_qihao", DbType.String, "qihao")
            ' Original is the row's value before edits, and it is the only version a deleted row
            ' still has.
            original.SourceVersion = DataRowVersion.Original
            If sql.Contains("@Original_qihao") Then cmd.Parameters.Add(original)
            Return cmd
        End Function

        Public ReadOnly Property Connection As SqliteConnection
            Get
                Return _adapter.SelectCommand.Connection
            End Get
        End Property

        Public Function Fill(ByVal dataTable As talraniaDataSet.TbDltDataTable) As Integer
            ' Fill merges by primary key, so clearing first makes it replace the table rather than
            ' refresh it.
            If ClearBeforeFill Then dataTable.Clear()
            Return _adapter.Fill(dataTable)
        End Function

        Public Function Update(ByVal dataRows() As DataRow) As Integer
            ' Each row's state picks the INSERT, UPDATE or DELETE command; the count of affected
            ' rows is returned and the saved rows are accepted.
            Return _adapter.Update(dataRows)
        End Function
    End Class

    ''' <summary>
    ''' 按 UpdateOrder 的顺序,在一个事务中写回数据集的全部改动;出错时回滚。
    ''' </summary>
    Public Class TableAdapterManager
        Inherits System.ComponentModel.Component

        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
            UpdateInsertDelete = 1
        End Enum

        Public Property UpdateOrder As UpdateOrderOption
        Public Property TbDltTableAdapter As TbDltTableAdapter
        Public Property BackupDataSetBeforeUpdate As Boolean

        Public Function UpdateAll(ByVal dataSet As talraniaDataSet) As Integer
            ' With nothing pending, 0 comes back without opening the connection.
            If Not dataSet.HasChanges() Then Return 0
            ' The default order is inserts, then updates, then deletes; UpdateInsertDelete swaps
            ' the first two, and deletes always go last.
            Dim states() As DataViewRowState = {DataViewRowState.Added, DataViewRowState.ModifiedCurrent, DataViewRowState.Deleted}
            If UpdateOrder = UpdateOrderOption.UpdateInsertDelete Then states = {DataViewRowState.ModifiedCurrent, DataViewRowState.Added, DataViewRowState.Deleted}
            ' Update accepts each row it saves, so if a later state fails, only this copy still
            ' holds those pending changes to restore.
            Dim backup As DataSet = If(BackupDataSetBeforeUpdate, dataSet.Copy(), Nothing)
            Dim conn As SqliteConnection = TbDltTableAdapter.Connection
            Dim result As Integer = 0
            conn.Open()
            Dim tran As SqliteTransaction = conn.BeginTransaction()
            Try
                For Each state As DataViewRowState In states
                    ' Deleted rows show up only under the Deleted state, so each pass picks
                    ' exactly one kind of change.
                    Dim rows() As DataRow = dataSet.TbDlt.Select("", "", state)
                    If rows.Length > 0 Then result += TbDltTableAdapter.Update(rows)
                Next
                tran.Commit()
            Catch
                tran.Rollback()
                ' Restoring the copy undoes the accepts of rows saved before the failure, matching
                ' the rolled-back file; the error is then rethrown.
                If backup IsNot Nothing Then dataSet.Clear() : dataSet.Merge(backup)
                Throw
            Finally
                ' The connection is closed on both success and failure.
                conn.Close()
            End Try
            Return result
        End Function
    End Class
End Namespace
