'开奖数据集: 表 tb (期号, 红球, 蓝球), 三列均为文本。
'此环境 (Mono) 没有 OLE DB, 故 tbTableAdapter 不连接 Access 数据库,
'而把表 tb 以带架构的 DataSet XML 形式保存在程序目录下的 zalvizo.mdb 中 (ReadXml/WriteXml)。
Option Strict Off
Option Explicit On

Partial Public Class zalvizoDataSet
    Inherits System.Data.DataSet

    Private tabletb As tbDataTable

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "zalvizoDataSet"
        Me.tabletb = New tbDataTable()
        Me.Tables.Add(Me.tabletb)
    End Sub

    Public ReadOnly Property tb() As tbDataTable
        Get
            Return Me.tabletb
        End Get
    End Property

    Partial Public Class tbDataTable
        Inherits System.Data.DataTable

        Public Sub New()
            MyBase.New("tb")
            Me.Columns.Add("期号", GetType(String))
            Me.Columns.Add("红球", GetType(String))
            Me.Columns.Add("蓝球", GetType(String))
        End Sub
    End Class
End Class

Namespace zalvizoDataSetTableAdapters

    Partial Public Class tbTableAdapter
        Inherits System.ComponentModel.Component

        Private _clearBeforeFill As Boolean = True

        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set(ByVal value As Boolean)
                Me._clearBeforeFill = value
            End Set
        End Property

        '数据文件: 与 Fm_start 检查的是同一个文件
        Private ReadOnly Property MdbPath() As String
            Get
                Return System.Windows.Forms.Application.StartupPath & "\zalvizo.mdb"
            End Get
        End Property

        Public Overridable Function Fill(ByVal dataTable As zalvizoDataSet.tbDataTable) As Integer
            If Me.ClearBeforeFill Then dataTable.Clear()
            Dim ds As New System.Data.DataSet()
            ds.ReadXml(MdbPath, System.Data.XmlReadMode.ReadSchema)
            dataTable.Merge(ds.Tables("tb"))
            dataTable.AcceptChanges()
            Return ds.Tables("tb").Rows.Count
        End Function

        Public Overridable Function Update(ByVal dataTable As zalvizoDataSet.tbDataTable) As Integer
            Dim changes As System.Data.DataTable = dataTable.GetChanges()
            If changes Is Nothing Then Return 0
            Dim ds As New System.Data.DataSet("zalvizoDataSet")
            ds.Tables.Add(dataTable.Copy())
            ds.WriteXml(MdbPath, System.Data.XmlWriteMode.WriteSchema)
            dataTable.AcceptChanges()
            Return changes.Rows.Count
        End Function
    End Class

    Partial Public Class TableAdapterManager
        Inherits System.ComponentModel.Component

        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
            UpdateInsertDelete = 1
        End Enum

        Private _tbTableAdapter As tbTableAdapter
        Private _backupDataSetBeforeUpdate As Boolean
        Private _updateOrder As UpdateOrderOption

        Public Property tbTableAdapter() As tbTableAdapter
            Get
                Return Me._tbTableAdapter
            End Get
            Set(ByVal value As tbTableAdapter)
                Me._tbTableAdapter = value
            End Set
        End Property

        Public Property BackupDataSetBeforeUpdate() As Boolean
            Get
                Return Me._backupDataSetBeforeUpdate
            End Get
            Set(ByVal value As Boolean)
                Me._backupDataSetBeforeUpdate = value
            End Set
        End Property

        Public Property UpdateOrder() As UpdateOrderOption
            Get
                Return Me._updateOrder
            End Get
            Set(ByVal value As UpdateOrderOption)
                Me._updateOrder = value
            End Set
        End Property

        Public Overridable Function UpdateAll(ByVal dataSet As zalvizoDataSet) As Integer
            If dataSet Is Nothing Then Throw New System.ArgumentNullException("dataSet")
            If Not dataSet.HasChanges() Then Return 0
            Return Me._tbTableAdapter.Update(dataSet.tb)
        End Function
    End Class
End Namespace
